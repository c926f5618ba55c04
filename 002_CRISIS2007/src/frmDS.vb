' Edits the occurrence-model parameters of the sources in HM.Reg, one active source at a time, and
' draws them in plan view. Pantalla_a_Arreglo and Arreglo_a_Pantalla copy values between the text
' boxes and the active record, picking the characteristic or Poisson fields by the option buttons.
' Switching source, exiting, opening the models dialog and recomputing all write the screen back
' first, so typed values are kept. The cargaforma flag keeps change handlers idle until loading is
' done. Dibuja renders through G_PicPois, whose bitmap the Paint handler copies to the picture
' box.
#Region "Imports statements"
Imports Crisis.Graph.Graficas
Imports Crisis.GeneralFunctions.Enumerations
#End Region

Friend Partial Class frmDS
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Drawing helper bound to PicPois, created on the first call to Dibuja; the mouse-move and
	''' paint handlers read it.
	''' </summary>
	Private G_PicPois As GRAPH_MOS
    ''' <summary>
    ''' 1-based index into HM.Reg of the source shown in the boxes; every parameter read and write
    ''' goes through it.
    ''' </summary>
    Dim regActiva As Short
    ''' <summary>
    ''' Set to 1 once loading has set up the controls; while it is 0 the scroll handler ignores
    ''' changes, and the check-box and option handlers redraw only when it is 1.
    ''' </summary>
    Dim cargaforma As Short


    ''' <summary>
    ''' Writes only the model chosen by Optpois, so the other model's stored values stay as they
    ''' were. CDbl throws on text that is not a number, leaving the assignments before that box
    ''' already done.
    ''' </summary>
    Sub Pantalla_a_Arreglo()

        If Not Optpois.Checked Then
            HM.Reg(regActiva).Model = TipoProceso.Caracteristico
            HM.Reg(regActiva).DatCarac.EMt = CDbl(_txtParsis_0.Text)
            HM.Reg(regActiva).DatCarac.T0 = CDbl(_txtParsis_1.Text)
            HM.Reg(regActiva).DatCarac.D = CDbl(_txtParsis_2.Text)
            HM.Reg(regActiva).DatCarac.F = CDbl(_txtParsis_3.Text)
            HM.Reg(regActiva).DatCarac.sMt = CDbl(_txtParsis_4.Text)
            HM.Reg(regActiva).DatCarac.M0 = CDbl(_txtParsis_5.Text)
            HM.Reg(regActiva).DatCarac.Mu = CDbl(_txtParsis_6.Text)
        Else
            HM.Reg(regActiva).Model = TipoProceso.Poisson
            HM.Reg(regActiva).DatPoiss.Lambda0 = CDbl(_TxtParsisp_0.Text)
            HM.Reg(regActiva).DatPoiss.EBeta = CDbl(txtEbeta.Text)

            HM.Reg(regActiva).DatPoiss.cBeta = CDbl(_TxtParsisp_2.Text)
            HM.Reg(regActiva).DatPoiss.Emu = CDbl(_TxtParsisp_3.Text)
            HM.Reg(regActiva).DatPoiss.sMu = CDbl(_TxtParsisp_4.Text)
            HM.Reg(regActiva).DatPoiss.M1 = CDbl(_TxtParsisp_5.Text)
            HM.Reg(regActiva).DatPoiss.M0 = CDbl(_TxtParsisp_6.Text)
            HM.Reg(regActiva).DatPoiss.M2 = CDbl(_TxtParsisp_7.Text)
        End If
    End Sub
    ''' <summary>
    ''' Checking the option button runs OptCarGR, which shows the matching frame and tab. The chosen
    ''' model's boxes are filled and the other model's boxes get "0". The moment and slip labels are
    ''' refreshed last.
    ''' </summary>
    Sub Arreglo_a_Pantalla()
        If HM.Reg(regActiva).Model = TipoProceso.Caracteristico Then
            Optcarac.Checked = True
            _txtParsis_0.Text = CStr(HM.Reg(regActiva).DatCarac.EMt)
            _txtParsis_1.Text = CStr(HM.Reg(regActiva).DatCarac.T0)
            _txtParsis_2.Text = CStr(HM.Reg(regActiva).DatCarac.D)
            _txtParsis_3.Text = CStr(HM.Reg(regActiva).DatCarac.F)
            _txtParsis_4.Text = CStr(HM.Reg(regActiva).DatCarac.sMt)
            _txtParsis_5.Text = CStr(HM.Reg(regActiva).DatCarac.M0)
            _txtParsis_6.Text = CStr(HM.Reg(regActiva).DatCarac.Mu)
            _TxtParsisp_0.Text = "0"
            txtEbeta.Text = "0"
            _TxtParsisp_2.Text = "0"
            _TxtParsisp_3.Text = "0"
            _TxtParsisp_4.Text = "0"
            _TxtParsisp_5.Text = "0"
            _TxtParsisp_6.Text = "0"
            _TxtParsisp_7.Text = "0"
        Else
            Optpois.Checked = True
            _TxtParsisp_0.Text = CStr(HM.Reg(regActiva).DatPoiss.Lambda0)
            txtEbeta.Text = CStr(HM.Reg(regActiva).DatPoiss.EBeta)
            _TxtParsisp_2.Text = CStr(HM.Reg(regActiva).DatPoiss.cBeta)
            _TxtParsisp_3.Text = CStr(HM.Reg(regActiva).DatPoiss.Emu)
            _TxtParsisp_4.Text = CStr(HM.Reg(regActiva).DatPoiss.sMu)
            _TxtParsisp_5.Text = CStr(HM.Reg(regActiva).DatPoiss.M1)
            _TxtParsisp_6.Text = CStr(HM.Reg(regActiva).DatPoiss.M0)
            _TxtParsisp_7.Text = CStr(HM.Reg(regActiva).DatPoiss.M2)
            _txtParsis_0.Text = "0"
            _txtParsis_1.Text = "0"
            _txtParsis_2.Text = "0"
            _txtParsis_3.Text = "0"
            _txtParsis_4.Text = "0"
            _txtParsis_5.Text = "0"
            _txtParsis_6.Text = "0"
        End If
        EscribeMomRate()
    End Sub

	Private Sub Checkmap_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkmap.CheckStateChanged
		If cargaforma = 1 Then Dibuja(cmdDraw, New System.EventArgs())
	End Sub

    Private Sub frmDS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'initialization of form values
        Dim i As Short

        ' F1 on this form opens the seismicity topic by its id in the help namespace.
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(IDH_seismicity))
        hlp.SetHelpNavigator(Me, Windows.Forms.HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)


        ' Each source is marked selected; with Nreg of 0 the loop does not run.
        For i = 1 To HM.Nreg
            HM.Reg(i).Seleccionada = True
        Next i

        cmdDraw.Visible = False

        lblMomRate.Text = ""
        lblSlipRate.Text = ""
        lbltotal.Text = Format(HM.Nreg, "##0 ")

        Me.Text = "SEISMICITY - " & NOMBRE_VER

        regActiva = 1

        If HM.Reg(regActiva).Model = TipoProceso.Poisson Then
            Optpois.Checked = True
        Else
            Optcarac.Checked = True
        End If
        Txtregactiva.Text = Format(regActiva, "##0 ")
        Txtname.Text = HM.Reg(regActiva).NombreReg

        Arreglo_a_Pantalla()

        ' Cleared while the scroll range is set, so VScroll1_Change cannot act on a half-set
        ' range.
        cargaforma = 0
        vSCROLL1.Minimum = 1
        ' The user can reach at most Maximum - LargeChange + 1, so the values run 1..Nreg; e.g.
        ' Nreg 5 and LargeChange 10 give Maximum 14 and a top value of 5.
        vSCROLL1.Maximum = HM.Nreg + vSCROLL1.LargeChange - 1
        cargaforma = 1

        lblxm.Visible = False
        lblym.Visible = False

        lbllong.Visible = False
        lbllat.Visible = False

        ' With cargaforma already 1, this line and ticking Checkmap can redraw through their
        ' handlers before the explicit Dibuja below.
        Optactual.Checked = True

        ' The map option is offered only when a map is loaded, and then starts ticked.
        If HM.MAPA.IsEmpty Then
            Checkmap.Enabled = False
        Else
            Checkmap.Enabled = True
            Checkmap.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        cargaforma = 1

        If HM.Nreg > 0 Then
            Dibuja(cmdDraw, New System.EventArgs())
        End If

    End Sub

	Private Sub Optactual_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optactual.CheckedChanged
		If Optactual.Checked And cargaforma = 1 Then Dibuja(cmdDraw, New System.EventArgs())
	End Sub
	
	Private Sub Optall_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optall.CheckedChanged
		If Optall.Checked And cargaforma = 1 Then Dibuja(cmdDraw, New System.EventArgs())
	End Sub
	
	Private Sub OptCarGR(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optcarac.CheckedChanged, Optpois.CheckedChanged
		If Optpois.Checked Then
			Frame1.Visible = True
			Frame2.Visible = False
            TabControl1.SelectedTab = tabGR
        Else
            Frame2.Visible = True
            Frame1.Visible = False
            TabControl1.SelectedTab = tabCE
        End If
    End Sub

	''' <summary>
	''' Converts the cursor through the window last set by Ventana in Dibuja; these labels stay
	''' hidden until the first draw.
	''' </summary>
	Private Sub Picpois_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicPois.MouseMove
		Dim xlog, ylog As Double
		xlog = G_PicPois.PixToLogX(eventArgs.X)
		ylog = G_PicPois.PixToLogY(eventArgs.Y)
		
		'lmx es la etiqueta donde coloco el valor logico en X de picpois
		lblxm.Text = CStr(xlog)
		'lmy es la etiquerta donde coloco el valor logico en Y de picpois
		lblym.Text = CStr(ylog)
		
    End Sub

	Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
		' Storing the current source before moving regActiva keeps its edits; the new source is
		' then loaded, named and drawn.
		If cargaforma = 0 Then Exit Sub
		Pantalla_a_Arreglo()
		regActiva = newScrollValue
		Arreglo_a_Pantalla()
		Txtregactiva.Text = Format(regActiva, "##0 ")
		Txtname.Text = HM.Reg(regActiva).NombreReg
		Dibuja(cmdDraw, New System.EventArgs())
    End Sub

	Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vSCROLL1.Scroll
        ' Only EndScroll switches source, so dragging the thumb saves, loads and draws once on
        ' release rather than at every step.
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                VScroll1_Change(eventArgs.NewValue)

        End Select
    End Sub


    Private Sub PicPois_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicPois.Paint
        ' Copies only the invalidated rectangle of the cached bitmap; nothing is painted before
        ' the first draw.
        If G_PicPois.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_PicPois.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Writing back before closing keeps the values typed for the active source.
        Pantalla_a_Arreglo()
        Me.Close()
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Writing back first lets the dialog see the values typed here.
        Pantalla_a_Arreglo()
        frmModelosOcurrencia.ShowDialog()
        ' Under Mono a dialog that closes by Hide leaves this form disabled.
        Me.Enabled = True
    End Sub

    Private Sub EscribeMomRate()
        Dim problemas As ArrayList
        Dim slip As Double

        lblMomRate.Text = "Moment rate = " & Format(HM.Reg(regActiva).MomentRate, "scientific") & " dyne-cm/year"

        ' Slip rate is given only for area sources, and Area is used only when Triangula reports
        ' no problems. Example: MomentRate 1.1e23 and Area 100 give 1.1e23 / 1.1e11 / (100 * 1e10)
        ' * 10 = 10.
        If HM.Reg(regActiva).TipoFuente = TipoSource.Area Then

            problemas = HM.Reg(regActiva).Triangula
            If problemas.Count = 0 Then
                Dim rigidez As Double
                rigidez = 110000000000.0#
                slip = HM.Reg(regActiva).MomentRate / rigidez / (HM.Reg(regActiva).Area * 10000000000.0#) * 10
                lblSlipRate.Text = "Slip rate = " & Format(slip, "scientific") & " mm/year"
            Else
                lblSlipRate.Text = "Impossible to triangulate source to compute source area"
            End If
        Else
            lblSlipRate.Text = "Source is not of area type"
        End If

    End Sub

    Private Sub RecomputeMR(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stores the typed values so MomentRate reflects them before the labels are rewritten.
        Pantalla_a_Arreglo()
        EscribeMomRate()
    End Sub

    ''' <summary>
    ''' Plan view in PicPois of the active source (Active) or of all sources with the active one
    ''' in red (All), over the map when Map is ticked.
    ''' </summary>
    Private Sub Dibuja(ByVal sender As Object, ByVal e As EventArgs)
        Dim xmin, xmax, ymin, ymax As Double
        Dim nri, nrf As Short
        If G_PicPois Is Nothing Then G_PicPois = New GRAPH_MOS(PicPois)
        G_PicPois.Limpia()
        If HM.Nreg > 0 Then
            ' Load marks every source selected, so Escala takes the whole range nri..nrf.
            If Optall.Checked Then nri = 1 : nrf = HM.Nreg Else nri = regActiva : nrf = regActiva
            ' Drawing goes ahead only when Escala returns nonzero; the bounds it returns then set
            ' the logical window of the plot.
            If Escala(PicPois, nri, nrf, 0, 0, xmin, xmax, ymin, ymax, 1, 0) <> 0 Then
                G_PicPois.Ventana(xmin, xmax, ymin, ymax)
                If Checkmap.Checked And Checkmap.Enabled Then G_PicPois.DibujaMapa(HM.MAPA, Color.DarkGray)
                For i As Integer = nri To nrf
                    ' Other sources go in blue, width 1. The active one is drawn last in red,
                    ' width 2, so it lies on top. With Active chosen the range is only regActiva,
                    ' so this loop draws nothing.
                    If i <> regActiva Then G_PicPois.DibujaFuente(HM.Reg(i), Color.Blue, 1)
                Next i
                G_PicPois.DibujaFuente(HM.Reg(regActiva), Color.Red, 2)
            End If
        End If
        ' Framing and display run even with no sources, so the box is still framed and shown, and
        ' the coordinate labels become visible.
        G_PicPois.Marco(Color.Black)
        G_PicPois.Muestra(PicPois)
        lblxm.Visible = True
        lblym.Visible = True
        lbllong.Visible = True
        lbllat.Visible = True
    End Sub

End Class

' Shows how the exceedance rate of one intensity at one site splits among magnitude and distance
' bins, as a coloured chart beside a map of the computation sites. On load the form checks that
' the .des file and the .B1 to .BNT files built from HM.SFILE exist, picks the first computation
' point inside the grid-reduction polygons, and calls cmdDraw_Click. Every redraw goes through
' cmdDraw_Click, whether it comes from the spin box, a map click, a check box or a save button. It
' reads the site's block with LeeMatrizDes into the shared arrays F_Rdes, F_Mdes and F_Desa. It
' takes the intensity from txtInt or from LeeTasa's hazard curve, and has InterpolaDes scale the
' bin rates to it.
Imports Crisis.Attenuation.Attenuation
Imports Crisis.GeneralFunctions.Enumerations

Friend Class frmDesagregar
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawing surfaces for the chart, its distance scale, its magnitude scale and the site map.
    ''' They are created on the first call to cmdDraw_Click, and each Paint handler copies its
    ''' bitmap onto its picture box.
    ''' </summary>
    Private G_PicGra As Crisis.Graph.Graficas.GRAPH_MOS
    Private G_PicEscX As Crisis.Graph.Graficas.GRAPH_MOS
    Private G_PicEscY As Crisis.Graph.Graficas.GRAPH_MOS
    Private G_PicMap As Crisis.Graph.Graficas.GRAPH_MOS
    ''' <summary>
    ''' True while Load fills the controls, so numIt_ValueChanged, picMap_MouseClick and the
    ''' check-box handler do not redraw before the site coordinates are set. Load clears it just
    ''' before its own first draw.
    ''' </summary>
    Private IsInitializing As Boolean = True
    ''' <summary>
    ''' Paths set in Load: the disaggregation file, and SFILE without its extension, which LeeTasa
    ''' and the .B&lt;n&gt; checks extend.
    ''' </summary>
    Private F_ArchDes As String
    Private F_ArchBase As String
    Private F_Rdes() As Double
    Private F_Mdes() As Double
    Private F_Desa(,,) As Double
    Private F_Grafica As Boolean
    ''' <summary>
    ''' Save mode read by cmdDraw_Click: 0 only draws, 1 saves the current chart, 2 saves one chart
    ''' per intensity measure. The save buttons set it and put it back to 0 after their call.
    ''' </summary>
    Private F_Salvar As Int16 = 0
    ''' <summary>
    ''' Result of LeeMatrizDes: the counts of magnitude and distance bins read, or Nm = 0 with the
    ''' message in Letrero when the site is absent or the file cannot be parsed.
    ''' </summary>
    Public Structure ResMatrizDes
        Public Letrero As String
        Public Nm As Integer
        Public Nr As Integer
        ''' <summary>
        ''' Sets all three fields in one call, which each exit of LeeMatrizDes uses.
        ''' </summary>
        Sub Llena(ByVal NumMag As Integer, ByVal NumDist As Integer, ByVal Texto As String)
            Nm = NumMag
            Nr = NumDist
            Letrero = Texto
        End Sub
    End Structure

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		Close()
	End Sub

    ''' <summary>
    ''' Checks the input files and the model counts, picks a starting site, fills the controls and
    ''' draws once. A missing file or a zero count closes the form before anything is drawn.
    ''' </summary>
    Private Sub frmDesagregar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim F_Archivo As String
        Dim F_It As Integer
        Dim Nc As Integer
        Dim Mensaje As String = ""
        Dim Punto As New Crisis.Geometry.PointType
        Dim Nfilas As Integer
        Dim Ncols As Integer
        Dim J As Integer
        Dim F_yaencontrado As Boolean
        Dim I As Integer

        hlp.HelpNamespace = HELPNAMESPACE
		hlp.SetHelpKeyword(Me, IDH_magnitudedistance_disaggregation_results.ToString)
		hlp.SetHelpNavigator(Me, Windows.Forms.HelpNavigator.TopicId)
		hlp.SetShowHelp(Me, True)

        Nc = Len(HM.SFILE)
        ' Drops the last four characters of SFILE, which assumes a four-character extension, to
        ' build the .des and .B<n> names.
        F_ArchBase = Mid(HM.SFILE, 1, Nc - 4)
        F_ArchDes = F_ArchBase & ".des"
        If Not My.Computer.FileSystem.FileExists(F_ArchDes) Then
            MsgBox("Disaggregation file " & F_ArchDes & " does not exist", MsgBoxStyle.Critical)
            Close()
            Exit Sub
        End If

        ' When any of these counts is zero there is nothing to disaggregate, so the form closes
        ' without a message.
        If HM.Nreg = 0 Or HM.NT = 0 Or Ordenadas.NA = 0 Then
            Close()
            Exit Sub
        End If

        ' There is one exceedance-rate file per intensity measure, .B1 to .BNT, named in upper case
        ' as the run writes them. Every missing file is listed before the form closes.
        For F_It = 1 To HM.NT
            F_Archivo = F_ArchBase & ".B" & Trim(Str(F_It))
            If Not My.Computer.FileSystem.FileExists(F_Archivo) Then
                Mensaje = Mensaje & "File " & F_Archivo & " does not exist"
            End If
        Next
        If Mensaje <> "" Then
            MsgBox(Mensaje, MsgBoxStyle.Critical, "Reading exceedance rete files")
            Close()
            Exit Sub
        End If

        IsInitializing = True
        If HM.MALLA.TipoSites = TipoSitios.Jerarquizado Then
            Nfilas = 1
            Ncols = HM.MALLA.Site_List.NumerodeSitios
            If Not HM.MALLA.Site_List.LeeArchSitios("MySelf") Then
                MsgBox("Cannot find the file with the list of computation sites", MsgBoxStyle.OkOnly)
                Me.Close()
                Exit Sub
            End If
            For I = 1 To Ncols
                If HM.MALLA.DentroPoligonosReductores(HM.MALLA.Site_List.Sitio(I).Posicion) Then
                    txtCiudad.Text = HM.MALLA.Site_List.Sitio(I).Ciudad & ", " & HM.MALLA.Site_List.Sitio(I).Estado
                    txtX.Text = HM.MALLA.Site_List.Sitio(I).Posicion.x
                    txtY.Text = HM.MALLA.Site_List.Sitio(I).Posicion.y
                    Exit For
                End If
            Next
        Else
            Nfilas = HM.MALLA.Nla
            Ncols = HM.MALLA.Nlo
            F_yaencontrado = False
            For J = 1 To Nfilas
                If F_yaencontrado Then
                    Exit For
                End If
                For I = 1 To Ncols
                    Punto = HM.MALLA.LongLat(I, J)
                    If HM.MALLA.DentroPoligonosReductores(Punto) Then
                        txtX.Text = Punto.x
                        txtY.Text = Punto.y
                        F_yaencontrado = True
                        Exit For
                    End If
                Next
            Next
        End If

        ' The spin box selects the intensity measure 1..NT. The first measure's period and lower
        ' intensity bound seed the text boxes, and the return-period option with 100 years is the
        ' starting choice.
        numIt.Minimum = 1
        numIt.Maximum = HM.NT
        numIt.Value = 1
        txtPeriodo.Text = Format(HM.Ospec(1).T, "0.0000")
        txtInt.Text = HM.Ospec(1).Amin
        txtRP.Text = "100"
        optRP.Checked = True
        lblDist.Text = Crisis.GeneralFunctions.Enumerations.NombreDistancia(HM.DIST_DES) & " (Km)"

        ' Clearing the flag before the explicit call lets later events redraw. The call draws the
        ' chart and the map for the starting site.
        IsInitializing = False
        Call cmdDraw_Click(cmdDraw, New System.EventArgs())

    End Sub

	Private Sub picGra_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGra.Paint
        If G_PicGra.BM Is Nothing Then Exit Sub
        ' Copies only the invalidated part of the bitmap. Before the first draw there is no
        ' bitmap, so nothing is painted; the other three Paint handlers work the same way.
        e.Graphics.DrawImage(G_PicGra.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
	End Sub

    ''' <summary>
    ''' Changing the measure updates the period shown and redraws. txtInt is brought into the new
    ''' measure's bounds only when the box is validated, not here.
    ''' </summary>
    Private Sub numIt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numIt.ValueChanged
        Dim F_It As Integer
        If IsInitializing Then Exit Sub

        F_It = Convert.ToInt32(numIt.Value)
        txtPeriodo.Text = Format(HM.Ospec(F_It).T, "0.0000")
        Call cmdDraw_Click(cmdDraw, New System.EventArgs())
    End Sub

	Private Sub picMap_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseClick
        ' Converts the pixel to map coordinates, rejects points outside the reduction polygons,
        ' then moves the site to the nearest computation point and redraws.
        Dim x As Double = G_PicMap.PixToLogX(e.X)
        Dim y As Double = G_PicMap.PixToLogY(e.Y)
        Dim Punto As Crisis.Geometry.PointType = New Crisis.Geometry.PointType(x, y, 0)
        Dim Indices As System.Drawing.Point
        If IsInitializing Then Exit Sub
        If HM.MALLA.DentroPoligonosReductores(Punto) = 0 Then
            MsgBox("This point is not inside the grid-reduction polygons", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Snaps the click to the nearest computation point. For a site list, Indices.X is the site
        ' index.
        Indices = HM.MALLA.SacaIndices(Punto, ERN.FileTypes.TipoInterpolacion.PuntoMasCercano)
        Punto = HM.MALLA.LongLat(Indices.X, Indices.Y)
        txtX.Text = Punto.x
        txtY.Text = Punto.y
        ' A regular grid has no place names, so the column and row indices are shown in their
        ' place.
        If HM.MALLA.TipoSites = TipoSitios.Regular Then
            txtCiudad.Text = Indices.X & " , " & Indices.Y
        Else
            txtCiudad.Text = HM.MALLA.Site_List.Sitio(Indices.X).Ciudad & ", " & HM.MALLA.Site_List.Sitio(Indices.X).Estado
        End If
        Call cmdDraw_Click("desde mouse click", New System.EventArgs())
	End Sub

	Private Sub picMap_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseMove
        Dim x As Double = G_PicMap.PixToLogX(e.X)
        Dim y As Double = G_PicMap.PixToLogY(e.Y)
        ' Shows the cursor's map coordinates, so a site can be aimed at before clicking.
        ToolTip1.SetToolTip(picMap, "X=" & Format(x, "0.000000") & ", Y=" & Format(y, "0.000000"))
	End Sub

	Private Sub picMap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMap.Paint
        If G_PicMap.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_PicMap.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
	End Sub

	Private Sub chkCities_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMap.CheckStateChanged, chkSources.CheckStateChanged, chkCities.CheckStateChanged
		If IsInitializing Then Exit Sub
        ' Any of the three overlay boxes redraws the chart and the map. cmdDraw_Click does not use
        ' its sender, so the text passed here has no effect.
        Call cmdDraw_Click("Cambio de opción", New System.EventArgs())
	End Sub

	Private Sub picEscX_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEscX.Paint
        If G_PicEscX.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_PicEscX.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
	End Sub

	Private Sub picEscY_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picEscY.Paint
        If G_PicEscY.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_PicEscY.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

	Private Sub optIntensity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIntensity.CheckedChanged, optRP.CheckedChanged
		' Only the box of the chosen option can be edited. cmdDraw_Click reads txtInt or txtRP
		' according to optIntensity.
		If optRP.Checked Then
			txtRP.Enabled = True
			txtInt.Enabled = False
		End If
		If optIntensity.Checked Then
			txtRP.Enabled = False
			txtInt.Enabled = True
		End If
	End Sub

	''' <summary>
	''' Reads from the .des file the block for measure It of the site at (Xobj, Yobj) into F_Rdes,
	''' F_Mdes and F_Desa. The file has seven header lines, then two lines giving Nm and Nr after a
	''' colon. Then each site has a line with X in columns 1-10 and Y in columns 14-23, one more
	''' line, and NT*NA blocks. A site matches when both coordinates differ by less than 0.001.
	''' </summary>
	Public Function LeeMatrizDes(ByVal It As Integer, ByVal Xobj As Double, ByVal Yobj As Double) As ResMatrizDes
		Dim Iarch As Integer
		Dim Lectura As String
		Dim I As Integer
		Dim J As Integer
        Dim L As Integer
		Dim Xaux As Double
		Dim Yaux As Double
		Dim Nm As Integer
		Dim Nr As Integer
		Dim Nc As Integer
		Dim N As Integer
		Dim Res As ResMatrizDes
        Dim NL As Integer
        Dim K As Integer

		' FreeFile gives an unused file number. Each return inside the Try closes it, the error
		' path included.
		Iarch = FreeFile()
		FileOpen(Iarch, F_ArchDes, OpenMode.Input)
        Try
		For I = 1 To 7
			Lectura = LineInput(Iarch)
		Next
		Lectura = LineInput(Iarch)
		Nc = InStr(1, Lectura, ":")
		' Nm and Nr are the text after the colon, converted implicitly to Integer; a line ending
		' ": 10" gives 10. A line without a colon makes InStr return 0, so the whole line is
		' converted.
		Nm = Mid(Lectura, Nc + 1)
		Lectura = LineInput(Iarch)
		Nc = InStr(1, Lectura, ":")
		Nr = Mid(Lectura, Nc + 1)
		F_Grafica = False
		' The arrays are re-created for the sizes just read, so the previous site's values are
		' cleared even when this site is not found.
		ReDim F_Rdes(Nr)
		ReDim F_Mdes(Nm)
		ReDim F_Desa(Nm, Nr, Ordenadas.NA)
            Do
                Lectura = LineInput(Iarch)
                Xaux = CDbl(Mid(Lectura, 1, 10))
                Yaux = CDbl(Mid(Lectura, 14, 10))
                ' The line after the coordinates is read and not used.
                Lectura = LineInput(Iarch)
                If Math.Abs(Xaux - Xobj) < 0.001 And Math.Abs(Yaux - Yobj) < 0.001 Then
                    Do
                        Input(Iarch, Lectura)
                        ' Columns 11-13 of the block header hold the intensity-measure number.
                        ' Each other measure's block is skipped as Nm+2 lines.
                        N = CInt(Mid(Lectura, 11, 3))
                        If N = It Then Exit Do
                        For NL = 1 To Nm + 2
                            Lectura = LineInput(Iarch)
                        Next
                    Loop
                    ' The distance values follow the header of the matching block and are read
                    ' field by field.
                    For J = 1 To Nr
                        Input(Iarch, F_Rdes(J))
                    Next
                    ' Per ordinate, each row holds a magnitude followed by Nr rates. Three
                    ' separator lines come between ordinates.
                    For N = 1 To Ordenadas.NA
                        For I = 1 To Nm
                            Input(Iarch, F_Mdes(I))
                            For J = 1 To Nr
                                Input(Iarch, F_Desa(I, J, N))
                            Next
                        Next
                        If N < Ordenadas.NA Then
                            Lectura = LineInput(Iarch)
                            Lectura = LineInput(Iarch)
                            Lectura = LineInput(Iarch)
                        End If
                    Next
                    ' Once the matching block is read the scan ends, and nothing after it in the
                    ' file is read.
                    Exit Do
                End If
                ' A site that does not match is skipped as NT*NA blocks of Nm+3 lines. Reaching
                ' end of file returns Nm=0 with a message.
                For K = 1 To HM.NT * Ordenadas.NA
                    For L = 1 To Nm + 3
                        Lectura = LineInput(Iarch)
                        ' EOF is tested after each skipped line, so the scan stops as soon as the
                        ' last site's blocks have been passed.
                        If EOF(Iarch) Then
                            FileClose(Iarch)
                            Res.Llena(0, 0, "There is not desaggregation information for this site")
                            LeeMatrizDes = Res
                            Exit Function
                        End If
                    Next
                Next
            Loop
            FileClose(Iarch)
            Res.Llena(Nm, Nr, "")
            LeeMatrizDes = Res
        Catch er As Exception
            FileClose(Iarch)
            Res.Llena(0, 0, "Format error while reading file " & F_ArchDes)
            LeeMatrizDes = Res
        End Try
	End Function

	''' <summary>
	''' Reads from the binary file .B&lt;It&gt; the NA exceedance rates of the computation point
	''' nearest (Xobj, Yobj) and copies them into Nu(1..NA). Nu must already have at least NA+1
	''' elements.
	''' </summary>
	Public Sub LeeTasa(ByVal It As Integer, ByVal Xobj As Double, ByVal Yobj As Double, ByRef Nu As Double())
        Dim Punto As Crisis.Geometry.PointType = New Crisis.Geometry.PointType(Xobj, Yobj, 0)
		Dim Nu1(Ordenadas.NA) As Single
		Dim Indices As Point
		Dim Nc As Long
		Dim Iarch As Integer
		Dim N As Integer
		Dim F_Archivo As String

		Indices = HM.MALLA.SacaIndices(Punto, ERN.FileTypes.TipoInterpolacion.PoligonoMasCercano)
		' The file is read as 4-byte Singles, NA per point, with points stored row after row and
		' Nlo points per row; FileGet positions start at 1. With Nlo = 20 and NA = 15, column 3 of
		' row 2 starts at byte ((2-1)*20+3-1)*15*4+1 = 1321.
		Nc = ((Indices.Y - 1) * HM.MALLA.Nlo + Indices.X - 1) * Ordenadas.NA * 4 + 1
		F_Archivo = F_ArchBase & ".B" & Trim(Str(It))
		Iarch = FreeFile()
        FileOpen(Iarch, F_Archivo, OpenMode.Binary)
		' Only the first read is positioned. Each later FileGet continues where the previous one
		' stopped, so the NA values of a point must be stored next to each other.
		FileGet(Iarch, Nu1(1), Nc)
        Nu(1) = Nu1(1)
        For N = 2 To Ordenadas.NA
            FileGet(Iarch, Nu1(N))
            Nu(N) = Nu1(N)
        Next
		FileClose(Iarch)
	End Sub

	''' <summary>
	''' Scales each bin's rate in F_Desa to intensity X by log-log interpolation between the two
	''' ordinates of Acel that bracket it. DesInt receives the bin rates, and TasaTotal, TasaMax and
	''' TasaMin their sum, their largest value and their smallest positive value.
	''' </summary>
	Public Sub InterpolaDes(ByVal X As Double, ByVal Acel() As Double, ByVal Nu() As Double, ByVal Nm As Integer, ByVal Nr As Integer, ByRef DesInt(,) As Double, ByRef TasaTotal As Double, ByRef TasaMax As Double, ByRef TasaMin As Double)
        Dim Iant As Integer
        Dim Isig As Integer
        Dim Pend As Double
        Dim Pend_ij As Double
        Dim A_i As Double
        Dim A_s As Double
        Dim S_i As Double
        Dim S_s As Double
        Dim N As Integer
        Dim J As Integer
        Dim I As Integer

        TasaTotal = 0
        TasaMax = 0
        TasaMin = 1.0E+20
        ' Takes the first ordinate at or above X, starting from N = 2, and the ordinate before it;
        ' Acel must increase. With Acel = 0.1, 0.2, 0.4 and X = 0.3, Isig = 3 and Iant = 2.
        For N = 2 To Ordenadas.NA
            If X <= Acel(N) Then
                Isig = N
                Iant = N - 1
                Exit For
            End If
        Next
        A_i = Acel(Iant)
        A_s = Acel(Isig)
        S_i = 0
        S_s = 0
        For I = 1 To Nm
            For J = 1 To Nr
                S_i = S_i + F_Desa(I, J, Iant)
                S_s = S_s + F_Desa(I, J, Isig)
            Next
        Next
        ' Pend is the log-log slope of the total rate between the two ordinates. With totals 0.02
        ' at 0.1 and 0.005 at 0.2, Pend = ln(0.25)/ln(2) = -2.
        Pend = Math.Log(S_s / S_i) / Math.Log(A_s / A_i)
        For I = 1 To Nm
            For J = 1 To Nr
                S_i = F_Desa(I, J, Iant)
                S_s = F_Desa(I, J, Isig)
                ' A bin with no rate at the lower ordinate stays zero. A bin whose rate is zero
                ' only at the upper ordinate takes the slope of the total, since its own slope
                ' would need the log of zero; every other bin uses its own slope. A rate of 0.01
                ' at 0.1 and 0.0025 at 0.2 gives slope -2, and at X = 0.15 it gives 0.01*1.5^-2 ≈
                ' 0.00444.
                If S_i = 0 Then
                    DesInt(I, J) = 0
                ElseIf S_s = 0 Then
                    DesInt(I, J) = F_Desa(I, J, Iant) * (X / A_i) ^ Pend
                Else
                    Pend_ij = Math.Log(S_s / S_i) / Math.Log(A_s / A_i)
                    DesInt(I, J) = F_Desa(I, J, Iant) * (X / A_i) ^ Pend_ij
                End If
                TasaTotal = TasaTotal + DesInt(I, J)
                If DesInt(I, J) > TasaMax Then TasaMax = DesInt(I, J)
                ' Zero bins are left out of TasaMin, so it stays at 1E+20 when no bin is positive.
                If DesInt(I, J) > 0 And DesInt(I, J) < TasaMin Then TasaMin = DesInt(I, J)
            Next
        Next
    End Sub

	Private Sub txtInt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInt.Validating
		Dim F_Int As Double
		Dim F_It As Integer

		' Text that is not a number is taken as 0, and so brought into range like any other value.
		If IsNumeric(txtInt.Text) Then F_Int = CDbl(txtInt.Text)
        F_It = Convert.ToInt32(numIt.Value)
		If F_Int < HM.Ospec(F_It).Amin Then
			txtInt.Text = HM.Ospec(F_It).Amin
		End If
		If F_Int > HM.Ospec(F_It).Amax Then
			txtInt.Text = HM.Ospec(F_It).Amax
		End If
	End Sub

	Private Sub txtRP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRP.Validating
		Dim F_RP As Double

		If IsNumeric(txtRP.Text) Then F_RP = CDbl(txtRP.Text)
		' Non-positive return periods, and text that is not a number, are replaced by 1.
		If F_RP <= 0 Then
			txtRP.Text = "1"
		End If
    End Sub

    ''' <summary>
    ''' Saves the chart of the selected measure. F_Salvar goes back to 0 so that later redraws only
    ''' draw.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        F_Salvar = 1
        Call cmdDraw_Click(cmdSave, New System.EventArgs())
        F_Salvar = 0
    End Sub

    ''' <summary>
    ''' Saves the chart of every measure, then redraws with F_Salvar = 0, so the screen shows the
    ''' measure chosen in numIt rather than the last one saved.
    ''' </summary>
    Private Sub cmdSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAll.Click
        F_Salvar = 2
        Call cmdDraw_Click(cmdSave, New System.EventArgs())
        F_Salvar = 0
        Call cmdDraw_Click(cmdSave, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Draws the magnitude-distance disaggregation of the site in txtX, txtY for intensity measure
    ''' numIt, at the intensity in txtInt or, with optRP, at the intensity whose exceedance rate is
    ''' 1/txtRP: one cell per bin, coloured by its rate relative to the largest bin and labelled
    ''' with its share of the total when that is 0.5 % or more, with the bin edges in picEscX and
    ''' picEscY. Then draws the map of computation sites with the chosen site and the ticked
    ''' overlays. With F_Salvar = 1 the chart is saved under a name asked through DialSave; with
    ''' F_Salvar = 2 the chart of every intensity measure is drawn and saved, as name_1.ext,
    ''' name_2.ext, ...
    ''' </summary>
    Private Sub cmdDraw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDraw.Click
        Dim X As Double
        Dim Y As Double
        Dim It As Integer
        Dim ItIni As Integer
        Dim ItFin As Integer
        Dim Res As ResMatrizDes
        Dim Acel(Ordenadas.NA) As Double
        Dim LogAcel(Ordenadas.NA) As Double
        Dim Nu(Ordenadas.NA) As Double
        Dim DesInt(,) As Double
        Dim TasaTotal As Double
        Dim TasaMax As Double
        Dim TasaMin As Double
        Dim Intensidad As Double
        Dim Kont As Integer
        Dim dM As Double
        Dim dR As Double
        Dim I As Integer
        Dim J As Integer
        Dim N As Integer
        Dim s As Double
        Dim Texto As String
        Dim Archivo As String = ""
        Dim Ext As String = ""
        Dim Punto As Crisis.Geometry.PointType
        Dim xmin As Double = 1.0E+20
        Dim xmax As Double = -1.0E+20
        Dim ymin As Double = 1.0E+20
        Dim ymax As Double = -1.0E+20

        ' The drawing objects are created on the first draw, which Load triggers.
        If G_PicGra Is Nothing Then
            G_PicGra = New Crisis.Graph.Graficas.GRAPH_MOS(picGra)
            G_PicEscX = New Crisis.Graph.Graficas.GRAPH_MOS(picEscX)
            G_PicEscY = New Crisis.Graph.Graficas.GRAPH_MOS(picEscY)
            G_PicMap = New Crisis.Graph.Graficas.GRAPH_MOS(picMap)
        End If
        ' The site is taken from the text boxes, so Load, map clicks and typed values all reach
        ' the draw the same way.
        X = CDbl(txtX.Text)
        Y = CDbl(txtY.Text)

        If F_Salvar <> 0 Then
            DialSave.Filter = "Bitmap (*.bmp)|*.bmp|PNG (*.png)|*.png"
            DialSave.DefaultExt = "bmp"
            ' Cancelling the dialog returns before any chart or map is redrawn.
            If DialSave.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Archivo = DialSave.FileName
            Ext = IO.Path.GetExtension(Archivo)
        End If
        ' One pass for the selected measure, or passes 1 to NT when saving all. Each pass reads
        ' the .des file again.
        ItIni = Convert.ToInt32(numIt.Value)
        ItFin = ItIni
        If F_Salvar = 2 Then
            ItIni = 1
            ItFin = HM.NT
        End If

        For It = ItIni To ItFin
            G_PicGra.Limpia()
            G_PicEscX.Limpia()
            G_PicEscY.Limpia()
            F_Grafica = False
            Res = LeeMatrizDes(It, X, Y)
            ' A missing site or a format error stops the loop with its message. The chart surfaces
            ' stay cleared, but the map below is still drawn.
            If Res.Nm = 0 Then
                lblMensaje.Text = Res.Letrero
                Exit For
            End If
            ' Acel holds this measure's intensity ordinates, and LogAcel their logs for the
            ' hazard-curve lookup.
            For N = 1 To Ordenadas.NA
                Acel(N) = HM.Ospec(It).IntensityLevel(N)
                LogAcel(N) = Math.Log(Acel(N))
            Next
            If optIntensity.Checked Then
                Intensidad = CDbl(txtInt.Text)
            Else
                ' The intensity whose exceedance rate at this site is 1/RP, from the .b<It> curve.
                LeeTasa(It, X, Y, Nu)
                ' AInterpola gets the log intensities and the rates, and is asked for the rate
                ' 1/RP; RP = 100 asks for 0.01. The code treats Kont = 2 as the curve not reaching
                ' that rate.
                Intensidad = Crisis.GeneralFunctions.Interpolation.AInterpola(LogAcel, Nu, Ordenadas.NA, 1 / CDbl(txtRP.Text), Kont)
                If Kont = 2 Then
                    lblMensaje.Text = "The hazard curve of this site does not reach the return period " & txtRP.Text & " years"
                    Exit For
                End If
            End If
            ' DesInt is sized for this site's bins, with indices starting at 1 as in F_Desa.
            ReDim DesInt(Res.Nm, Res.Nr)
            InterpolaDes(Intensidad, Acel, Nu, Res.Nm, Res.Nr, DesInt, TasaTotal, TasaMax, TasaMin)
            Texto = "Intensity " & Format(Intensidad, "0.000E+00") & " " & HM.Ospec(It).Unidades & " (T=" & Format(HM.Ospec(It).T, "0.000") & " s): exceedance rate " & Format(TasaTotal, "0.0000E+00") & " 1/year"
            ' Not (TasaTotal > 0) is true for a NaN total as well as for zero.
            If Not (TasaTotal > 0) Then
                lblMensaje.Text = Texto & ", nothing to disaggregate"
                Exit For
            End If

            ' Bin (I, J) spans F_Mdes(I) to F_Mdes(I) + dM and F_Rdes(J) to F_Rdes(J) + dR.
            dM = 1
            dR = 1
            ' The bin widths come from the first two values, and a single bin is drawn one unit
            ' wide. F_Mdes = 5, 5.5, 6 gives dM = 0.5 and a magnitude axis from 5 to 6.5.
            If Res.Nm > 1 Then dM = F_Mdes(2) - F_Mdes(1)
            If Res.Nr > 1 Then dR = F_Rdes(2) - F_Rdes(1)
            G_PicGra.Ventana(F_Rdes(1), F_Rdes(Res.Nr) + dR, F_Mdes(1), F_Mdes(Res.Nm) + dM)
            G_PicEscX.Ventana(F_Rdes(1), F_Rdes(Res.Nr) + dR, 0, 1)
            G_PicEscY.Ventana(0, 1, F_Mdes(1), F_Mdes(Res.Nm) + dM)
            For I = 1 To Res.Nm
                For J = 1 To Res.Nr
                    ' s is the bin's rate as a fraction of the largest. Red stays 255 while green
                    ' and blue fall with s, so the largest bin is pure red and an empty one white.
                    ' Labels on cells with s above 0.6 are white so they stay readable.
                    s = DesInt(I, J) / TasaMax
                    G_PicGra.Celda(F_Rdes(J), F_Mdes(I), F_Rdes(J) + dR, F_Mdes(I) + dM, Color.FromArgb(255, CInt(255 * (1 - s)), CInt(255 * (1 - s))))
                    G_PicGra.Rectangulo(F_Rdes(J), F_Mdes(I), F_Rdes(J) + dR, F_Mdes(I) + dM, Color.LightGray)
                    If DesInt(I, J) >= 0.005 * TasaTotal Then
                        G_PicGra.Texto(Format(100 * DesInt(I, J) / TasaTotal, "0.0") & "%", F_Rdes(J), F_Mdes(I) + dM, IIf(s > 0.6, Color.White, Color.Black), 2, 2)
                    End If
                Next
            Next
            G_PicGra.Marco(Color.Black)
            ' Bin edges; the labels at both ends are kept inside their strips.
            For J = 1 To Res.Nr + 1
                s = F_Rdes(1) + (J - 1) * dR
                G_PicEscX.Print(Format(s, "0"), Math.Max(0, Math.Min(G_PicEscX.EscPixels.Right - G_PicEscX.TextWidth(Format(s, "0")), G_PicEscX.LogToPixX(s) - G_PicEscX.TextWidth(Format(s, "0")) / 2)), 0)
            Next
            For I = 1 To Res.Nm + 1
                s = F_Mdes(1) + (I - 1) * dM
                G_PicEscY.Print(Format(s, "0.00"), G_PicEscY.EscPixels.Right - G_PicEscY.TextWidth(Format(s, "0.00")) - 2, Math.Max(0, Math.Min(G_PicEscY.EscPixels.Bottom - G_PicEscY.TextHeight("0"), G_PicEscY.LogToPixY(s) - G_PicEscY.TextHeight("0") / 2)))
            Next
            lblMensaje.Text = Texto
            F_Grafica = True

            If F_Salvar <> 0 Then
                If F_Salvar = 2 Then
                    ' For the chosen name chart.png and measure 3, the file is chart_3.png.
                    Archivo = Mid(DialSave.FileName, 1, Len(DialSave.FileName) - Len(Ext)) & "_" & It & Ext
                End If
                ' The image holds the chart with its scales and, above it, the site and the text of
                ' lblMensaje.
                Using Imagen As New Bitmap(picEscY.Width + picGra.Width, 32 + picGra.Height + picEscX.Height)
                    Using g As Graphics = Graphics.FromImage(Imagen)
                        g.Clear(Color.White)
                        g.DrawString("Site " & txtX.Text & ", " & txtY.Text & "  " & txtCiudad.Text & "   Magnitude vs " & lblDist.Text, picGra.Font, Brushes.Black, 2, 1)
                        g.DrawString(Texto, picGra.Font, Brushes.Black, 2, 17)
                        g.DrawImage(G_PicEscY.BM, 0, 32)
                        g.DrawImage(G_PicGra.BM, picEscY.Width, 32)
                        g.DrawImage(G_PicEscX.BM, picEscY.Width, 32 + picGra.Height)
                    End Using
                    ' Any extension other than .png, in upper or lower case, is saved as a bitmap
                    ' under the chosen name.
                    If LCase(Ext) = ".png" Then
                        Imagen.Save(Archivo, Imaging.ImageFormat.Png)
                    Else
                        Imagen.Save(Archivo, Imaging.ImageFormat.Bmp)
                    End If
                End Using
            End If
        Next
        ' Only the chart of the last pass is shown on screen.
        G_PicGra.Muestra(picGra)
        G_PicEscX.Muestra(picEscX)
        G_PicEscY.Muestra(picEscY)

        ' Map: the computed sites inside the grid-reduction polygons, with a 10 % margin.
        If HM.MALLA.TipoSites = TipoSitios.Regular Then
            For J = 1 To HM.MALLA.Nla
                For I = 1 To HM.MALLA.Nlo
                    Punto = HM.MALLA.LongLat(I, J)
                    If HM.MALLA.DentroPoligonosReductores(Punto) Then
                        xmin = Math.Min(xmin, Punto.x) : xmax = Math.Max(xmax, Punto.x)
                        ymin = Math.Min(ymin, Punto.y) : ymax = Math.Max(ymax, Punto.y)
                    End If
                Next
            Next
        Else
            For I = 1 To HM.MALLA.Site_List.NumerodeSitios
                Punto = HM.MALLA.Site_List.Sitio(I).Posicion
                If HM.MALLA.DentroPoligonosReductores(Punto) Then
                    xmin = Math.Min(xmin, Punto.x) : xmax = Math.Max(xmax, Punto.x)
                    ymin = Math.Min(ymin, Punto.y) : ymax = Math.Max(ymax, Punto.y)
                End If
            Next
        End If
        ' The same span in both directions, so the map is not stretched; at least one degree.
        s = Math.Max(Math.Max(xmax - xmin, ymax - ymin) * 1.1, 1)
        ' With x from -100 to -98 and y from 17 to 18, s = 2.2, so the window is x -100.1 to -97.9
        ' and y 16.4 to 18.6.
        G_PicMap.Ventana((xmin + xmax - s) / 2, (xmin + xmax + s) / 2, (ymin + ymax - s) / 2, (ymin + ymax + s) / 2)
        G_PicMap.Limpia()
        If chkMap.Checked Then G_PicMap.DibujaMapa(HM.MAPA, Color.Gray)
        If chkSources.Checked Then
            For I = 1 To HM.Nreg
                G_PicMap.DibujaFuente(HM.Reg(I), Color.Blue, 1)
            Next
        End If
        G_PicMap.DibujaMalla(HM.MALLA, Color.DarkGray)
        If chkCities.Checked Then G_PicMap.DibujaCiudades(HM.COORDCIUD, Color.DarkGreen, True)
        ' The chosen site is marked with a filled red circle over the overlays, and the frame is
        ' drawn last.
        G_PicMap.Circulo(X, Y, 4, Color.Red, True)
        G_PicMap.Marco(Color.Black)
        G_PicMap.Muestra(picMap)
        ' The labels show the window actually set, margin included.
        lblXmin.Text = Format(G_PicMap.EscLogica.Left, "0.00")
        lblXmax.Text = Format(G_PicMap.EscLogica.Right, "0.00")
        lblYmin.Text = Format(G_PicMap.EscLogica.Bottom, "0.00")
        lblYmax.Text = Format(G_PicMap.EscLogica.Top, "0.00")
    End Sub

End Class

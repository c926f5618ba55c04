' Shows one or more ground-motion attenuation models as comparable curves in a modal dialog.
' Inicia reads each model's attenuation table, lists the readable ones in the grid and opens the
' form. Dibuja then plots, for each row with Draw checked, a chosen percentile of the model's
' intensity distribution in one of three layouts: against period, against distance or against
' magnitude. The text boxes, period selector and log-axis checkboxes feed the plots through
' read-only properties, and each plot is rebuilt into G_PicAtt from scratch.
Imports WELTEZO.MiniGraph
Imports ERN.RandomFunctions


Public Class frmGMPE
    ''' <summary>
    ''' Last graph built by a Dibuja routine, kept so a resize can repaint it without recomputing
    ''' the curves.
    ''' </summary>
    Dim G_PicAtt As WELTEZO.MiniGraph.MiniGRAPH
    ''' <summary>
    ''' Stays True until Inicia runs, so option-button events raised while the form is set up do not
    ''' try to draw before the grid is filled.
    ''' </summary>
    Dim cargando As Boolean = True

    ''' <summary>
    ''' Must be called instead of Show, because it fills the grid before opening the form modally;
    ''' it returns without showing anything when there are no models, no periods or no readable
    ''' tables.
    ''' </summary>
    Public Sub Inicia()
        cargando = False

        If HM.Nmod <= 0 Then Exit Sub
        If HM.NT <= 0 Then Exit Sub

        Dim j As Integer, k As Integer, nRes As String
        Dim Estilo As DataGridViewCellStyle
        Dim NumCurvas As Integer = 0
        Dim AL As New ArrayList
        ' Indexed by model number from 1 to Nmod, so element 0 is never used.
        Dim ValidosModel(HM.Nmod) As Boolean

        For j = 1 To HM.Nmod
            ' An empty string means the table was read for the periods in HM.Ospec; any other text
            ' is an error message, and that model is left out of the grid.
            nRes = HM.AttMod(j).LeeTablaAtenuacion(HM.Ospec)
            If nRes <> "" Then
                AL.Add(String.Format("Errors reading attenuation model {0}, {1}: {2}. This model will not be presented", j, HM.AttMod(j).NombreModelo, nRes))
                ValidosModel(j) = False
            Else
                ValidosModel(j) = True
                NumCurvas += 1
            End If
        Next

        If AL.Count > 0 Then MsgBox(Crisis.GeneralFunctions.Text.ArrayListToString(AL), vbExclamation + vbOKOnly, "Reading attenuation models")

        If NumCurvas = 0 Then
            MsgBox("No valid models to display", vbCritical + vbOKOnly, "Reading attenuation models")
            Exit Sub
        End If


        ' The selector picks a period index in HM.Ospec, so its range runs from 1 to the number of
        ' periods.
        numIt.Minimum = 1
        numIt.Maximum = HM.NT
        numIt.Value = 1

        DataGridView1.RowCount = NumCurvas
        ' Grid rows are packed with no gaps while j skips invalid models, so k counts rows and the
        ' ID column keeps the model number that every drawing routine uses to reach HM.AttMod.
        k = 0
        For j = 1 To HM.Nmod
            If ValidosModel(j) Then

                DataGridView1.Item("ID", k).Value = j
                DataGridView1.Item("Nombre", k).Value = HM.AttMod(j).NombreModelo
                DataGridView1.Item("Distance", k).Value = HM.AttMod(j).TipoDis
                ' NumPeriod reads numIt, which was just set to 1, so this shows the truncation for
                ' the first period.
                DataGridView1.Item("Truncation", k).Value = HM.AttMod(j).WAmax(NumPeriod)
                DataGridView1.Item("Draw", k).Value = True

                Estilo = New DataGridViewCellStyle(DataGridView1.DefaultCellStyle)
                Estilo.BackColor = ColorModeloAtenuacion(j)
                DataGridView1.Item("MiColor", k).Style = Estilo

                k += 1
            End If
        Next

        Dibuja()

        Me.ShowDialog()


    End Sub

    ''' <summary>
    ''' Each layout disables the input that becomes the x axis: the spectrum spans all periods, the
    ''' distance curve sweeps distance and the magnitude curve sweeps magnitude.
    ''' </summary>
    Private Sub OpcionCurva(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSpectrum.CheckedChanged, optMag.CheckedChanged
        If optSpectrum.Checked Then
            txtMag.Enabled = True
            txtDist.Enabled = True
            numIt.Enabled = False
        End If

        If optCurve.Checked Then
            txtMag.Enabled = True
            txtDist.Enabled = False
            numIt.Enabled = True
        End If

        If optMag.Checked Then
            txtMag.Enabled = False
            txtDist.Enabled = True
            numIt.Enabled = True
        End If

        If Not cargando Then
            Dibuja()
        End If

    End Sub

    ''' <summary>
    ''' With no row checked for drawing, PrimerModelo is 0 and the previous graph stays on screen.
    ''' </summary>
    Private Sub Dibuja()
        'Si no hay modelos, salimos
        If PrimerModelo = 0 Then Exit Sub


        If optSpectrum.Checked Then DibujaEspectro()
        If optCurve.Checked Then DibujaCurva()
        If optMag.Checked Then DibujaMag()
    End Sub

    Private Sub DibujaEspectro()
        G_PicAtt = New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.000", "0.0", "T (sec)", "Intensity")

        ' The first drawn model's distance type is the reference; Simul turns False as soon as a
        ' drawn model uses another type, and then the label becomes generic and a warning is
        ' shown.
        Dim Tip As Crisis.GeneralFunctions.Enumerations.TipoDistancia = HM.AttMod(PrimerModelo).TipoDis
        Dim Simul As Boolean = True


        Dim dRow As DataGridViewRow, Distribucion() As VariableAleatoria
        Dim valores() As Double, Curva As Curva, k As Integer

        Dim T() As Double
        For Each dRow In DataGridView1.Rows
            If dRow.Cells("Draw").Value Then
                k = dRow.Cells("ID").Value

                If Tip <> HM.AttMod(k).TipoDis Then Simul = False

                ReDim T(HM.NT)
                ReDim Distribucion(HM.NT)
                ' One distribution per period at fixed magnitude, distance and depth, so the x
                ' values are the periods themselves and the y values are the chosen percentile at
                ' each period.
                For p As Integer = 1 To HM.NT
                    T(p) = HM.Ospec(p).T
                    Distribucion(p) = HM.AttMod(k).Calaca(HM.Ospec(p).T, Magnitud, Distancia, Profundidad)
                Next
                valores = CalculaPercentiles(Distribucion, Percentil)

                Curva = New Curva(2, ColorModeloAtenuacion(k))
                Curva.SetValues(T, valores, 0)

                G_PicAtt.AddCurva(Curva)
            End If
        Next

        Dim EtiquetaDistancia As String = ""
        If Simul Then
            EtiquetaDistancia = Tip.ToString
            lblWarning.Text = ""
        Else
            EtiquetaDistancia = "Generic distance"
            lblWarning.Text = "Note that distance measures for all the models are not the same"
        End If

        G_PicAtt.SetRemark(String.Format("Spectrum for M={0}, {1}={2} Km, H={3} Km", Magnitud, EtiquetaDistancia, Distancia, Profundidad))
        G_PicAtt.DibujaENPictureBox(picAtt, True, True, chkLogX.Checked, chkLogY.Checked)

    End Sub

    ''' <summary>
    ''' Plots intensity against distance for the selected period and magnitude, one curve per drawn
    ''' model, each on that model's own distance grid.
    ''' </summary>
    Private Sub DibujaCurva()
        G_PicAtt = New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.0", "0", "undefined", "Intensity")
        G_PicAtt.SetRemark("Intensity in " & HM.Ospec(NumPeriod).Unidades & " for T=" & HM.Ospec(NumPeriod).T.ToString & " seg")

        Dim Tip As Crisis.GeneralFunctions.Enumerations.TipoDistancia = HM.AttMod(PrimerModelo).TipoDis
        Dim EtiquetaDistancia As String = Tip.ToString
        Dim Simul As Boolean = True

        Dim dRow As DataGridViewRow, Distribucion() As VariableAleatoria
        Dim valores() As Double, Curva As Curva, k As Integer

        Dim Distances() As Double
        For Each dRow In DataGridView1.Rows
            If dRow.Cells("Draw").Value Then
                k = dRow.Cells("ID").Value

                If HM.AttMod(k).TipoDis <> Tip Then Simul = False

                ReDim Distances(HM.AttMod(k).NRaD)
                ReDim Distribucion(HM.AttMod(k).NRaD)
                For j As Integer = 1 To HM.AttMod(k).NRaD
                    ' Rinf and DRad step in log distance, and the exponential turns each step back
                    ' into kilometres, giving points evenly spaced on a log scale; for example
                    ' Rinf=0 and DRad=1 give 1, 2.718, 7.389 km.
                    Distances(j) = HM.AttMod(k).Rinf + (j - 1) * HM.AttMod(k).DRad
                    Distances(j) = Math.Exp(Distances(j))
                    Distribucion(j) = HM.AttMod(k).Calaca(HM.Ospec(NumPeriod).T, Magnitud, Distances(j), Profundidad)
                Next
                valores = CalculaPercentiles(Distribucion, Percentil)

                Curva = New Curva(2, ColorModeloAtenuacion(k))
                Curva.SetValues(Distances, valores, 0)

                G_PicAtt.AddCurva(Curva)
            End If
        Next

        If Simul Then
            G_PicAtt.setTitutloX(Tip.ToString & " (Km)")
            lblWarning.Text = ""
        Else
            G_PicAtt.setTitutloX("Generic distance (Km)")
            lblWarning.Text = "Note that distance measures for all the models are not the same"
        End If
        G_PicAtt.DibujaENPictureBox(picAtt, True, True, chkLogX.Checked, chkLogY.Checked)

    End Sub


    ''' <summary>
    ''' Plots intensity against magnitude for the selected period, distance and depth, one curve per
    ''' drawn model.
    ''' </summary>
    Private Sub DibujaMag()
        G_PicAtt = New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.0", "0", "Magnitude", "Intensity")
        G_PicAtt.SetRemark("Intensity in " & HM.Ospec(NumPeriod).Unidades & " for T=" & HM.Ospec(NumPeriod).T.ToString & " seg")

        Dim Tip As Crisis.GeneralFunctions.Enumerations.TipoDistancia = HM.AttMod(PrimerModelo).TipoDis
        Dim Simul As Boolean = True

        Dim dRow As DataGridViewRow, Distribucion() As VariableAleatoria
        Dim valores() As Double, Curva As Curva, k As Integer

        Dim Mag() As Double
        For Each dRow In DataGridView1.Rows
            If dRow.Cells("Draw").Value Then
                k = dRow.Cells("ID").Value

                If HM.AttMod(k).TipoDis <> Tip Then Simul = False

                ReDim Mag(HM.AttMod(k).NMag)
                ReDim Distribucion(HM.AttMod(k).NMag)
                For j As Integer = 1 To HM.AttMod(k).NMag
                    ' Magnitudes are evenly spaced from Minf; for example Minf=4 and DMag=0.5 give
                    ' 4, 4.5, 5 and so on.
                    Mag(j) = HM.AttMod(k).Minf + (j - 1) * HM.AttMod(k).DMag
                    Distribucion(j) = HM.AttMod(k).Calaca(HM.Ospec(NumPeriod).T, Mag(j), Distancia, Profundidad)
                Next
                valores = CalculaPercentiles(Distribucion, Percentil)

                Curva = New Curva(2, ColorModeloAtenuacion(k))
                Curva.SetValues(Mag, valores, 0)

                G_PicAtt.AddCurva(Curva)
            End If
        Next

        Dim EtiquetaDistancia As String = ""
        If Simul Then
            EtiquetaDistancia = Tip.ToString
            lblWarning.Text = ""
        Else
            EtiquetaDistancia = "Generic distance"
            lblWarning.Text = "Note that distance measures for all the models are not the same"
        End If

        G_PicAtt.SetRemark(String.Format("Intensity for T={0} seg, {1}={2} Km, H={3} Km", HM.Ospec(NumPeriod).T.ToString, EtiquetaDistancia, Distancia, Profundidad))
        G_PicAtt.DibujaENPictureBox(picAtt, True, True, chkLogX.Checked, chkLogY.Checked)
    End Sub


    ''' <summary>
    ''' Turns each distribution into the value at the given percentile, entered in percent; for
    ''' example Per=84 asks each InverseCDF for 0.84.
    ''' </summary>
    Public Function CalculaPercentiles(ByVal A() As VariableAleatoria, ByVal Per As Double) As Double()
        Dim k As Integer
        Dim N As Integer = UBound(A)
        Dim p As Double = Per / 100

        ' Sized to match the input's upper bound, so results stay aligned with the 1-based input
        ' and element 0 is left at zero.
        Dim Salida(N) As Double

        For k = 1 To N
            Salida(k) = A(k).InverseCDF(p)
        Next

        Return Salida
    End Function

    ''' <summary>
    ''' This and the next text-backed properties rely on implicit String-to-Double conversion, so
    ''' text that is not a number raises an exception when a plot reads it.
    ''' </summary>
    Public ReadOnly Property Magnitud() As Double
        Get
            Return txtMag.Text
        End Get
    End Property

    Public ReadOnly Property Percentil() As Double
        Get
            Return txtPercentile.Text
        End Get
    End Property

    Public ReadOnly Property Distancia() As Double
        Get
            Return txtDist.Text
        End Get
    End Property
    Public ReadOnly Property Profundidad() As Double
        Get
            Return txtDepth.Text
        End Get
    End Property

    ''' <summary>
    ''' Index into HM.Ospec of the period used by the distance and magnitude plots and by the grid's
    ''' truncation column.
    ''' </summary>
    Public ReadOnly Property NumPeriod() As Integer
        Get
            Return numIt.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns the model ID of the first row with Draw checked, in grid order. Model IDs start at
    ''' 1, so 0 can mean that no row is checked.
    ''' </summary>
    Public ReadOnly Property PrimerModelo() As Integer
        Get
            Dim L As DataGridViewRow
            For Each L In DataGridView1.Rows
                If L.Cells("Draw").Value Then Return L.Cells("ID").Value
            Next
            Return 0
        End Get
    End Property

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDraw.Click
        Dibuja()
    End Sub

    ''' <summary>
    ''' Repaints the stored graph at the new size without rebuilding the curves.
    ''' </summary>
    Private Sub frmGMPE_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If G_PicAtt Is Nothing Then Exit Sub
        G_PicAtt.DibujaENPictureBox(picAtt, True, True, chkLogX.Checked, chkLogY.Checked)
    End Sub

    ''' <summary>
    ''' A log-axis change rebuilds the whole plot through Dibuja rather than only repainting
    ''' G_PicAtt.
    ''' </summary>
    Private Sub chkLogX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogX.CheckedChanged, chkLogY.CheckedChanged
        Dibuja()
    End Sub

    ''' <summary>
    ''' Shared by the distance and depth boxes; cancelling keeps focus in the box being left until
    ''' distance is at least the depth.
    ''' </summary>
    Private Sub txtDistancia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDist.Validating, txtDepth.Validating
        If Distancia < Profundidad Then
            MsgBox("Distance cannot be smaller than depth", MsgBoxStyle.Exclamation + vbOKOnly, "Setting distance or depth")
            e.Cancel = True
        End If
    End Sub


End Class

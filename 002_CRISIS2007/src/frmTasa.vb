Imports Crisis.Graph.Graficas
Imports Crisis.GeneralFunctions.Interpolation
''' <summary>
''' Shows one site's hazard curve and uniform hazard spectrum. Each chart has its own bitmap plus
''' separate axis strips, and each curve can be saved.
''' </summary>
Public Class frmTasa
    'General variables for the form
    Private G_picTasa As GRAPH_MOS
    Private G_picHorTasa As GRAPH_MOS
    Private G_picVerTasa As GRAPH_MOS

    Private G_picUHS As GRAPH_MOS
    Private G_picHorUHS As GRAPH_MOS
    Private G_picVerUHS As GRAPH_MOS

    Private F_X1() As Double
    Private F_Y1() As Double
    Private F_X2() As Double
    Private F_Y2() As Double
    Private F_n1 As Integer
    Private F_n2 As Integer
    ''' <summary>
    ''' Picks what the right-hand tooltip reads off the spectrum curve: intensity when set, return
    ''' period when not.
    ''' </summary>
    Private RetPer As Boolean


    Private Sub frmTasa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Overrides the designer's opacity of 0.7, so the loaded form shows almost fully opaque.
        Me.Opacity = 0.99
        Me.Text = "EXCCEDANCE RATES AND UHS - " + Declaraciones.NOMBRE_VER

    End Sub
    Private Sub picHorTasa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picHorTasa.Paint
        ' Nothing is drawn until the bitmap exists. Only the clipped area is copied, at the same
        ' pixel position.
        If G_picHorTasa.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picHorTasa.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub picHorUHS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picHorUHS.Paint
        If G_picHorUHS.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picHorUHS.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub picTasa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTasa.MouseMove
        Dim valid As Int16
        Dim X As Double
        Dim Y As Double

        ' The pointer position is read on a log axis, so it is raised back to a rate. A log value
        ' of -3 gives 0.001 per year.
        Y = 10 ^ G_picTasa.PixToLogY(e.Y)
        ' Interpolation needs at least two points; with fewer, the tooltip is left as it was.
        If F_n1 < 2 Then Exit Sub
        ' Reads the intensity for the pointed rate from the curve; a nonzero valid flag hides the
        ' tooltip.
        X = InterpolaSacaX(F_X1, F_Y1, F_n1, Y, True, True, valid)
        If valid = 0 Then
            ToolTip1.SetToolTip(Me.picTasa, "Intensity=" + Format(X, "0.#####") + ", Exceedance rate=" + Format(Y, "scientific"))
        Else
            ToolTip1.Hide(Me.picTasa)
        End If
    End Sub

    Private Sub picTasa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picTasa.Paint
        If G_picTasa.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picTasa.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub picUHS_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUHS.MouseMove
        Dim valid As Int16
        Dim X As Double
        Dim Y As Double

        X = G_picUHS.PixToLogX(e.X)
        If F_n2 < 2 Then Exit Sub

        If RetPer Then
            Y = InterpolaSacaY(F_X2, F_Y2, F_n2, X, False, False, valid)
            If valid = 0 Then
                ToolTip1.SetToolTip(Me.picUHS, "Period=" + Format(X, "0.###") + ", Intensity=" & Y)
            Else
                ToolTip1.Hide(Me.picUHS)
            End If
        Else
            Y = InterpolaSacaY(F_X2, F_Y2, F_n2, X, False, True, valid)
            If valid = 0 Then
                ToolTip1.SetToolTip(Me.picUHS, "Period=" + Format(X, "0.###") + ", Return period=" + Format(Y, "scientific"))
            Else
                ToolTip1.Hide(Me.picUHS)
            End If
        End If
    End Sub

    Private Sub picUHS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picUHS.Paint
        If G_picUHS.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picUHS.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub picVerTasa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picVerTasa.Paint
        If G_picVerTasa.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picVerTasa.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)

    End Sub

    Private Sub picVerUHS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picVerUHS.Paint
        If G_picVerUHS.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_picVerUHS.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    Private Sub cmdSaveLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveLeft.Click
        ' Launch the form to searh the file
        Dim res As Windows.Forms.DialogResult
        Dim i As Integer
        Dim FILEINT As Integer

        dlg1.CheckPathExists = True
        res = dlg1.ShowDialog()           ' Launch the DIALOG

        If res = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Open the file where the record will be saved
        FILEINT = FreeFile()
        ' Output mode replaces any existing file with this name.
        FileOpen(FILEINT, dlg1.FileName, OpenMode.Output)
        PrintLine(FILEINT, " " + lblSite.Text)
        PrintLine(FILEINT, lblIntensity.Text + "    " + lblGra1.Text)
        ' Points are stored from index 1; with no points only the two header lines are written.
        For i = 1 To F_n1
            PrintLine(FILEINT, Format(F_X1(i), "      0.0000E+00") + Format(F_Y1(i), "      0.0000E+00"))
        Next i
        FileClose(FILEINT)
    End Sub

    Private Sub cmdSaveRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveRight.Click
        ' Launch the form to searh the file
        Dim res As Windows.Forms.DialogResult
        Dim i As Integer
        Dim FILEINT As Integer

        dlg1.CheckPathExists = True
        res = dlg1.ShowDialog()           ' Launch the DIALOG

        If res = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Open the file where the record will be saved
        FILEINT = FreeFile()
        FileOpen(FILEINT, dlg1.FileName, OpenMode.Output)
        PrintLine(FILEINT, " " + lblSite.Text)
        PrintLine(FILEINT, lblXgra2.Text + "    " + lblGra2.Text)
        ' Same layout as the hazard curve file: site line, axis titles, then one formatted X and Y
        ' pair per line.
        For i = 1 To F_n2
            PrintLine(FILEINT, Format(F_X2(i), "      0.0000E+00") + Format(F_Y2(i), "      0.0000E+00"))
        Next i
        FileClose(FILEINT)
    End Sub


    Public Sub Inicializa(ByVal X As Double, ByVal Y As Double, ByVal EscogeTR As Boolean, ByVal a11() As Double, ByVal a12() As Double, ByVal Num1 As Integer, ByVal a21() As Double, ByVal a22() As Double, ByVal Num2 As Integer, ByVal Tdeseado As Integer, ByVal Valor As Double)
        Throw New NotImplementedException()
    End Sub

End Class

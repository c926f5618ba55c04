' Shows one site's two result curves and lets the user save either one as text. Inicializa keeps
' the caller's arrays and builds six GRAPH_MOS objects: one for each curve area and for its left
' and bottom label strips. It then draws both curves through DibujaCurva, which uses Rango for the
' axis ticks and Etiqueta for their text. The Paint handlers copy each object's bitmap to its
' control. The MouseMove handlers interpolate along the kept arrays to show tooltips, and the two
' save buttons write those same arrays to a file.
Imports Crisis.Graph.Graficas
Imports Crisis.GeneralFunctions.Interpolation
Public Class frmTasa
    'General variables for the form
    Private G_picTasa As GRAPH_MOS
    Private G_picHorTasa As GRAPH_MOS
    Private G_picVerTasa As GRAPH_MOS

    Private G_picUHS As GRAPH_MOS
    Private G_picHorUHS As GRAPH_MOS
    Private G_picVerUHS As GRAPH_MOS

    ''' <summary>
    ''' Curve points are stored from index 1 to F_n1 or F_n2, with index 0 not used. Set 1 is the
    ''' left hazard curve and set 2 is the right spectrum.
    ''' </summary>
    Private F_X1() As Double
    Private F_Y1() As Double
    Private F_X2() As Double
    Private F_Y2() As Double
    Private F_n1 As Integer
    Private F_n2 As Integer
    ''' <summary>
    ''' Keeps EscogeTR from Inicializa. True means F_Y2 holds intensities on a linear axis; False
    ''' means it holds return periods on a log10 axis.
    ''' </summary>
    Private RetPer As Boolean


    Private Sub frmTasa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Opacity = 0.99
        Me.Text = "EXCCEDANCE RATES AND UHS - " + Declaraciones.NOMBRE_VER

    End Sub
    ''' <summary>
    ''' Each Paint handler copies only the invalidated rectangle from the prepared bitmap. Until the
    ''' graph has a bitmap, it draws nothing.
    ''' </summary>
    Private Sub picHorTasa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picHorTasa.Paint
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

        ' The left curve's logical Y is log10 of the rate, so raising 10 to it gives the rate
        ' itself. For example, a logical -3 gives 0.001 per year.
        Y = 10 ^ G_picTasa.PixToLogY(e.Y)
        ' Interpolation needs at least two points, so with fewer no tooltip changes.
        If F_n1 < 2 Then Exit Sub
        X = InterpolaSacaX(F_X1, F_Y1, F_n1, Y, True, True, valid)
        ' A valid code of zero shows the tooltip. Any other code hides it.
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

        ' The period axis is linear (logX False in Inicializa), so the logical X is already the
        ' period and needs no power of ten.
        X = G_picUHS.PixToLogX(e.X)
        If F_n2 < 2 Then Exit Sub

        ' The last flag passed to InterpolaSacaY matches the log setting of the Y axis the curve
        ' was drawn with.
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
        ' OpenMode.Output replaces any existing file. The output is one site line, one header
        ' line, then one row per point.
        FileOpen(FILEINT, dlg1.FileName, OpenMode.Output)
        PrintLine(FILEINT, " " + lblSite.Text)
        PrintLine(FILEINT, lblIntensity.Text + "    " + lblGra1.Text)
        ' Points are read from index 1, matching how the arrays are stored.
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
        For i = 1 To F_n2
            PrintLine(FILEINT, Format(F_X2(i), "      0.0000E+00") + Format(F_Y2(i), "      0.0000E+00"))
        Next i
        FileClose(FILEINT)
    End Sub


    ''' <summary>
    ''' Takes one site's curves (points 1..Num1 and 1..Num2) and draws them. Left: the hazard curve
    ''' of ordinate Tdeseado, intensity a11 against exceedance rate a12, both on log10 axes. Right:
    ''' the spectrum against the period a21 (linear axis); a22 holds intensities for the return
    ''' period Valor when EscogeTR (linear axis), else return periods for the intensity Valor (log10
    ''' axis).
    ''' </summary>
    Public Sub Inicializa(ByVal X As Double, ByVal Y As Double, ByVal EscogeTR As Boolean, ByVal a11() As Double, ByVal a12() As Double, ByVal Num1 As Integer, ByVal a21() As Double, ByVal a22() As Double, ByVal Num2 As Integer, ByVal Tdeseado As Integer, ByVal Valor As Double)
        ' Arrays are reference types, so these fields share the caller's arrays. Later changes by
        ' the caller show up in tooltips and saved files.
        F_X1 = a11 : F_Y1 = a12 : F_n1 = Num1
        F_X2 = a21 : F_Y2 = a22 : F_n2 = Num2
        RetPer = EscogeTR

        lblSite.Text = "Site: Longitude=" + Format(X, "0.0000") + ", Latitude=" + Format(Y, "0.0000")
        lblGra1.Text = "Exceedance rate (1/year) for intensity at T=" & HM.Ospec(Tdeseado).T & " sec"
        lblIntensity.Text = "Intensity (" + HM.Ospec(Tdeseado).Unidades + ")"
        lblXgra2.Text = "Period (sec)"
        If EscogeTR Then
            lblGra2.Text = "UHS for Tr=" & Valor & " years"
        Else
            lblGra2.Text = "Return period (years) for intensity=" & Valor
        End If

        ' The graph objects are created fresh on each call, so calling again replaces both
        ' drawings.
        G_picTasa = New GRAPH_MOS(picTasa)
        G_picVerTasa = New GRAPH_MOS(picVerTasa)
        G_picHorTasa = New GRAPH_MOS(picHorTasa)
        G_picUHS = New GRAPH_MOS(picUHS)
        G_picVerUHS = New GRAPH_MOS(picVerUHS)
        G_picHorUHS = New GRAPH_MOS(picHorUHS)
        DibujaCurva(picTasa, G_picTasa, picVerTasa, G_picVerTasa, picHorTasa, G_picHorTasa, a11, a12, Num1, True, True)
        ' The right curve uses log10 on Y only when it holds return periods, that is, when
        ' EscogeTR is False.
        DibujaCurva(picUHS, G_picUHS, picVerUHS, G_picVerUHS, picHorUHS, G_picHorUHS, a21, a22, Num2, False, Not EscogeTR)
    End Sub

    ''' <summary>
    ''' Draws the curve x(1..n), y(1..n) in pic (its logical x and y are log10 of the values where
    ''' logX / logY), with grid lines, and the tick labels in the strips picVer (left) and picHor
    ''' (below), whose pixel areas are aligned with the client area of pic.
    ''' </summary>
    Private Sub DibujaCurva(ByVal pic As PictureBox, ByVal G As GRAPH_MOS, ByVal picVer As PictureBox, ByVal GV As GRAPH_MOS, ByVal picHor As PictureBox, ByVal GH As GRAPH_MOS, ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal logX As Boolean, ByVal logY As Boolean)
        Dim i As Integer
        ' Both arrays are declared with upper bound n, so indices 1..n fit and index 0 goes
        ' unused.
        Dim lx(n), ly(n) As Double
        Dim xmin, xmax, ymin, ymax, v, dx, dy As Double
        Dim S As String
        ' This is the border thickness on one side of pic. The label strips are offset by it so
        ' their pixels line up with pic's client area.
        Dim borde As Integer = (pic.Width - pic.ClientSize.Width) \ 2

        For i = 1 To n
            ' IIf evaluates both branches, so Log10 is computed even for linear axes. The result
            ' is then discarded.
            lx(i) = IIf(logX, Math.Log10(x(i)), x(i))
            ly(i) = IIf(logY, Math.Log10(y(i)), y(i))
        Next i
        Rango(lx, n, logX, xmin, xmax, dx)
        Rango(ly, n, logY, ymin, ymax, dy)

        G.Fondo = pic.BackColor
        ' Pads the window by 3% on each side so the end points are not drawn on the frame. For
        ' example, x from -3 to 0 gives a window of -3.09 to 0.09.
        G.Ventana(xmin - 0.03 * (xmax - xmin), xmax + 0.03 * (xmax - xmin), ymin - 0.03 * (ymax - ymin), ymax + 0.03 * (ymax - ymin))
        G.Limpia()
        GV.Fondo = picVer.BackColor
        ' The vertical strip reuses the curve's logical Y range over the same pixel height, so its
        ' labels sit level with the grid lines.
        GV.EscPixels = New Rectangle(0, borde, picVer.ClientSize.Width, pic.ClientSize.Height)
        GV.Ventana(0.0, 1.0, G.EscLogica.Bottom, G.EscLogica.Top)
        GV.Limpia()
        GH.Fondo = picHor.BackColor
        GH.EscPixels = New Rectangle(borde, 0, pic.ClientSize.Width, picHor.ClientSize.Height)
        GH.Ventana(G.EscLogica.Left, G.EscLogica.Right, 0.0, 1.0)
        GH.Limpia()

        ' Grid lines and labels at every tick
        v = xmin
        ' The dx/1000 tolerance keeps the last tick even when repeated addition leaves v slightly
        ' above xmax.
        Do While v <= xmax + dx / 1000.0
            G.Linea(v, G.EscLogica.Bottom, v, G.EscLogica.Top, Color.LightGray)
            S = Etiqueta(v, logX)
            ' Edge labels are moved inside the strip rather than cut
            GH.Print(S, Math.Max(0.0, Math.Min(picHor.ClientSize.Width - GH.TextWidth(S), GH.LogToPixX(v) - GH.TextWidth(S) / 2.0)), 2.0)
            v += dx
        Loop
        v = ymin
        Do While v <= ymax + dy / 1000.0
            G.Linea(G.EscLogica.Left, v, G.EscLogica.Right, v, Color.LightGray)
            S = Etiqueta(v, logY)
            ' Y labels are right-aligned 2 pixels from the strip edge and centred vertically on
            ' their grid line.
            GV.Print(S, GV.EscPixels.Width - GV.TextWidth(S) - 2.0, GV.LogToPixY(v) - GV.TextHeight(S) / 2.0)
            v += dy
        Loop

        ' The curve and its point markers are drawn after the grid so they stay on top. The frame
        ' is drawn last.
        G.Polilinea(lx, ly, n, Color.Blue, 2)
        For i = 1 To n
            G.Circulo(lx(i), ly(i), 2.5F, Color.DarkBlue, True)
        Next i
        G.Marco(Color.Black)
        G.Muestra(pic)
        GV.Muestra(picVer)
        GH.Muestra(picHor)
    End Sub

    ''' <summary>
    ''' Axis range of v(1..n) from tick to tick, and the tick step d: whole decades on a log10
    ''' axis, otherwise 1, 2 or 5 times a power of ten giving about 5 steps, with 0 included.
    ''' </summary>
    Private Sub Rango(ByVal v() As Double, ByVal n As Integer, ByVal esLog As Boolean, ByRef vmin As Double, ByRef vmax As Double, ByRef d As Double)
        Dim i As Integer
        Dim p As Double
        ' Starting values of ±1e20 are replaced by the first point.
        vmin = 10 ^ 20 : vmax = -(10 ^ 20)
        For i = 1 To n
            vmin = Math.Min(vmin, v(i)) : vmax = Math.Max(vmax, v(i))
        Next i
        ' With no points, the range falls back to 0..1.
        If n < 1 Then vmin = 0.0 : vmax = 1.0
        If Not esLog Then
            ' Linear axes always include zero.
            vmin = Math.Min(vmin, 0.0) : vmax = Math.Max(vmax, 0.0)
        End If
        ' A single value or a flat curve gets a width of 1, which keeps the step and the Log10
        ' below finite.
        If vmax <= vmin Then vmax = vmin + 1.0
        If esLog Then
            ' Takes whole decades, widened so there are at most about 8 steps. For example,
            ' -6.3..-1.2 spans -7..-1, giving 6/8 and a step of 1. A span of 20 decades gives a
            ' step of 3.
            d = Math.Max(1.0, Math.Ceiling((Math.Ceiling(vmax) - Math.Floor(vmin)) / 8.0))
        Else
            ' For example, with a range of 0..0.87, 0.174 gives p=0.1. Since 8.7 steps exceeds 7,
            ' d becomes 0.2, giving 4.35 steps.
            p = 10 ^ Math.Floor(Math.Log10((vmax - vmin) / 5.0))
            d = p
            If (vmax - vmin) / d > 7 Then d = 2 * p
            If (vmax - vmin) / d > 7 Then d = 5 * p
            If (vmax - vmin) / d > 7 Then d = 10 * p
        End If
        ' Snaps both ends outward to multiples of d. Continuing the example, 0..0.87 becomes
        ' 0..1.0.
        vmin = d * Math.Floor(vmin / d)
        vmax = d * Math.Ceiling(vmax / d)
    End Sub

    ''' <summary>Tick label: 10^v on a log10 axis, v itself otherwise.</summary>
    Private Function Etiqueta(ByVal v As Double, ByVal esLog As Boolean) As String
        ' On a log axis, v is rounded to a whole decade, so a v of -3 is labelled 1E-03.
        If esLog Then Return Format(10 ^ Math.Round(v), "0E+00")
        ' Rounding to 10 places removes drift from repeated addition, so 0.30000000000000004
        ' prints as 0.3.
        Return Format(Math.Round(v, 10), "0.####")
    End Function

End Class

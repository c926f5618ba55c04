Namespace WELTEZO.MiniGraph
    ''' <summary>
    ''' Small x-y chart drawn into a PictureBox: a frame, grid lines with tick labels (linear or
    ''' logarithmic axes), the axis titles, a remark above the plot and every curve.
    ''' </summary>
    Public Class MiniGRAPH
        Public NumCurvas As Integer
        Private Curvas As New List(Of Curva)
        Private ColorEjes As Color
        Private ColorFondo As Color
        Private FormatoX As String
        Private FormatoY As String
        Private TituloX As String
        Private TituloY As String
        Private Nota As String = ""

        ''' <summary>
        ''' tipo: kind of chart (1 = x-y curves, the only kind); c1: colour of the grid lines;
        ''' c2: background of the plot; fmtX, fmtY: formats of the tick labels; titles of the axes.
        ''' </summary>
        Public Sub New(ByVal tipo As Integer, ByVal c1 As Color, ByVal c2 As Color, ByVal fmtX As String, ByVal fmtY As String, ByVal tituloX As String, ByVal tituloY As String)
            ColorEjes = c1
            ColorFondo = c2
            FormatoX = fmtX
            FormatoY = fmtY
            Me.TituloX = tituloX
            Me.TituloY = tituloY
        End Sub

        Public Function Curve(ByVal i As Integer) As Curva
            Return Curvas(i - 1)
        End Function

        Public Sub AddCurva(ByVal c As Curva)
            Curvas.Add(c)
            NumCurvas = Curvas.Count
        End Sub

        Public Sub SetRemark(ByVal s As String)
            Nota = s
        End Sub

        Public Sub setTitutloX(ByVal s As String)
            TituloX = s
        End Sub

        ''' <summary>
        ''' Draws the chart as the picture box's image. grid: draw grid lines; remark: write the
        ''' remark; logX, logY: logarithmic axes (points with a value &lt;= 0 on a log axis are left
        ''' out).
        ''' </summary>
        Public Sub DibujaENPictureBox(ByVal p As PictureBox, ByVal grid As Boolean, ByVal remark As Boolean, ByVal logX As Boolean, ByVal logY As Boolean)
            Dim ancho As Integer = System.Math.Max(p.ClientSize.Width, 100)
            Dim alto As Integer = System.Math.Max(p.ClientSize.Height, 80)
            Dim bmp As New Bitmap(ancho, alto)
            Using g As Graphics = Graphics.FromImage(bmp), letra As New Font(FontFamily.GenericSansSerif, 8)
                g.Clear(Color.White)
                Dim area As New Rectangle(60, 24, ancho - 85, alto - 64)
                Using fondo As New SolidBrush(ColorFondo)
                    g.FillRectangle(fondo, area)
                End Using
                ' Ranges of the data on each axis (in log10 on a log axis), widened to whole ticks.
                Dim x0, x1, y0, y1 As Double
                If Not Rango(True, logX, x0, x1) OrElse Not Rango(False, logY, y0, y1) Then
                    x0 = 0 : x1 = 1 : y0 = 0 : y1 = 1
                End If
                Dim tx() As Double = Marcas(x0, x1, logX)
                Dim ty() As Double = Marcas(y0, y1, logY)
                x0 = System.Math.Min(x0, tx(0)) : x1 = System.Math.Max(x1, tx(tx.Length - 1))
                y0 = System.Math.Min(y0, ty(0)) : y1 = System.Math.Max(y1, ty(ty.Length - 1))
                Dim PX = Function(v As Double) CSng(area.Left + (v - x0) / (x1 - x0) * area.Width)
                Dim PY = Function(v As Double) CSng(area.Bottom - (v - y0) / (y1 - y0) * area.Height)
                Using lapiz As New Pen(ColorEjes, 1)
                    For Each v As Double In tx
                        If grid Then g.DrawLine(lapiz, PX(v), area.Top, PX(v), area.Bottom)
                        Dim s As String = Etiqueta(v, logX, FormatoX)
                        Dim sz As SizeF = g.MeasureString(s, letra)
                        g.DrawString(s, letra, Brushes.Black, PX(v) - sz.Width / 2, area.Bottom + 2)
                    Next
                    For Each v As Double In ty
                        If grid Then g.DrawLine(lapiz, area.Left, PY(v), area.Right, PY(v))
                        Dim s As String = Etiqueta(v, logY, FormatoY)
                        Dim sz As SizeF = g.MeasureString(s, letra)
                        g.DrawString(s, letra, Brushes.Black, area.Left - sz.Width - 2, PY(v) - sz.Height / 2)
                    Next
                End Using
                g.DrawRectangle(Pens.Black, area)
                Dim szx As SizeF = g.MeasureString(TituloX, letra)
                g.DrawString(TituloX, letra, Brushes.Black, area.Left + (area.Width - szx.Width) / 2, alto - szx.Height - 4)
                g.DrawString(TituloY, letra, Brushes.Black, 2, 4)
                If remark AndAlso Nota <> "" Then
                    Dim szr As SizeF = g.MeasureString(Nota, letra)
                    g.DrawString(Nota, letra, Brushes.Black, System.Math.Max(area.Right - szr.Width, 60), 4)
                End If
                g.SetClip(area)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                For Each c As Curva In Curvas
                    Dim pts As New List(Of PointF)
                    For j As Integer = 1 To c.NumPuntos
                        If Not Dibujable(c.X(j), logX) Or Not Dibujable(c.Y(j), logY) Then Continue For
                        pts.Add(New PointF(PX(Eje(c.X(j), logX)), PY(Eje(c.Y(j), logY))))
                    Next
                    If pts.Count >= 2 Then
                        Using lapiz As New Pen(c.Color, c.Grosor)
                            g.DrawLines(lapiz, pts.ToArray)
                        End Using
                    End If
                Next
            End Using
            Dim anterior As Image = p.Image
            p.Image = bmp
            If anterior IsNot Nothing Then anterior.Dispose()
        End Sub

        Private Shared Function Dibujable(ByVal v As Double, ByVal logaritmico As Boolean) As Boolean
            If Double.IsNaN(v) Or Double.IsInfinity(v) Then Return False
            Return Not (logaritmico And v <= 0)
        End Function

        Private Shared Function Eje(ByVal v As Double, ByVal logaritmico As Boolean) As Double
            If logaritmico Then Return System.Math.Log10(v)
            Return v
        End Function

        ''' <summary>
        ''' Smallest and largest value of x (or y) over all curves, on the axis scale. False when
        ''' there is nothing to draw.
        ''' </summary>
        Private Function Rango(ByVal enX As Boolean, ByVal logaritmico As Boolean, ByRef vmin As Double, ByRef vmax As Double) As Boolean
            vmin = Double.MaxValue : vmax = Double.MinValue
            For Each c As Curva In Curvas
                For j As Integer = 1 To c.NumPuntos
                    Dim v As Double = If(enX, c.X(j), c.Y(j))
                    If Not Dibujable(v, logaritmico) Then Continue For
                    v = Eje(v, logaritmico)
                    vmin = System.Math.Min(vmin, v) : vmax = System.Math.Max(vmax, v)
                Next
            Next
            If vmin > vmax Then Return False
            If vmax - vmin < 0.000000001 Then
                Dim d As Double = If(logaritmico, 0.5, System.Math.Max(System.Math.Abs(vmin) * 0.1, 1))
                vmin -= d : vmax += d
            End If
            Return True
        End Function

        ''' <summary>
        ''' Tick positions covering [v0, v1]: whole decades on a log axis, round steps (1, 2 or 5
        ''' times a power of ten) on a linear one.
        ''' </summary>
        Private Shared Function Marcas(ByVal v0 As Double, ByVal v1 As Double, ByVal logaritmico As Boolean) As Double()
            Dim paso As Double
            If logaritmico Then
                paso = System.Math.Max(1, System.Math.Ceiling((v1 - v0) / 8))
            Else
                Dim bruto As Double = (v1 - v0) / 6
                Dim pot As Double = 10 ^ System.Math.Floor(System.Math.Log10(bruto))
                paso = pot
                For Each f As Double In New Double() {1, 2, 5, 10}
                    paso = f * pot
                    If paso >= bruto Then Exit For
                Next
            End If
            Dim lista As New List(Of Double)
            Dim v As Double = System.Math.Floor(v0 / paso + 0.000000001) * paso
            Do
                lista.Add(v)
                If v >= v1 - paso * 0.000000001 Then Exit Do
                v += paso
            Loop
            Return lista.ToArray
        End Function

        Private Shared Function Etiqueta(ByVal v As Double, ByVal logaritmico As Boolean, ByVal formato As String) As String
            If logaritmico Then Return (10 ^ v).ToString("G3")
            If System.Math.Abs(v) < 0.000000001 Then v = 0
            Return v.ToString(formato)
        End Function
    End Class

    ''' <summary>
    ''' One curve of MiniGRAPH: points X(1..NumPuntos), Y(1..NumPuntos), pen width and colour.
    ''' </summary>
    Public Class Curva
        Public NumPuntos As Integer
        Public X() As Double
        Public Y() As Double
        Public Grosor As Integer
        Public Color As Color

        Public Sub New(ByVal grosor As Integer, ByVal c As Color)
            Me.Grosor = grosor
            Me.Color = c
            NumPuntos = 0
            ReDim X(0), Y(0)
        End Sub

        ''' <summary>
        ''' Takes the points of the 1-based arrays x and y (element 0 is ignored): the first k
        ''' points, or all of them when k is 0.
        ''' </summary>
        Public Sub SetValues(ByVal x() As Double, ByVal y() As Double, ByVal k As Integer)
            Dim n As Integer = System.Math.Min(UBound(x), UBound(y))
            If k > 0 Then n = System.Math.Min(n, k)
            NumPuntos = n
            ReDim Me.X(n), Me.Y(n)
            Array.Copy(x, Me.X, n + 1)
            Array.Copy(y, Me.Y, n + 1)
        End Sub
    End Class
End Namespace

Namespace Crisis.Graph.Graficas
    ''' <summary>
    ''' A drawing bound to one PictureBox: an off-screen bitmap BM the size of the box's client
    ''' area, a logical window EscLogica (y up) and the pixel area EscPixels it is mapped onto.
    ''' Drawing calls take logical coordinates, except Print, which takes pixels. The form's Paint
    ''' handler copies BM to the box; Muestra asks the box to repaint.
    ''' </summary>
    Public Class GRAPH_MOS
        ''' <summary>Nothing until the first drawing call (Limpia or any other).</summary>
        Public BM As Bitmap
        ''' <summary>
        ''' Left = xmin, Top = ymax, Width = xmax - xmin, Height = ymin - ymax (negative, y up), so
        ''' Right = xmax and Bottom = ymin.
        ''' </summary>
        Public EscLogica As RectangleF
        ''' <summary>Pixel rectangle the window is mapped onto; the whole client area by default.</summary>
        Public EscPixels As Rectangle
        Public Fondo As Color = Color.White
        Public ColorTexto As Color = Color.Black
        Public Fuente As Font = New Font(FontFamily.GenericSansSerif, 8.0F)

        Private Ancho As Integer
        Private Alto As Integer
        Private G As Graphics

        ''' <summary>Pixel coordinates beyond this are cut before drawing, which GDI+ needs.</summary>
        Private Const PIXMAX As Single = 100000.0F

        Public Sub New(ByVal p As PictureBox)
            Me.New(p.ClientSize.Width, p.ClientSize.Height)
        End Sub

        Public Sub New(ByVal anchoPix As Integer, ByVal altoPix As Integer)
            Ancho = System.Math.Max(anchoPix, 1)
            Alto = System.Math.Max(altoPix, 1)
            EscPixels = New Rectangle(0, 0, Ancho, Alto)
            Ventana(0, 1, 0, 1)
        End Sub

        ''' <summary>Sets the logical window. Each pair may come in either order.</summary>
        Public Sub Ventana(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double)
            Dim xmin As Double = System.Math.Min(x1, x2), xmax As Double = System.Math.Max(x1, x2)
            Dim ymin As Double = System.Math.Min(y1, y2), ymax As Double = System.Math.Max(y1, y2)
            If xmax = xmin Then xmax = xmin + 1
            If ymax = ymin Then ymax = ymin + 1
            EscLogica = New RectangleF(CSng(xmin), CSng(ymax), CSng(xmax - xmin), CSng(ymin - ymax))
        End Sub

        Public Function PixToLogX(ByVal x As Double) As Double
            Return EscLogica.Left + (x - EscPixels.Left) * EscLogica.Width / EscPixels.Width
        End Function
        Public Function PixToLogY(ByVal y As Double) As Double
            Return EscLogica.Top + (y - EscPixels.Top) * EscLogica.Height / EscPixels.Height
        End Function
        Public Function LogToPixX(ByVal x As Double) As Double
            Return EscPixels.Left + (x - EscLogica.Left) * EscPixels.Width / EscLogica.Width
        End Function
        Public Function LogToPixY(ByVal y As Double) As Double
            Return EscPixels.Top + (y - EscLogica.Top) * EscPixels.Height / EscLogica.Height
        End Function
        Public Function LogToPix(ByVal x As Double, ByVal y As Double) As Point
            Return New Point(CInt(System.Math.Round(LogToPixX(x))), CInt(System.Math.Round(LogToPixY(y))))
        End Function

        Public Function TextHeight(ByVal s As String) As Double
            Prepara()
            Return G.MeasureString(s, Fuente).Height
        End Function
        Public Function TextWidth(ByVal s As String) As Double
            Prepara()
            Return G.MeasureString(s, Fuente).Width
        End Function

        ''' <summary>Writes s with its top-left corner at pixel (x, y).</summary>
        Public Sub Print(ByVal s As String, ByVal x As Double, ByVal y As Double)
            Prepara()
            Using b As New SolidBrush(ColorTexto)
                G.DrawString(s, Fuente, b, CSng(x), CSng(y))
            End Using
        End Sub

        ''' <summary>Makes the box show BM (its Paint handler copies the bitmap).</summary>
        Public Sub Muestra(ByVal p As PictureBox)
            p.Invalidate()
        End Sub

        ''' <summary>Starts a new drawing: creates BM if needed and fills it with Fondo.</summary>
        Public Sub Limpia()
            Prepara()
            G.Clear(Fondo)
        End Sub

        Public Sub Linea(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As Color, Optional ByVal grosor As Single = 1)
            Prepara()
            Using p As New Pen(c, grosor)
                G.DrawLine(p, Pix(x1, y1), Pix(x2, y2))
            End Using
        End Sub

        ''' <summary>Open line through points 1..n of x() and y() (slot 0 unused).</summary>
        Public Sub Polilinea(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal c As Color, Optional ByVal grosor As Single = 1)
            If n < 2 Then Exit Sub
            Prepara()
            Using p As New Pen(c, grosor)
                G.DrawLines(p, Puntos(x, y, n))
            End Using
        End Sub

        ''' <summary>Closed outline through points 1..n of x() and y() (slot 0 unused).</summary>
        Public Sub Contorno(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal c As Color, Optional ByVal grosor As Single = 1)
            If n < 2 Then Exit Sub
            Prepara()
            Using p As New Pen(c, grosor)
                G.DrawPolygon(p, Puntos(x, y, n))
            End Using
        End Sub

        ''' <summary>Filled polygon through points 1..n of x() and y() (slot 0 unused).</summary>
        Public Sub RellenaPoligono(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal c As Color)
            If n < 3 Then Exit Sub
            Prepara()
            Using b As New SolidBrush(c)
                G.FillPolygon(b, Puntos(x, y, n))
            End Using
        End Sub

        ''' <summary>Outline of the rectangle with logical corners (x1, y1) and (x2, y2).</summary>
        Public Sub Rectangulo(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As Color, Optional ByVal grosor As Single = 1)
            Prepara()
            Using p As New Pen(c, grosor)
                Dim r As RectangleF = Caja(x1, y1, x2, y2)
                G.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
        End Sub

        ''' <summary>Filled cell with logical corners (x1, y1) and (x2, y2), for maps and bars.</summary>
        Public Sub Celda(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal c As Color)
            Prepara()
            Using b As New SolidBrush(c)
                G.FillRectangle(b, Caja(x1, y1, x2, y2))
            End Using
        End Sub

        ''' <summary>Circle of radio pixels centred on logical (x, y), filled when relleno.</summary>
        Public Sub Circulo(ByVal x As Double, ByVal y As Double, ByVal radio As Single, ByVal c As Color, Optional ByVal relleno As Boolean = False)
            Prepara()
            Dim q As PointF = Pix(x, y)
            If relleno Then
                Using b As New SolidBrush(c)
                    G.FillEllipse(b, q.X - radio, q.Y - radio, 2 * radio, 2 * radio)
                End Using
            Else
                Using p As New Pen(c)
                    G.DrawEllipse(p, q.X - radio, q.Y - radio, 2 * radio, 2 * radio)
                End Using
            End If
        End Sub

        ''' <summary>Cross of half-size medio pixels centred on logical (x, y).</summary>
        Public Sub Cruz(ByVal x As Double, ByVal y As Double, ByVal medio As Single, ByVal c As Color)
            Prepara()
            Dim q As PointF = Pix(x, y)
            Using p As New Pen(c)
                G.DrawLine(p, q.X - medio, q.Y, q.X + medio, q.Y)
                G.DrawLine(p, q.X, q.Y - medio, q.X, q.Y + medio)
            End Using
        End Sub

        ''' <summary>Writes s with its top-left corner at logical (x, y), shifted by dx, dy pixels.</summary>
        Public Sub Texto(ByVal s As String, ByVal x As Double, ByVal y As Double, ByVal c As Color, Optional ByVal dx As Single = 0, Optional ByVal dy As Single = 0)
            Prepara()
            Dim q As PointF = Pix(x, y)
            Using b As New SolidBrush(c)
                G.DrawString(s, Fuente, b, q.X + dx, q.Y + dy)
            End Using
        End Sub

        ''' <summary>Frame around EscPixels, with ticks every dx and dy logical units when they are above 0.</summary>
        Public Sub Marco(ByVal c As Color, Optional ByVal dx As Double = 0, Optional ByVal dy As Double = 0)
            Prepara()
            Using p As New Pen(c)
                G.DrawRectangle(p, EscPixels.Left, EscPixels.Top, EscPixels.Width - 1, EscPixels.Height - 1)
                Dim v As Double, q As Single
                If dx > 0 Then
                    v = dx * System.Math.Ceiling(EscLogica.Left / dx)
                    Do While v <= EscLogica.Right
                        q = CSng(LogToPixX(v))
                        G.DrawLine(p, q, EscPixels.Bottom - 1, q, EscPixels.Bottom - 5)
                        G.DrawLine(p, q, EscPixels.Top, q, EscPixels.Top + 4)
                        v += dx
                    Loop
                End If
                If dy > 0 Then
                    v = dy * System.Math.Ceiling(EscLogica.Bottom / dy)
                    Do While v <= EscLogica.Top
                        q = CSng(LogToPixY(v))
                        G.DrawLine(p, EscPixels.Left, q, EscPixels.Left + 4, q)
                        G.DrawLine(p, EscPixels.Right - 1, q, EscPixels.Right - 5, q)
                        v += dy
                    Loop
                End If
            End Using
        End Sub

        ''' <summary>Outline of a polygon's vertices 1..Nver in plan (x, y); closed when cerrado.</summary>
        Public Sub DibujaPoligono(ByVal pol As Poligono, ByVal c As Color, ByVal grosor As Single, ByVal cerrado As Boolean)
            If pol Is Nothing Then Exit Sub
            Dim x(pol.Nver) As Double, y(pol.Nver) As Double
            For i As Integer = 1 To pol.Nver
                x(i) = pol.Vertice(i).x
                y(i) = pol.Vertice(i).y
            Next
            If cerrado Then
                Contorno(x, y, pol.Nver, c, grosor)
            Else
                Polilinea(x, y, pol.Nver, c, grosor)
            End If
        End Sub

        ''' <summary>
        ''' A source in plan: area sources as closed outlines, faults as open lines, point sources as
        ''' filled dots. In the depth planes (plano 2 = longitude-depth, 3 = latitude-depth) the
        ''' logical y is minus the depth.
        ''' </summary>
        Public Sub DibujaFuente(ByVal reg As RegionSismo, ByVal c As Color, ByVal grosor As Single, Optional ByVal plano As Integer = 1)
            Dim n As Integer = reg.Vertices.Nver
            If n < 1 Then Exit Sub
            Dim x(n) As Double, y(n) As Double
            For i As Integer = 1 To n
                Dim v As PointType = reg.Vertices.Vertice(i)
                Select Case plano
                    Case 2 : x(i) = v.x : y(i) = -v.z
                    Case 3 : x(i) = v.y : y(i) = -v.z
                    Case Else : x(i) = v.x : y(i) = v.y
                End Select
            Next
            If reg.TipoFuente = TipoSource.Point Or n = 1 Then
                For i As Integer = 1 To n
                    Circulo(x(i), y(i), grosor + 1.5F, c, True)
                Next
            ElseIf reg.TipoFuente = TipoSource.Line Then
                Polilinea(x, y, n, c, grosor)
            Else
                Contorno(x, y, n, c, grosor)
            End If
        End Sub

        ''' <summary>The map's polylines, Linea(1..NumLineas), each of longitude/latitude points.</summary>
        Public Sub DibujaMapa(ByVal mapa As Mapita, ByVal c As Color)
            If mapa Is Nothing OrElse mapa.IsEmpty Then Exit Sub
            For k As Integer = 1 To mapa.NumLineas
                Dim n As Integer = mapa.Linea(k).Length
                Dim x(n) As Double, y(n) As Double
                For i As Integer = 1 To n
                    x(i) = mapa.Linea(k)(i - 1).X
                    y(i) = mapa.Linea(k)(i - 1).Y
                Next
                Polilinea(x, y, n, c, 1)
            Next
        End Sub

        ''' <summary>Each site of the list as a small square, with its name when conNombre.</summary>
        Public Sub DibujaCiudades(ByVal lis As Lista, ByVal c As Color, ByVal conNombre As Boolean)
            If lis Is Nothing OrElse lis.IsEmpty Then Exit Sub
            Prepara()
            For i As Integer = 1 To lis.NumerodeSitios
                Dim q As PointF = Pix(lis.Sitio(i).Posicion.x, lis.Sitio(i).Posicion.y)
                Using b As New SolidBrush(c)
                    G.FillRectangle(b, q.X - 2, q.Y - 2, 4, 4)
                End Using
                If conNombre Then Texto(lis.Sitio(i).Ciudad, lis.Sitio(i).Posicion.x, lis.Sitio(i).Posicion.y, c, 3, 1)
            Next
        End Sub

        ''' <summary>"City, State" of the first site of the list drawn within 5 pixels of (px, py), or "".</summary>
        Public Function CiudadEnPixel(ByVal lis As Lista, ByVal px As Integer, ByVal py As Integer) As String
            For i As Integer = 1 To lis.NumerodeSitios
                Dim p As Point = LogToPix(lis.Sitio(i).Posicion.x, lis.Sitio(i).Posicion.y)
                If System.Math.Abs(p.X - px) <= 5 And System.Math.Abs(p.Y - py) <= 5 Then Return lis.Sitio(i).Ciudad & ", " & lis.Sitio(i).Estado
            Next
            Return ""
        End Function

        ''' <summary>
        ''' The computation sites: grid nodes as small crosses and the grid-limiting polygons, or
        ''' the sites of the list.
        ''' </summary>
        Public Sub DibujaMalla(ByVal m As MallaCalculo, ByVal c As Color)
            If m.TipoSites = TipoSitios.Malla Then
                For i As Integer = 1 To m.Nlo
                    For j As Integer = 1 To m.Nla
                        Cruz(m.Loi + (i - 1) * m.Dlo, m.Lai + (j - 1) * m.Dla, 2, c)
                    Next
                Next
                For k As Integer = 1 To m.NPolGrid
                    DibujaPoligono(m.PolGrid(k), c, 1, True)
                Next
            Else
                For i As Integer = 1 To m.Site_List.NumerodeSitios
                    Cruz(m.Site_List.Sitio(i).Posicion.x, m.Site_List.Sitio(i).Posicion.y, 2, c)
                Next
            End If
        End Sub

        ''' <summary>Creates BM (filled with Fondo) and its Graphics on first use.</summary>
        Private Sub Prepara()
            If BM IsNot Nothing Then Exit Sub
            BM = New Bitmap(Ancho, Alto)
            G = Graphics.FromImage(BM)
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            G.Clear(Fondo)
        End Sub

        Private Function Pix(ByVal x As Double, ByVal y As Double) As PointF
            Return New PointF(Corta(LogToPixX(x)), Corta(LogToPixY(y)))
        End Function

        Private Function Corta(ByVal v As Double) As Single
            If Double.IsNaN(v) Then Return 0
            Return CSng(System.Math.Max(-PIXMAX, System.Math.Min(PIXMAX, v)))
        End Function

        Private Function Puntos(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer) As PointF()
            Dim p(n - 1) As PointF
            For i As Integer = 1 To n
                p(i - 1) = Pix(x(i), y(i))
            Next
            Return p
        End Function

        Private Function Caja(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As RectangleF
            Dim a As PointF = Pix(x1, y1), b As PointF = Pix(x2, y2)
            Return New RectangleF(System.Math.Min(a.X, b.X), System.Math.Min(a.Y, b.Y), System.Math.Abs(b.X - a.X), System.Math.Abs(b.Y - a.Y))
        End Function
    End Class
End Namespace

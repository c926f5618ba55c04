Namespace Crisis.Geometry
    ''' <summary>
    ''' A point: x = longitude (or km east), y = latitude (or km north), z = depth in km.
    ''' </summary>
    Public Class PointType
        Public x As Double
        Public y As Double
        Public z As Double
        ' Kilometres per degree of a great circle on a sphere of radius 6371 km.
        Public Const RadioTierra As Double = 6371.0
        Public Const KmPorGrado As Double = RadioTierra * System.Math.PI / 180.0
        Public Sub New()
        End Sub
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.x = x
            Me.y = y
            Me.z = z
        End Sub
        Public Sub New(ByVal p As PointType)
            IgualaCon(p)
        End Sub
        Public Sub IgualaCon(ByVal p As PointType)
            x = p.x
            y = p.y
            z = p.z
        End Sub
        ''' <summary>
        ''' Degrees to km east (x) and north (y) of origen, on the local plane at the origin's
        ''' latitude; z is kept.
        ''' </summary>
        Public Function KiloNormaliza(ByVal origen As PointType) As PointType
            Dim c As Double = System.Math.Cos(origen.y * System.Math.PI / 180.0)
            Return New PointType((x - origen.x) * KmPorGrado * c, (y - origen.y) * KmPorGrado, z)
        End Function
        ''' <summary>
        ''' Inverse of KiloNormaliza: km east/north of origen back to longitude/latitude; z is kept.
        ''' </summary>
        Public Function DesKiloNormaliza(ByVal origen As PointType) As PointType
            Dim c As Double = System.Math.Cos(origen.y * System.Math.PI / 180.0)
            Return New PointType(origen.x + x / (KmPorGrado * c), origen.y + y / KmPorGrado, z)
        End Function
        ''' <summary>
        ''' Great-circle distance in km between two geographic points (depth ignored).
        ''' </summary>
        Public Shared Function DistanceKm(ByVal a As PointType, ByVal b As PointType) As Double
            Dim la1 As Double = a.y * System.Math.PI / 180.0
            Dim la2 As Double = b.y * System.Math.PI / 180.0
            Dim dlo As Double = (b.x - a.x) * System.Math.PI / 180.0
            Dim h As Double = System.Math.Sin((la2 - la1) / 2) ^ 2 + System.Math.Cos(la1) * System.Math.Cos(la2) * System.Math.Sin(dlo / 2) ^ 2
            Return 2 * RadioTierra * System.Math.Asin(System.Math.Min(1.0, System.Math.Sqrt(h)))
        End Function
        Public Shared Operator +(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.x + b.x, a.y + b.y, a.z + b.z)
        End Operator
        Public Shared Operator -(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.x - b.x, a.y - b.y, a.z - b.z)
        End Operator
        Public Shared Operator *(ByVal a As PointType, ByVal f As Double) As PointType
            Return New PointType(a.x * f, a.y * f, a.z * f)
        End Operator
    End Class
    Public Class BoundingBox
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
        Public Sub New(ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double)
            Me.Xmin = Xmin
            Me.Xmax = Xmax
            Me.Ymin = Ymin
            Me.Ymax = Ymax
        End Sub
    End Class
    ''' <summary>
    ''' A triangle of a source triangulation in km coordinates (z = depth); its corners are the
    ''' public fields V1, V2, V3.
    ''' </summary>
    Public Class Triangulo
        Public V1 As New PointType
        Public V2 As New PointType
        Public V3 As New PointType
        Public Sub New()
        End Sub
        Public Sub New(ByVal a As PointType, ByVal b As PointType, ByVal c As PointType)
            V1 = New PointType(a)
            V2 = New PointType(b)
            V3 = New PointType(c)
        End Sub
        Public Sub Iguala(ByVal t As Triangulo)
            V1 = New PointType(t.V1)
            V2 = New PointType(t.V2)
            V3 = New PointType(t.V3)
        End Sub
        ''' <summary>
        ''' True when p lies inside or on the edges of the triangle's projection on the x-y plane.
        ''' </summary>
        Public Function InsideTriangulo(ByVal p As PointType) As Boolean
            Dim d1 As Double = (V2.x - V1.x) * (p.y - V1.y) - (V2.y - V1.y) * (p.x - V1.x)
            Dim d2 As Double = (V3.x - V2.x) * (p.y - V2.y) - (V3.y - V2.y) * (p.x - V2.x)
            Dim d3 As Double = (V1.x - V3.x) * (p.y - V3.y) - (V1.y - V3.y) * (p.x - V3.x)
            Dim tol As Double = 0.000000001 * (System.Math.Abs(d1) + System.Math.Abs(d2) + System.Math.Abs(d3))
            Dim neg As Boolean = d1 < -tol Or d2 < -tol Or d3 < -tol
            Dim pos As Boolean = d1 > tol Or d2 > tol Or d3 > tol
            Return Not (neg And pos)
        End Function
        ''' <summary>
        ''' Depth of the triangle's plane at (x, y).
        ''' </summary>
        Public Function CalculaH(ByVal x As Double, ByVal y As Double) As Double
            Dim n As PointType = Normal()
            If n.z = 0 Then Return (V1.z + V2.z + V3.z) / 3
            Return V1.z - (n.x * (x - V1.x) + n.y * (y - V1.y)) / n.z
        End Function
        ''' <summary>
        ''' The plane's unit vectors, returned as a Triangulo: V1 = along strike (horizontal),
        ''' V2 = down dip (z grows), V3 = normal (V1 x V2). A horizontal triangle gets strike along x.
        ''' </summary>
        Public Function SacaVectoresUnitarios() As Triangulo
            Dim n As PointType = Unitario(Normal())
            Dim s As PointType
            If System.Math.Abs(n.x) + System.Math.Abs(n.y) < 0.000000000001 Then
                s = New PointType(1, 0, 0)
            Else
                s = Unitario(New PointType(-n.y, n.x, 0))
            End If
            Dim d As PointType = Cruz(n, s)
            If d.z < 0 Then d = d * -1
            Return New Triangulo(s, d, Cruz(s, d))
        End Function
        Private Function Normal() As PointType
            Return Cruz(V2 - V1, V3 - V1)
        End Function
        Private Shared Function Cruz(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.y * b.z - a.z * b.y, a.z * b.x - a.x * b.z, a.x * b.y - a.y * b.x)
        End Function
        Private Shared Function Unitario(ByVal a As PointType) As PointType
            Dim l As Double = System.Math.Sqrt(a.x * a.x + a.y * a.y + a.z * a.z)
            If l = 0 Then Return New PointType(a)
            Return a * (1 / l)
        End Function
    End Class
    ''' <summary>
    ''' A polygon with vertices 1..Nver (slot 0 unused).
    ''' </summary>
    Public Class Poligono
        Public NombrePol As String
        Public Nver As Integer
        Public Atributo As Integer
        Private V() As PointType
        Public Sub New(ByVal nver As Integer)
            Me.Nver = nver
            ReDim V(nver)
            For i As Integer = 0 To nver
                V(i) = New PointType
            Next
        End Sub
        Public Function Vertice(ByVal i As Integer) As PointType
            Return V(i)
        End Function
        ''' <summary>
        ''' Stores a copy of p as vertex i; an i beyond Nver grows the polygon to i vertices.
        ''' </summary>
        Public Sub AddVertice(ByVal i As Integer, ByVal p As PointType)
            If i > Nver Then
                ReDim Preserve V(i)
                For k As Integer = Nver + 1 To i
                    V(k) = New PointType
                Next
                Nver = i
            End If
            V(i) = New PointType(p)
        End Sub
        Public Sub Nombra(ByVal nombre As String)
            NombrePol = nombre
        End Sub
        Public Sub PonAtributo(ByVal a As Integer)
            Atributo = a
        End Sub
        Public Sub IgualaCon(ByVal p As Poligono)
            NombrePol = p.NombrePol
            Atributo = p.Atributo
            Nver = p.Nver
            ReDim V(Nver)
            For i As Integer = 0 To Nver
                V(i) = New PointType(p.V(i))
            Next
        End Sub
        ''' <summary>
        ''' Widens pmax/pmin to hold every vertex (x, y and z); with reset they first take this
        ''' polygon's extent alone.
        ''' </summary>
        Public Sub GetBounds(ByRef pmax As PointType, ByRef pmin As PointType, ByVal reset As Boolean)
            If reset Then
                pmax = New PointType(-1.0E+300, -1.0E+300, -1.0E+300)
                pmin = New PointType(1.0E+300, 1.0E+300, 1.0E+300)
            End If
            For i As Integer = 1 To Nver
                pmax.x = System.Math.Max(pmax.x, V(i).x)
                pmax.y = System.Math.Max(pmax.y, V(i).y)
                pmax.z = System.Math.Max(pmax.z, V(i).z)
                pmin.x = System.Math.Min(pmin.x, V(i).x)
                pmin.y = System.Math.Min(pmin.y, V(i).y)
                pmin.z = System.Math.Min(pmin.z, V(i).z)
            Next
        End Sub
        ''' <summary>
        ''' True when (p.x, p.y) lies inside the polygon (even-odd ray crossing).
        ''' </summary>
        Public Function InsidePol(ByVal p As PointType) As Boolean
            Dim dentro As Boolean = False
            Dim j As Integer = Nver
            For i As Integer = 1 To Nver
                If (V(i).y > p.y) <> (V(j).y > p.y) Then
                    If p.x < V(i).x + (p.y - V(i).y) * (V(j).x - V(i).x) / (V(j).y - V(i).y) Then dentro = Not dentro
                End If
                j = i
            Next
            Return dentro
        End Function
        ''' <summary>
        ''' Index of the first polygon of pols that holds p, or -1 when none does. pols is 1-based
        ''' (flag False) or 0-based (flag True); empty slots are skipped.
        ''' </summary>
        Public Shared Function InsideArrayOfPolygons(ByVal p As PointType, ByVal pols() As Poligono, ByVal flag As Boolean) As Integer
            If pols Is Nothing Then Return -1
            For i As Integer = If(flag, 0, 1) To UBound(pols)
                If pols(i) IsNot Nothing AndAlso pols(i).InsidePol(p) Then Return i
            Next
            Return -1
        End Function
    End Class
End Namespace

Namespace Crisis.GeneralClasses.Clases
    ''' <summary>
    ''' The computation sites: a regular grid (Loi, Lai, Dlo, Dla, Nlo, Nla; Lof, Laf its last
    ''' longitude and latitude) or a list of sites (Site_List; then Nlo = number of sites and
    ''' Nla = 1), with the grid polygons (PolGrid) that limit where hazard is computed.
    ''' </summary>
    Public Class MallaCalculo
        Public TipoSites As TipoSitios
        Public Loi As Double
        Public Lai As Double
        Public Dlo As Double
        Public Dla As Double
        Public NPolGrid As Integer
        Public PolGrid() As Poligono
        Public Site_List As Lista
        Private mNlo As Integer
        Private mNla As Integer
        Public Sub New()
            Site_List = New Lista
            ReDim PolGrid(0)
        End Sub
        Public Property Nlo() As Integer
            Get
                If TipoSites = TipoSitios.Jerarquizado Then Return Site_List.NumerodeSitios
                Return mNlo
            End Get
            Set(ByVal value As Integer)
                mNlo = value
            End Set
        End Property
        Public Property Nla() As Integer
            Get
                If TipoSites = TipoSitios.Jerarquizado Then Return 1
                Return mNla
            End Get
            Set(ByVal value As Integer)
                mNla = value
            End Set
        End Property
        Public ReadOnly Property Lof() As Double
            Get
                Return Longitud(Nlo)
            End Get
        End Property
        Public ReadOnly Property Laf() As Double
            Get
                Return Latitud(Nla)
            End Get
        End Property
        Public Function Longitud(ByVal i As Integer) As Double
            Return Loi + (i - 1) * Dlo
        End Function
        Public Function Latitud(ByVal i As Integer) As Double
            Return Lai + (i - 1) * Dla
        End Function
        ''' <summary>Site (i, j): grid node i along longitude, j along latitude; for a list, site i.</summary>
        Public Function LongLat(ByVal i As Integer, ByVal j As Integer) As PointType
            If TipoSites = TipoSitios.Jerarquizado Then Return New PointType(Site_List.Sitio(i).Posicion)
            Return New PointType(Longitud(i), Latitud(j), 0)
        End Function
        ''' <summary>
        ''' The site header line of the output files: x in columns 1-10, y in columns 14-23.
        ''' </summary>
        Public Function SitioToString(ByVal i As Integer, ByVal j As Integer) As String
            Dim p As PointType = LongLat(i, j)
            Return Format(p.x, "0.0000").PadLeft(10) & "   " & Format(p.y, "0.0000").PadLeft(10)
        End Function
        ''' <summary>
        ''' Number (1..NPolGrid) of the grid polygon that holds p, 0 when it is in none. With no
        ''' grid polygons every point counts as inside (1).
        ''' </summary>
        Public Function DentroPoligonosReductores(ByVal p As PointType) As Integer
            If NPolGrid = 0 Then Return 1
            For k As Integer = 1 To NPolGrid
                If PolGrid(k).InsidePol(p) Then Return k
            Next
            Return 0
        End Function
        ''' <summary>
        ''' Indices of p: X along longitude, Y along latitude, clamped to the grid. PuntoMasCercano
        ''' and PoligonoMasCercano give the nearest node; the other kinds give the cell (lower
        ''' node). For a list, X is the nearest site and Y = 1.
        ''' </summary>
        Public Function SacaIndices(ByVal p As PointType, ByVal interp As ERN.FileTypes.TipoInterpolacion) As Point
            Dim cercano As Boolean = (interp = ERN.FileTypes.TipoInterpolacion.PuntoMasCercano Or interp = ERN.FileTypes.TipoInterpolacion.PoligonoMasCercano)
            If TipoSites = TipoSitios.Jerarquizado Then
                Dim mejor As Integer = 1
                Dim dmin As Double = Double.MaxValue
                For k As Integer = 1 To Site_List.NumerodeSitios
                    Dim d As Double = (Site_List.Sitio(k).Posicion.x - p.x) ^ 2 + (Site_List.Sitio(k).Posicion.y - p.y) ^ 2
                    If d < dmin Then dmin = d : mejor = k
                Next
                Return New Point(mejor, 1)
            End If
            Return New Point(Indice(p.x, Loi, Dlo, Nlo, cercano), Indice(p.y, Lai, Dla, Nla, cercano))
        End Function
        Private Shared Function Indice(ByVal v As Double, ByVal v0 As Double, ByVal d As Double, ByVal n As Integer, ByVal cercano As Boolean) As Integer
            Dim k As Integer = 1
            If d <> 0 Then
                If cercano Then
                    k = CInt(System.Math.Round((v - v0) / d)) + 1
                Else
                    k = CInt(System.Math.Floor((v - v0) / d)) + 1
                End If
            End If
            Return System.Math.Max(1, System.Math.Min(n, k))
        End Function
        ''' <summary>
        ''' True when p lies in the grid's box and inside the grid polygons, i.e. where results
        ''' were computed to interpolate from. Always False for a list of sites.
        ''' </summary>
        Public Function PuntoFueCalculado(ByVal p As PointType) As Boolean
            If TipoSites = TipoSitios.Jerarquizado Then Return False
            If p.x < System.Math.Min(Loi, Lof) Or p.x > System.Math.Max(Loi, Lof) Then Return False
            If p.y < System.Math.Min(Lai, Laf) Or p.y > System.Math.Max(Lai, Laf) Then Return False
            Return DentroPoligonosReductores(p) <> 0
        End Function
        ''' <summary>
        ''' Bilinear weights (1..4) of the cell holding (x, y), for the corners (i,j), (i+1,j),
        ''' (i+1,j+1), (i,j+1); i and j return the cell's lower node (at most Nlo-1, Nla-1).
        ''' </summary>
        Public Function SacaPesos4pts(ByVal x As Double, ByVal y As Double, ByRef i As Integer, ByRef j As Integer) As Double()
            Dim u, v As Double
            i = System.Math.Max(1, System.Math.Min(Nlo - 1, Indice(x, Loi, Dlo, Nlo, False)))
            j = System.Math.Max(1, System.Math.Min(Nla - 1, Indice(y, Lai, Dla, Nla, False)))
            If Dlo <> 0 Then u = (x - Longitud(i)) / Dlo
            If Dla <> 0 Then v = (y - Latitud(j)) / Dla
            Return New Double() {0, (1 - u) * (1 - v), u * (1 - v), u * v, (1 - u) * v}
        End Function
        Public Function NombreTipoSitios() As String
            If TipoSites = TipoSitios.Jerarquizado Then Return "List of sites"
            Return "Regular grid"
        End Function
    End Class
    Public Class Sitio
        Public Ciudad As String
        Public Estado As String
        Public Posicion As PointType
    End Class
    ''' <summary>
    ''' A list of sites or cities (Sitio(1..NumerodeSitios)) read from the file Archivo.
    ''' </summary>
    Public Class Lista
        Public Archivo As String
        Public NumerodeSitios As Integer
        Public Sitio() As Sitio
        Public Sub New()
            Archivo = ""
            ReDim Sitio(0)
        End Sub
        Public Function IsEmpty() As Boolean
            Return NumerodeSitios = 0
        End Function
        ''' <summary>
        ''' pmax and pmin get the largest and smallest x and y of the sites (an inverted box of
        ''' ±1E20 when the list is empty).
        ''' </summary>
        Public Sub SacaMaxMinLista(ByRef pmax As PointType, ByRef pmin As PointType)
            pmax = New PointType(-1.0E+20, -1.0E+20, 0)
            pmin = New PointType(1.0E+20, 1.0E+20, 0)
            For k As Integer = 1 To NumerodeSitios
                pmax.x = System.Math.Max(pmax.x, Sitio(k).Posicion.x)
                pmax.y = System.Math.Max(pmax.y, Sitio(k).Posicion.y)
                pmin.x = System.Math.Min(pmin.x, Sitio(k).Posicion.x)
                pmin.y = System.Math.Min(pmin.y, Sitio(k).Posicion.y)
            Next
        End Sub
        ''' <summary>
        ''' Reads a site or city file; "MySelf" reads Archivo again. Layout, one site per line:
        '''     lon,lat,city,state
        ''' (decimal point; city and state may be left out; blank lines are skipped), e.g.
        '''     -99.133,19.433,Mexico City,CDMX
        ''' False when the file is missing or a line does not hold a longitude and a latitude; the
        ''' list is then empty.
        ''' </summary>
        Public Function LeeArchSitios(ByVal archivo As String) As Boolean
            If archivo <> "MySelf" Then Me.Archivo = archivo
            NumerodeSitios = 0
            ReDim Sitio(0)
            If Not System.IO.File.Exists(Me.Archivo) Then Return False
            Dim leidos As New List(Of Sitio)
            leidos.Add(Nothing)
            For Each linea As String In System.IO.File.ReadAllLines(Me.Archivo, System.Text.Encoding.Default)
                If linea.Trim() = "" Then Continue For
                Dim f() As String = linea.Split(New Char() {","c}, 4)
                Dim x, y As Double
                If f.Length < 2 OrElse Not Double.TryParse(f(0).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, x) OrElse Not Double.TryParse(f(1).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, y) Then Return False
                Dim s As New Sitio
                s.Posicion = New PointType(x, y, 0)
                s.Ciudad = If(f.Length > 2, f(2).Trim(), "")
                s.Estado = If(f.Length > 3, f(3).Trim(), "")
                leidos.Add(s)
            Next
            Sitio = leidos.ToArray()
            NumerodeSitios = leidos.Count - 1
            Return True
        End Function
    End Class
    ''' <summary>
    ''' The background map file Archivo ("" = no map) and the polylines read from it,
    ''' Linea(1..NumLineas), each a 0-based PointF array of geographic points (x = lon, y = lat).
    ''' </summary>
    Public Class Mapita
        Public Archivo As String
        Public NumLineas As Integer
        Public Linea As PointF()()
        Public Sub New()
            Archivo = ""
            ReDim Linea(0)
        End Sub
        Public Function IsEmpty() As Boolean
            Return Archivo = ""
        End Function
        ''' <summary>
        ''' Reads the map file. Layout: for each polyline, a line with its number of points n,
        ''' then n lines "lon,lat" (decimal point); blank lines are skipped. For example
        '''     2
        '''     -105.7,20.4
        '''     -105.0,19.4
        ''' False when the file is missing or does not follow the layout; the map is then empty.
        ''' </summary>
        Public Function LeeMapa(ByVal archivo As String) As Boolean
            Me.Archivo = ""
            NumLineas = 0
            ReDim Linea(0)
            If Not System.IO.File.Exists(archivo) Then Return False
            Dim lineas As New List(Of String)
            For Each s As String In System.IO.File.ReadAllLines(archivo, System.Text.Encoding.Default)
                If s.Trim() <> "" Then lineas.Add(s.Trim())
            Next
            Dim leidas As New List(Of PointF())
            leidas.Add(Nothing)
            Dim k As Integer = 0
            Dim n As Integer
            While k < lineas.Count
                If Not Integer.TryParse(lineas(k), n) OrElse n < 0 OrElse k + n >= lineas.Count Then Return False
                Dim pts(n - 1) As PointF
                For j As Integer = 0 To n - 1
                    Dim f() As String = lineas(k + 1 + j).Split(","c)
                    Dim x, y As Single
                    If f.Length < 2 OrElse Not Single.TryParse(f(0).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, x) OrElse Not Single.TryParse(f(1).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, y) Then Return False
                    pts(j) = New PointF(x, y)
                Next
                leidas.Add(pts)
                k += n + 1
            End While
            Linea = leidas.ToArray()
            NumLineas = leidas.Count - 1
            Me.Archivo = archivo
            Return True
        End Function
    End Class
    Public Class ValorPeso
        Public Value As Double
        Public Weight As Double
        Public Sub New(ByVal value As Double, ByVal weight As Double)
            Me.Value = value
            Me.Weight = weight
        End Sub
    End Class
    ''' <summary>
    ''' One seismic source: its data (name, process, vertices, special attenuation polygons PolAte
    ''' with their models Imo(1..Npolate), Imo(0) being the source's own model, seismicity) and the
    ''' value/weight sets of Beta and Mu that the run integrates over, derived from DatPoiss.
    ''' </summary>
    Partial Public Class RegionSismo
        Public Shared Max_Focos As Integer = 5000
        Public Shared Max_RegEspAt As Integer = 50
        Public Shared Max_Vertices As Integer = 1000
        Public NombreReg As String
        Public Activa As Boolean
        Public Seleccionada As Boolean
        Public Model As TipoProceso
        Public TipoFuente As TipoSource
        Public Rrup_K1 As Double
        Public Rrup_K2 As Double
        Public Vertices As Poligono
        Public Npolate As Integer
        Public PolAte() As Poligono
        Public Imo() As Integer
        Public DatPoiss As SismicidadPoisson
        Public DatCarac As SismicidadCaracteristica
        ' Number of points of the Beta and Mu sets.
        Private Const NUM_PUNTOS As Integer = 3
        Private mBeta() As ValorPeso
        Private mMu() As ValorPeso
        Private mEMuTrunc As Double
        ' The DatPoiss values the sets were derived from.
        Private mDe As SismicidadPoisson
        Private mEBeta, mcBeta, mEmu, msMu, mM1, mM2 As Double
        ''' <summary>A Poisson source with nver vertices and npol special polygons, all at 0.</summary>
        Public Sub New(ByVal nver As Integer, ByVal npol As Integer)
            NombreReg = ""
            Activa = True
            Model = TipoProceso.Poisson
            Vertices = New Poligono(nver)
            ReDim PolAte(0)
            ReDim Imo(0)
            RedimPoligonos(npol)
            DatPoiss = New SismicidadPoisson
            DatCarac = New SismicidadCaracteristica
        End Sub
        ''' <summary>Resizes the vertices to n, keeping the first ones.</summary>
        Public Sub RedimVertices(ByVal n As Integer)
            Dim nuevo As New Poligono(n)
            For k As Integer = 1 To System.Math.Min(n, Vertices.Nver)
                nuevo.AddVertice(k, Vertices.Vertice(k))
            Next
            nuevo.NombrePol = Vertices.NombrePol
            Vertices = nuevo
        End Sub
        ''' <summary>
        ''' Resizes PolAte and Imo to n special polygons (Npolate = n), keeping the first ones; new
        ''' polygons are empty, with model 0.
        ''' </summary>
        Public Sub RedimPoligonos(ByVal n As Integer)
            ReDim Preserve PolAte(n)
            ReDim Preserve Imo(n)
            For k As Integer = Npolate + 1 To n
                PolAte(k) = New Poligono(0)
                Imo(k) = 0
            Next
            Npolate = n
        End Sub
        Public ReadOnly Property Nbeta() As Integer
            Get
                DerivaBetaMu()
                Return mBeta.Length - 1
            End Get
        End Property
        Public ReadOnly Property Beta(ByVal i As Integer) As ValorPeso
            Get
                DerivaBetaMu()
                Return mBeta(i)
            End Get
        End Property
        Public ReadOnly Property NumMu() As Integer
            Get
                DerivaBetaMu()
                Return mMu.Length - 1
            End Get
        End Property
        Public ReadOnly Property Mu(ByVal i As Integer) As ValorPeso
            Get
                DerivaBetaMu()
                Return mMu(i)
            End Get
        End Property
        ''' <summary>Expected value of the maximum magnitude, normal(Emu, sMu) cut to [M1, M2].</summary>
        Public ReadOnly Property EMuTrunc() As Double
            Get
                DerivaBetaMu()
                Return mEMuTrunc
            End Get
        End Property
        ''' <summary>
        ''' Derives the Beta and Mu sets again when DatPoiss has changed since the last time.
        ''' Beta follows a gamma distribution with mean EBeta and coefficient of variation cBeta;
        ''' Mu a normal(Emu, sMu) cut to [M1, M2]. Each is split into NUM_PUNTOS equal intervals
        ''' (Beta over EBeta ± 3 standard deviations, kept above 0; Mu over [M1, M2]); a value is
        ''' the interval's centre and its weight the density there, scaled so the weights sum to 1.
        ''' No spread (cBeta or sMu = 0, or M2 &lt;= M1) gives one value of weight 1.
        ''' </summary>
        Private Sub DerivaBetaMu()
            Dim P As SismicidadPoisson = DatPoiss
            If mBeta IsNot Nothing AndAlso P Is mDe AndAlso P.EBeta = mEBeta AndAlso P.cBeta = mcBeta AndAlso P.Emu = mEmu AndAlso P.sMu = msMu AndAlso P.M1 = mM1 AndAlso P.M2 = mM2 Then Exit Sub
            mDe = P : mEBeta = P.EBeta : mcBeta = P.cBeta : mEmu = P.Emu : msMu = P.sMu : mM1 = P.M1 : mM2 = P.M2
            If P.cBeta <= 0 Or P.EBeta <= 0 Then
                mBeta = New ValorPeso() {Nothing, New ValorPeso(P.EBeta, 1)}
            Else
                ' Gamma density in logs: (k-1) ln b - b/theta, with k = 1/c^2 and theta = E c^2.
                Dim k As Double = 1 / P.cBeta ^ 2
                Dim theta As Double = P.EBeta * P.cBeta ^ 2
                mBeta = Discretiza(System.Math.Max(P.EBeta * (1 - 3 * P.cBeta), 0), P.EBeta * (1 + 3 * P.cBeta), NUM_PUNTOS, Function(b) (k - 1) * System.Math.Log(b) - b / theta)
            End If
            If P.sMu <= 0 Or P.M2 <= P.M1 Then
                mMu = New ValorPeso() {Nothing, New ValorPeso(System.Math.Max(P.M1, System.Math.Min(P.Emu, System.Math.Max(P.M1, P.M2))), 1)}
                mEMuTrunc = mMu(1).Value
            Else
                Dim normal As Func(Of Double, Double) = Function(m) -0.5 * ((m - P.Emu) / P.sMu) ^ 2
                mMu = Discretiza(P.M1, P.M2, NUM_PUNTOS, normal)
                ' The truncated mean, on a finer split of the same interval.
                mEMuTrunc = 0
                For Each vp As ValorPeso In Discretiza(P.M1, P.M2, 400, normal)
                    If vp IsNot Nothing Then mEMuTrunc += vp.Value * vp.Weight
                Next
            End If
        End Sub
        ''' <summary>
        ''' n values (1..n) at the centres of n equal intervals of [a, b], weighted by exp(lnDensidad)
        ''' scaled to sum 1.
        ''' </summary>
        Private Shared Function Discretiza(ByVal a As Double, ByVal b As Double, ByVal n As Integer, ByVal lnDensidad As Func(Of Double, Double)) As ValorPeso()
            Dim r(n) As ValorPeso
            Dim h As Double = (b - a) / n
            Dim lmax As Double = Double.NegativeInfinity
            Dim suma As Double = 0
            For i As Integer = 1 To n
                r(i) = New ValorPeso(a + (i - 0.5) * h, 0)
                r(i).Weight = lnDensidad(r(i).Value)
                lmax = System.Math.Max(lmax, r(i).Weight)
            Next
            For i As Integer = 1 To n
                r(i).Weight = System.Math.Exp(r(i).Weight - lmax)
                suma += r(i).Weight
            Next
            For i As Integer = 1 To n
                r(i).Weight /= suma
            Next
            Return r
        End Function
    End Class
    Public Class SismicidadPoisson
        Public Lambda0 As Double
        Public M0 As Double
        Public EBeta As Double
        Public cBeta As Double
        Public Emu As Double
        Public sMu As Double
        Public M1 As Double
        Public M2 As Double
    End Class
    Public Class SismicidadCaracteristica
        Public EMt As Double
        Public sMt As Double
        Public M0 As Double
        Public Mu As Double
        Public T0 As Double
        Public D As Double
        Public F As Double
        ''' <summary>
        ''' Expected magnitude of the next characteristic earthquake, max(M0, D + F ln T0).
        ''' </summary>
        Public ReadOnly Property EMag() As Double
            Get
                Dim centro As Double = D
                If F <> 0 Then centro = D + F * System.Math.Log(T0)
                Return System.Math.Max(M0, centro)
            End Get
        End Property
    End Class
End Namespace

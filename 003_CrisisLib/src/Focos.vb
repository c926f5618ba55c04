Namespace Crisis.GeneralClasses.Clases
    ''' <summary>
    ''' Geometry of a source for the hazard integration: its triangles, size and moment rate.
    ''' Coordinates are km east (x) and north (y) of Vertices.Vertice(1), and z is the depth in km.
    ''' </summary>
    Partial Public Class RegionSismo
        ''' <summary>Area (km2), length (km) or number of points of the source, set by Triangula.</summary>
        Public Area As Double
        ' Vertices in km about Vertice(1) (1-based) and the triangles of an area source as three
        ' vertex numbers each (TriV(t, 1..3), t = 1..NTri).
        Friend VerKm() As PointType
        Friend TriV(,) As Integer
        Friend NTri As Integer

        ''' <summary>
        ''' Moment rate in dyne-cm/year: the rate density of magnitudes of the source times the
        ''' seismic moment 10^(1.5 M + 16.05) (Hanks and Kanamori), integrated over magnitude.
        ''' Poisson sources use Lambda0 with the truncated exponential of EBeta between M0 and the
        ''' truncated maximum magnitude; characteristic ones use 1/EMt with a normal of EMag and
        ''' sMt truncated to [M0, Mu].
        ''' </summary>
        Public ReadOnly Property MomentRate() As Double
            Get
                Const N As Integer = 200
                Dim Ma, Mb, dM, M, f, suma As Double
                Dim i As Integer
                If Model = TipoProceso.Poisson Then
                    Ma = DatPoiss.M0
                    Mb = EMuTrunc
                    If Mb <= Ma Then Mb = DatPoiss.Emu
                Else
                    Ma = DatCarac.M0
                    Mb = DatCarac.Mu
                End If
                If Mb <= Ma Then Return 0
                dM = (Mb - Ma) / N
                For i = 0 To N
                    M = Ma + i * dM
                    f = DensidadMagnitud(M, Ma, Mb) * 10 ^ (1.5 * M + 16.05)
                    If i = 0 Or i = N Then f = f / 2
                    suma = suma + f * dM
                Next
                Return suma
            End Get
        End Property

        ' Annual rate density of magnitude M between Ma and Mb (see MomentRate).
        Private Function DensidadMagnitud(ByVal M As Double, ByVal Ma As Double, ByVal Mb As Double) As Double
            If Model = TipoProceso.Poisson Then
                Dim b As Double = DatPoiss.EBeta
                If b = 0 Then Return DatPoiss.Lambda0 / (Mb - Ma)
                Return DatPoiss.Lambda0 * b * System.Math.Exp(-b * (M - Ma)) / (1 - System.Math.Exp(-b * (Mb - Ma)))
            Else
                Dim C As Double = DatCarac.EMag
                Dim s As Double = DatCarac.sMt
                If s <= 0 Then s = 0.001
                Dim masa As Double = VariableAleatoria.FNorAc((Mb - C) / s) - VariableAleatoria.FNorAc((Ma - C) / s)
                Return System.Math.Exp(-0.5 * ((M - C) / s) ^ 2) / (System.Math.Sqrt(2 * System.Math.PI) * s * masa) / DatCarac.EMt
            End If
        End Function

        ''' <summary>
        ''' Builds the source geometry in km about Vertices.Vertice(1): an area source is split into
        ''' Nver - 2 triangles by clipping ears of its polygon in plan; Area gets the area (km2) of the
        ''' triangles in their own planes, the length (km) of a line source or the number of points of
        ''' a point source. Returns the problems found, an empty list when the source is fine.
        ''' </summary>
        Public Function Triangula() As ArrayList
            Dim Problemas As New ArrayList
            Dim n As Integer = Vertices.Nver
            Dim i As Integer
            NTri = 0
            Area = 0
            ReDim VerKm(n)
            ReDim TriV(0, 3)
            For i = 1 To n
                VerKm(i) = Vertices.Vertice(i).KiloNormaliza(Vertices.Vertice(1))
                VerKm(i).z = Vertices.Vertice(i).z
            Next
            Select Case TipoFuente
                Case TipoSource.Area
                    If n < 3 Then
                        Problemas.Add("Source " & NombreReg & ": an area source needs at least 3 vertices")
                        Return Problemas
                    End If
                    If LadosSeCruzan() Then
                        Problemas.Add("Source " & NombreReg & ": the sides of its polygon cross")
                        Return Problemas
                    End If
                    If Not CortaOrejas() Then
                        Problemas.Add("Source " & NombreReg & ": its polygon cannot be triangulated (its sides cross)")
                        NTri = 0
                        Return Problemas
                    End If
                    For i = 1 To NTri
                        Area = Area + AreaTri(VerKm(TriV(i, 1)), VerKm(TriV(i, 2)), VerKm(TriV(i, 3)))
                    Next
                    If Area <= 0 Then Problemas.Add("Source " & NombreReg & ": its area is zero")
                Case TipoSource.Line
                    If n < 2 Then
                        Problemas.Add("Source " & NombreReg & ": a line source needs at least 2 vertices")
                        Return Problemas
                    End If
                    For i = 1 To n - 1
                        Area = Area + Vec.Dist(VerKm(i), VerKm(i + 1))
                    Next
                    If Area <= 0 Then Problemas.Add("Source " & NombreReg & ": its length is zero")
                Case Else
                    If n < 1 Then
                        Problemas.Add("Source " & NombreReg & ": a point source needs at least 1 point")
                        Return Problemas
                    End If
                    Area = n
            End Select
            Return Problemas
        End Function

        ' Ear clipping in plan: fills TriV with Nver - 2 triangles. False when no ear is left.
        Private Function CortaOrejas() As Boolean
            Dim n As Integer = Vertices.Nver
            Dim idx As New List(Of Integer)
            Dim i, k, a, b, c As Integer
            Dim sentido As Double = 0
            For i = 1 To n
                idx.Add(i)
                k = If(i = n, 1, i + 1)
                sentido = sentido + VerKm(i).x * VerKm(k).y - VerKm(k).x * VerKm(i).y
            Next
            sentido = If(sentido < 0, -1, 1)
            ReDim TriV(n - 2, 3)
            Do While idx.Count > 3
                Dim cortada As Boolean = False
                For i = 0 To idx.Count - 1
                    a = idx((i + idx.Count - 1) Mod idx.Count) : b = idx(i) : c = idx((i + 1) Mod idx.Count)
                    If sentido * Vec.Cruz2D(VerKm(a), VerKm(b), VerKm(c)) < 0 Then Continue For
                    Dim libre As Boolean = True
                    For Each q As Integer In idx
                        If q <> a And q <> b And q <> c Then
                            If Bloquea(VerKm(q), VerKm(a), VerKm(b), VerKm(c), sentido) Then libre = False : Exit For
                        End If
                    Next
                    If libre Then
                        NTri = NTri + 1
                        TriV(NTri, 1) = a : TriV(NTri, 2) = b : TriV(NTri, 3) = c
                        idx.RemoveAt(i)
                        cortada = True
                        Exit For
                    End If
                Next
                If Not cortada Then Return False
            Loop
            NTri = NTri + 1
            TriV(NTri, 1) = idx(0) : TriV(NTri, 2) = idx(1) : TriV(NTri, 3) = idx(2)
            Return True
        End Function

        ' True when two sides of the polygon that do not share a vertex cross each other in plan.
        Private Function LadosSeCruzan() As Boolean
            Dim n As Integer = Vertices.Nver
            Dim i, j As Integer
            For i = 1 To n
                For j = i + 2 To n
                    If i = 1 And j = n Then Continue For
                    Dim a As PointType = VerKm(i), b As PointType = VerKm(i Mod n + 1)
                    Dim c As PointType = VerKm(j), d As PointType = VerKm(j Mod n + 1)
                    If Vec.Cruz2D(a, b, c) * Vec.Cruz2D(a, b, d) < 0 And Vec.Cruz2D(c, d, a) * Vec.Cruz2D(c, d, b) < 0 Then Return True
                Next
            Next
            Return False
        End Function

        ' True when p lies in the triangle or on its sides without being one of its corners: such a
        ' vertex keeps the triangle from being an ear.
        Private Shared Function Bloquea(ByVal p As PointType, ByVal a As PointType, ByVal b As PointType, ByVal c As PointType, ByVal sentido As Double) As Boolean
            For Each q As PointType In {a, b, c}
                If p.x = q.x And p.y = q.y Then Return False
            Next
            Return sentido * Vec.Cruz2D(a, b, p) >= 0 And sentido * Vec.Cruz2D(b, c, p) >= 0 And sentido * Vec.Cruz2D(c, a, p) >= 0
        End Function

        Friend Shared Function AreaTri(ByVal a As PointType, ByVal b As PointType, ByVal c As PointType) As Double
            Return Vec.Norma(Vec.Cruz(Vec.Resta(b, a), Vec.Resta(c, a))) / 2
        End Function

        ''' <summary>The u-th triangle (1..Nver - 2) of an area source, in km about Vertice(1).</summary>
        Public Function TriKN(ByVal i As Integer) As Triangulo
            Return New Triangulo(VerKm(TriV(i, 1)), VerKm(TriV(i, 2)), VerKm(TriV(i, 3)))
        End Function

        ''' <summary>
        ''' Attenuation model for a geographic site: Imo(k) of the first special polygon PolAte(k)
        ''' that holds the site, else the model of the source, Imo(0).
        ''' </summary>
        Public Function GetPreferredModel(ByVal site As PointType) As Integer
            Dim k As Integer
            For k = 1 To Npolate
                If PolAte(k).InsidePol(site) Then Return Imo(k)
            Next
            Return Imo(0)
        End Function

        ''' <summary>
        ''' The point of the source closest to the site (km), as a focus of weight 1 lying in the
        ''' plane of its triangle (area sources) or along its segment (line sources).
        ''' </summary>
        Public Function SacaPosDistFocalMinima(ByVal site As PointType) As ParamJB
            Dim mejor As ParamJB = Nothing
            Dim dmin As Double = Double.MaxValue
            Dim i As Integer
            Dim q As PointType
            Select Case TipoFuente
                Case TipoSource.Area
                    For i = 1 To NTri
                        q = Vec.MasCercanoTriangulo(site, VerKm(TriV(i, 1)), VerKm(TriV(i, 2)), VerKm(TriV(i, 3)))
                        If Vec.Dist(site, q) < dmin Then
                            dmin = Vec.Dist(site, q)
                            mejor = ParamJB.EnTriangulo(VerKm(TriV(i, 1)), VerKm(TriV(i, 2)), VerKm(TriV(i, 3)), q, 1)
                        End If
                    Next
                Case TipoSource.Line
                    For i = 1 To Vertices.Nver - 1
                        q = Vec.MasCercanoSegmento(site, VerKm(i), VerKm(i + 1))
                        If Vec.Dist(site, q) < dmin Then
                            dmin = Vec.Dist(site, q)
                            mejor = ParamJB.EnSegmento(VerKm(i), VerKm(i + 1), q, 1)
                        End If
                    Next
                Case Else
                    For i = 1 To Vertices.Nver
                        If Vec.Dist(site, VerKm(i)) < dmin Then
                            dmin = Vec.Dist(site, VerKm(i))
                            mejor = New ParamJB(VerKm(i), Nothing, Nothing, 1)
                        End If
                    Next
            End Select
            Return mejor
        End Function
    End Class

    ''' <summary>
    ''' One focus of a source: its centre in km (z = depth), its weight in the source, and the
    ''' directions of the source at the focus, along which a rupture of the magnitude's size spreads.
    ''' </summary>
    Public Class ParamJB
        Public Centro As PointType
        Public Peso As Double
        Public Magnitud As Double
        ''' <summary>Distance of the disaggregation type from the last SacaRDCalaca call (km).</summary>
        Public DistDesagrega As Double
        ' Unit vectors of the source at the focus: U1 along strike (or along a line source), U2 down
        ' dip. Nothing for a point.
        Private U1 As PointType
        Private U2 As PointType

        ''' <summary>
        ''' A focus at centro (km) of weight peso. T holds the unit vectors of the source plane as
        ''' Triangulo.SacaVectoresUnitarios returns them (V1 along strike, V2 down dip); a blank
        ''' Triangulo gives a point focus. a, b and c are not used.
        ''' </summary>
        Public Sub New(ByVal T As Triangulo, ByVal centro As PointType, ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal peso As Double)
            Me.Centro = New PointType(centro)
            Me.Peso = peso
            If Vec.Norma(T.V1) > 0 Then U1 = New PointType(T.V1)
            If Vec.Norma(T.V2) > 0 Then U2 = New PointType(T.V2)
        End Sub

        Friend Sub New(ByVal centro As PointType, ByVal u1 As PointType, ByVal u2 As PointType, ByVal peso As Double)
            Me.Centro = New PointType(centro)
            Me.U1 = u1
            Me.U2 = u2
            Me.Peso = peso
        End Sub

        ' A focus at c in the plane of triangle (a, b, d).
        Friend Shared Function EnTriangulo(ByVal a As PointType, ByVal b As PointType, ByVal d As PointType, ByVal c As PointType, ByVal peso As Double) As ParamJB
            Return New ParamJB(New Triangulo(a, b, d).SacaVectoresUnitarios(), c, 0, 0, 0, peso)
        End Function

        ' A focus at c with this focus's directions and weight peso.
        Friend Function Copia(ByVal c As PointType, ByVal peso As Double) As ParamJB
            Return New ParamJB(c, U1, U2, peso)
        End Function

        ' A focus at c on the segment (a, b) of a line source.
        Friend Shared Function EnSegmento(ByVal a As PointType, ByVal b As PointType, ByVal c As PointType, ByVal peso As Double) As ParamJB
            Dim u As PointType = Nothing
            If Vec.Dist(a, b) > 0 Then u = Vec.Unitario(Vec.Resta(b, a))
            Return New ParamJB(c, u, Nothing, peso)
        End Function

        ''' <summary>Focal depth (km) used by the attenuation model: the depth of the focus.</summary>
        Public Function SacaProf(ByVal site As PointType) As Double
            Return Centro.z
        End Function

        ''' <summary>
        ''' Distance (km) of type tipoDis from the site (km, z = 0 at the surface) to the rupture of
        ''' magnitude M about this focus. The rupture of an area source is a disc of radius
        ''' K1·exp(K2·M) in the plane of the source; that of a line source a segment of length
        ''' K1·exp(K2·M) along the line, centred at the focus; that of a point source the focus.
        ''' ESFERICA and EPICENTRAL are taken to the focus, RUPTURA to the nearest point of the rupture,
        ''' JOYNER_BOORE to the nearest point of its plan projection. DistDesagrega gets the distance
        ''' of type distDes for the same rupture. The flag is not used.
        ''' </summary>
        Public Function SacaRDCalaca(ByVal tipoFuente As TipoSource, ByVal K1 As Double, ByVal K2 As Double, ByVal tipoDis As TipoDistancia, ByVal site As PointType, ByVal magnitud As Double, ByVal distDes As TipoDistancia, ByVal flag As Boolean) As Double
            Dim tam As Double = K1 * System.Math.Exp(K2 * magnitud)
            DistDesagrega = Distancia(tipoFuente, tam, distDes, site)
            Return Distancia(tipoFuente, tam, tipoDis, site)
        End Function

        Private Function Distancia(ByVal tipoFuente As TipoSource, ByVal tam As Double, ByVal tipo As TipoDistancia, ByVal site As PointType) As Double
            Dim dx As Double = site.x - Centro.x
            Dim dy As Double = site.y - Centro.y
            Dim esDisco As Boolean = tipoFuente = TipoSource.Area And U1 IsNot Nothing And U2 IsNot Nothing And tam > 0
            Dim esSegmento As Boolean = tipoFuente = TipoSource.Line And U1 IsNot Nothing And tam > 0
            Select Case tipo
                Case TipoDistancia.EPICENTRAL
                    Return System.Math.Sqrt(dx * dx + dy * dy)
                Case TipoDistancia.RUPTURA
                    If esDisco Then
                        Return Vec.Dist(site, Vec.MasCercanoDisco(site, Centro, U1, U2, tam))
                    ElseIf esSegmento Then
                        Return Vec.Dist(site, Vec.MasCercanoSegmento(site, Vec.Suma(Centro, Vec.Escala(U1, -tam / 2)), Vec.Suma(Centro, Vec.Escala(U1, tam / 2))))
                    End If
                    Return Vec.Dist(site, Centro)
                Case TipoDistancia.JOYNER_BOORE
                    Dim s2 As New PointType(site.x, site.y, 0)
                    If esDisco Then
                        Return Vec.DistPlantaDisco(s2, Centro, U1, U2, tam)
                    ElseIf esSegmento Then
                        Dim a As PointType = Vec.Suma(Centro, Vec.Escala(U1, -tam / 2))
                        Dim b As PointType = Vec.Suma(Centro, Vec.Escala(U1, tam / 2))
                        a.z = 0 : b.z = 0
                        Return Vec.Dist(s2, Vec.MasCercanoSegmento(s2, a, b))
                    End If
                    Return System.Math.Sqrt(dx * dx + dy * dy)
                Case Else
                    Return Vec.Dist(site, Centro)
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Splits a source into foci for one site (see ObtieneFocos).
    ''' </summary>
    Public Class SubRecursiva
        Public NumFocos As Integer
        Public Focos() As ParamJB
        ' Site and limits of the current split.
        Private Sitio As PointType
        Private RMAX, FactMin, DistMin As Double

        Public Sub New()
            NumFocos = 0
            ReDim Focos(0)
        End Sub

        ''' <summary>
        ''' Fills Focos(1..NumFocos) for the site (km about the source's Vertice(1)). Each triangle of
        ''' an area source is cut in two at the middle of its longest side, and each segment of a line source into
        ''' two halves, until the piece's size (longest side or length, km) is at most DIST_MIN or at
        ''' most its distance to the site divided by FACT_MIN; the piece then becomes a focus at its
        ''' centroid weighted by its share of the source's area or length. Pieces farther than RMAX
        ''' are left out. Each point of a point source is a focus of weight 1 / Nver. Over the whole
        ''' source the weights sum to 1.
        ''' </summary>
        Public Sub ObtieneFocos(ByVal R As RegionSismo, ByVal site As PointType, ByVal rmax As Double, ByVal factMin As Double, ByVal distMin As Double)
            Dim i As Integer
            NumFocos = 0
            ReDim Focos(0)
            Sitio = site
            Me.RMAX = rmax
            Me.FactMin = factMin
            Me.DistMin = System.Math.Max(distMin, 0.001)
            If R.Area <= 0 Then Exit Sub
            Select Case R.TipoFuente
                Case TipoSource.Area
                    For i = 1 To R.NTri
                        Dim a As PointType = R.VerKm(R.TriV(i, 1)), b As PointType = R.VerKm(R.TriV(i, 2)), c As PointType = R.VerKm(R.TriV(i, 3))
                        Dim w As Double = RegionSismo.AreaTri(a, b, c) / R.Area
                        If w > 0 Then ParteTriangulo(a, b, c, w, ParamJB.EnTriangulo(a, b, c, a, 1))
                    Next
                Case TipoSource.Line
                    For i = 1 To R.Vertices.Nver - 1
                        Dim w As Double = Vec.Dist(R.VerKm(i), R.VerKm(i + 1)) / R.Area
                        If w > 0 Then ParteSegmento(R.VerKm(i), R.VerKm(i + 1), w)
                    Next
                Case Else
                    For i = 1 To R.Vertices.Nver
                        If Vec.Dist(Sitio, R.VerKm(i)) <= rmax Then Agrega(New ParamJB(R.VerKm(i), Nothing, Nothing, 1 / R.Vertices.Nver))
                    Next
            End Select
        End Sub

        Private Sub ParteTriangulo(ByVal a As PointType, ByVal b As PointType, ByVal c As PointType, ByVal w As Double, ByVal plano As ParamJB)
            Dim cg As PointType = Vec.Escala(Vec.Suma(Vec.Suma(a, b), c), 1 / 3)
            Dim d As Double = Vec.Dist(Sitio, cg)
            Dim tam As Double = System.Math.Max(Vec.Dist(a, b), System.Math.Max(Vec.Dist(b, c), Vec.Dist(c, a)))
            If d - tam > RMAX Then Exit Sub
            If tam <= DistMin Or tam * FactMin <= d Then
                If d <= RMAX Then
                    Dim F As ParamJB = plano.Copia(cg, w)
                    F.DistDesagrega = d
                    Agrega(F)
                End If
                Exit Sub
            End If
            ' The longest side is cut at its middle, which keeps thin triangles from staying thin.
            If Vec.Dist(a, b) = tam Then
                ParteTriangulo(a, Vec.Medio(a, b), c, w / 2, plano)
                ParteTriangulo(Vec.Medio(a, b), b, c, w / 2, plano)
            ElseIf Vec.Dist(b, c) = tam Then
                ParteTriangulo(b, Vec.Medio(b, c), a, w / 2, plano)
                ParteTriangulo(Vec.Medio(b, c), c, a, w / 2, plano)
            Else
                ParteTriangulo(c, Vec.Medio(c, a), b, w / 2, plano)
                ParteTriangulo(Vec.Medio(c, a), a, b, w / 2, plano)
            End If
        End Sub

        Private Sub ParteSegmento(ByVal a As PointType, ByVal b As PointType, ByVal w As Double)
            Dim cg As PointType = Vec.Medio(a, b)
            Dim d As Double = Vec.Dist(Sitio, cg)
            Dim tam As Double = Vec.Dist(a, b)
            If d - tam > RMAX Then Exit Sub
            If tam <= DistMin Or tam * FactMin <= d Then
                If d <= RMAX Then
                    Dim F As ParamJB = ParamJB.EnSegmento(a, b, cg, w)
                    F.DistDesagrega = d
                    Agrega(F)
                End If
                Exit Sub
            End If
            ParteSegmento(a, cg, w / 2)
            ParteSegmento(cg, b, w / 2)
        End Sub

        Private Sub Agrega(ByVal F As ParamJB)
            NumFocos = NumFocos + 1
            If NumFocos > UBound(Focos) Then ReDim Preserve Focos(2 * NumFocos)
            Focos(NumFocos) = F
        End Sub
    End Class

    ''' <summary>
    ''' Vector arithmetic on PointType (x, y, z in km) for the source geometry.
    ''' </summary>
    Friend Module Vec
        Function Resta(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.x - b.x, a.y - b.y, a.z - b.z)
        End Function
        Function Suma(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.x + b.x, a.y + b.y, a.z + b.z)
        End Function
        Function Escala(ByVal a As PointType, ByVal f As Double) As PointType
            Return New PointType(a.x * f, a.y * f, a.z * f)
        End Function
        Function Medio(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType((a.x + b.x) / 2, (a.y + b.y) / 2, (a.z + b.z) / 2)
        End Function
        Function Punto(ByVal a As PointType, ByVal b As PointType) As Double
            Return a.x * b.x + a.y * b.y + a.z * b.z
        End Function
        Function Cruz(ByVal a As PointType, ByVal b As PointType) As PointType
            Return New PointType(a.y * b.z - a.z * b.y, a.z * b.x - a.x * b.z, a.x * b.y - a.y * b.x)
        End Function
        ' z of (b - a) x (c - b) in plan: positive when a, b, c turn to the left.
        Function Cruz2D(ByVal a As PointType, ByVal b As PointType, ByVal c As PointType) As Double
            Return (b.x - a.x) * (c.y - b.y) - (b.y - a.y) * (c.x - b.x)
        End Function
        Function Norma(ByVal a As PointType) As Double
            Return System.Math.Sqrt(Punto(a, a))
        End Function
        Function Unitario(ByVal a As PointType) As PointType
            Return Escala(a, 1 / Norma(a))
        End Function
        Function Dist(ByVal a As PointType, ByVal b As PointType) As Double
            Return Norma(Resta(a, b))
        End Function
        Function MasCercanoSegmento(ByVal p As PointType, ByVal a As PointType, ByVal b As PointType) As PointType
            Dim ab As PointType = Resta(b, a)
            Dim l2 As Double = Punto(ab, ab)
            If l2 = 0 Then Return New PointType(a)
            Dim t As Double = System.Math.Min(1, System.Math.Max(0, Punto(Resta(p, a), ab) / l2))
            Return Suma(a, Escala(ab, t))
        End Function
        ' Nearest point of the disc of radius r about c in the plane of unit vectors u, v.
        Function MasCercanoDisco(ByVal p As PointType, ByVal c As PointType, ByVal u As PointType, ByVal v As PointType, ByVal r As Double) As PointType
            Dim w As PointType = Resta(p, c)
            Dim s As Double = Punto(w, u), t As Double = Punto(w, v)
            Dim rr As Double = System.Math.Sqrt(s * s + t * t)
            If rr > r Then s = s * r / rr : t = t * r / rr
            Return Suma(c, Suma(Escala(u, s), Escala(v, t)))
        End Function
        ' Plan distance from p (z = 0) to the plan projection of that disc: 0 when p lies under the
        ' disc, else the least plan distance to its rim, sampled every 2 degrees.
        Function DistPlantaDisco(ByVal p As PointType, ByVal c As PointType, ByVal u As PointType, ByVal v As PointType, ByVal r As Double) As Double
            Dim det As Double = u.x * v.y - u.y * v.x
            Dim dx As Double = p.x - c.x, dy As Double = p.y - c.y
            If System.Math.Abs(det) > 0.000000001 Then
                Dim s As Double = (dx * v.y - dy * v.x) / det
                Dim t As Double = (u.x * dy - u.y * dx) / det
                If s * s + t * t <= r * r Then Return 0
            End If
            Dim dmin As Double = Double.MaxValue
            Dim k As Integer
            For k = 0 To 179
                Dim ang As Double = k * System.Math.PI / 90
                Dim qx As Double = c.x + r * (System.Math.Cos(ang) * u.x + System.Math.Sin(ang) * v.x)
                Dim qy As Double = c.y + r * (System.Math.Cos(ang) * u.y + System.Math.Sin(ang) * v.y)
                dmin = System.Math.Min(dmin, System.Math.Sqrt((p.x - qx) ^ 2 + (p.y - qy) ^ 2))
            Next
            Return dmin
        End Function
        ' Nearest point of triangle (a, b, c) to p (Ericson, Real-Time Collision Detection, 5.1.5).
        Function MasCercanoTriangulo(ByVal p As PointType, ByVal a As PointType, ByVal b As PointType, ByVal c As PointType) As PointType
            Dim ab As PointType = Resta(b, a), ac As PointType = Resta(c, a), ap As PointType = Resta(p, a)
            Dim d1 As Double = Punto(ab, ap), d2 As Double = Punto(ac, ap)
            If d1 <= 0 And d2 <= 0 Then Return New PointType(a)
            Dim bp As PointType = Resta(p, b)
            Dim d3 As Double = Punto(ab, bp), d4 As Double = Punto(ac, bp)
            If d3 >= 0 And d4 <= d3 Then Return New PointType(b)
            Dim vc As Double = d1 * d4 - d3 * d2
            If vc <= 0 And d1 >= 0 And d3 <= 0 Then Return Suma(a, Escala(ab, d1 / (d1 - d3)))
            Dim cp As PointType = Resta(p, c)
            Dim d5 As Double = Punto(ab, cp), d6 As Double = Punto(ac, cp)
            If d6 >= 0 And d5 <= d6 Then Return New PointType(c)
            Dim vb As Double = d5 * d2 - d1 * d6
            If vb <= 0 And d2 >= 0 And d6 <= 0 Then Return Suma(a, Escala(ac, d2 / (d2 - d6)))
            Dim va As Double = d3 * d6 - d5 * d4
            If va <= 0 And (d4 - d3) >= 0 And (d5 - d6) >= 0 Then Return Suma(b, Escala(Resta(c, b), (d4 - d3) / ((d4 - d3) + (d5 - d6))))
            Dim den As Double = 1 / (va + vb + vc)
            Return Suma(a, Suma(Escala(ab, vb * den), Escala(ac, vc * den)))
        End Function
    End Module
End Namespace

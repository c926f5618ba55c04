Imports Crisis.Geometry
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions.Enumerations

''' <summary>
''' Issue 7: the source geometry the hazard run integrates over, and the run itself.
''' </summary>
Public Class RunTests

    ' A source of the given type through the given (lon, lat, depth) vertices.
    Private Shared Function Fuente(ByVal tipo As TipoSource, ByVal ParamArray v() As Double) As RegionSismo
        Dim R As New RegionSismo(0, 0)
        R.TipoFuente = tipo
        For i As Integer = 0 To v.Length - 1 Step 3
            R.Vertices.AddVertice(i \ 3 + 1, New PointType(v(i), v(i + 1), v(i + 2)))
        Next
        Return R
    End Function

    Private Shared Function SumaPesos(ByVal S As SubRecursiva) As Double
        Dim w As Double = 0
        For i As Integer = 1 To S.NumFocos
            w += S.Focos(i).Peso
        Next
        Return w
    End Function

    <Fact>
    Public Sub FociWeightsSumToOneAndRmaxLeavesFarPiecesOut()
        ' A 1 x 1 degree area source at 20 km depth, the site at its middle.
        Dim R As RegionSismo = Fuente(TipoSource.Area, -100, 17, 20, -99, 17, 20, -99, 18, 20, -100, 18, 20)
        Assert.Empty(R.Triangula())
        Dim site As PointType = New PointType(-99.5, 17.5, 0).KiloNormaliza(R.Vertices.Vertice(1))
        Dim S As New SubRecursiva()
        S.ObtieneFocos(R, site, 1000, 3, 11)
        Assert.True(S.NumFocos > 20)
        Assert.Equal(1.0, SumaPesos(S), 9)
        ' Near the site the pieces are small (DIST_MIN), far away they may be larger.
        For i As Integer = 1 To S.NumFocos
            Assert.Equal(20.0, S.Focos(i).SacaProf(site), 9)
        Next

        ' RMAX = 40 km keeps only foci within 40 km, so part of the weight is left out.
        S = New SubRecursiva()
        S.ObtieneFocos(R, site, 40, 3, 11)
        Assert.InRange(SumaPesos(S), 0.05, 0.95)
        For i As Integer = 1 To S.NumFocos
            Dim c As PointType = S.Focos(i).Centro
            Assert.True(System.Math.Sqrt((c.x - site.x) ^ 2 + (c.y - site.y) ^ 2 + c.z ^ 2) <= 40)
        Next

        ' Line and point sources.
        R = Fuente(TipoSource.Line, -100, 17, 10, -99, 17, 10, -99, 18, 10)
        Assert.Empty(R.Triangula())
        S = New SubRecursiva()
        S.ObtieneFocos(R, New PointType(-99.5, 17.2, 0).KiloNormaliza(R.Vertices.Vertice(1)), 1000, 3, 5)
        Assert.True(S.NumFocos > 4)
        Assert.Equal(1.0, SumaPesos(S), 9)
        R = Fuente(TipoSource.Point, -100, 17, 10, -99, 17, 10, -99, 18, 10, -100, 18, 10)
        Assert.Empty(R.Triangula())
        Assert.Equal(4.0, R.Area)
        S = New SubRecursiva()
        S.ObtieneFocos(R, New PointType(-100, 17, 0).KiloNormaliza(R.Vertices.Vertice(1)), 1000, 3, 5)
        Assert.Equal(4, S.NumFocos)
        Assert.Equal(1.0, SumaPesos(S), 12)
    End Sub

    <Fact>
    Public Sub TriangulaSplitsConcavePolygonsAndRejectsCrossingSides()
        ' An L-shaped (concave) source of 6 vertices on the equator: 3 unit squares of 1 degree.
        Dim R As RegionSismo = Fuente(TipoSource.Area, 0, 0, 0, 2, 0, 0, 2, 1, 0, 1, 1, 0, 1, 2, 0, 0, 2, 0)
        Assert.Empty(R.Triangula())
        Dim km As Double = New PointType(1, 0, 0).KiloNormaliza(New PointType(0, 0, 0)).x
        Assert.Equal(3 * km * km, R.Area, 6)
        Dim suma As Double = 0
        For u As Integer = 1 To R.Vertices.Nver - 2
            Dim T As Triangulo = R.TriKN(u)
            suma += System.Math.Abs((T.V2.x - T.V1.x) * (T.V3.y - T.V1.y) - (T.V3.x - T.V1.x) * (T.V2.y - T.V1.y)) / 2
        Next
        Assert.Equal(R.Area, suma, 6)
        ' The reflex corner (1, 1) lies in no triangle's interior: the point (1.5, 1.5) is outside.
        Dim p As PointType = New PointType(1.5, 1.5, 0).KiloNormaliza(New PointType(0, 0, 0))
        For u As Integer = 1 To 4
            Assert.False(R.TriKN(u).InsideTriangulo(p))
        Next

        Dim X As RegionSismo = Fuente(TipoSource.Area, 0, 0, 0, 1, 1, 0, 1, 0, 0, 0, 1, 0)
        Assert.Single(X.Triangula())
        Assert.Single(Fuente(TipoSource.Line, 0, 0, 0).Triangula())
    End Sub

    <Fact>
    Public Sub RuptureDistancesFollowTheDistanceType()
        ' Horizontal area source at 10 km depth, 1 x 1 degree on the equator; the site lies 30 km
        ' east of its east edge, level with its middle.
        Dim R As RegionSismo = Fuente(TipoSource.Area, 0, 0, 10, 1, 0, 10, 1, 1, 10, 0, 1, 10)
        Assert.Empty(R.Triangula())
        Dim km As Double = New PointType(1, 0, 0).KiloNormaliza(New PointType(0, 0, 0)).x
        Dim site As New PointType(km + 30, km / 2, 0)
        Dim F As ParamJB = R.SacaPosDistFocalMinima(site)
        Assert.Equal(km, F.Centro.x, 6)
        Assert.Equal(km / 2, F.Centro.y, 6)
        Assert.Equal(10.0, F.SacaProf(site), 9)
        ' Rupture radius K1·exp(K2·M) = 5·exp(0) = 5 km.
        Assert.Equal(System.Math.Sqrt(1000), F.SacaRDCalaca(TipoSource.Area, 5, 0, TipoDistancia.ESFERICA, site, 7, TipoDistancia.JOYNER_BOORE, False), 6)
        Assert.Equal(25.0, F.DistDesagrega, 2)
        Assert.Equal(30.0, F.SacaRDCalaca(TipoSource.Area, 5, 0, TipoDistancia.EPICENTRAL, site, 7, TipoDistancia.ESFERICA, False), 6)
        Assert.Equal(System.Math.Sqrt(725), F.SacaRDCalaca(TipoSource.Area, 5, 0, TipoDistancia.RUPTURA, site, 7, TipoDistancia.ESFERICA, False), 6)
        ' The rupture grows with magnitude: radius 5·exp(0.5·4) reaches past the site in plan (M = 4).
        Assert.Equal(0.0, F.SacaRDCalaca(TipoSource.Area, 5, 0.5, TipoDistancia.JOYNER_BOORE, site, 4, TipoDistancia.ESFERICA, False), 6)

        ' A line source along x at 10 km depth: a 20 km rupture about the focus.
        Dim L As New ParamJB(New Triangulo(New PointType(0, 0, 10), New PointType(1, 0, 10), New PointType(0, 1, 10)).SacaVectoresUnitarios(), New PointType(0, 0, 10), 0, 0, 0, 1)
        Dim s2 As New PointType(40, 0, 0)
        Assert.Equal(System.Math.Sqrt(900 + 100), L.SacaRDCalaca(TipoSource.Line, 20, 0, TipoDistancia.RUPTURA, s2, 6, TipoDistancia.ESFERICA, False), 6)
        Assert.Equal(System.Math.Sqrt(1600 + 100), L.DistDesagrega, 6)
        ' A point source has no extent.
        Assert.Equal(System.Math.Sqrt(1600 + 100), L.SacaRDCalaca(TipoSource.Point, 20, 0, TipoDistancia.RUPTURA, s2, 6, TipoDistancia.ESFERICA, False), 6)
    End Sub

    <Fact>
    Public Sub PreferredModelIsThatOfTheSpecialPolygonHoldingTheSite()
        Dim R As RegionSismo = Fuente(TipoSource.Area, 0, 0, 0, 2, 0, 0, 2, 2, 0)
        R.Imo(0) = 1
        R.RedimPoligonos(1)
        R.Imo(1) = 3
        For Each v As Double() In {New Double() {1, 1}, New Double() {3, 1}, New Double() {3, 3}, New Double() {1, 3}}
            R.PolAte(1).AddVertice(R.PolAte(1).Nver + 1, New PointType(v(0), v(1), 0))
        Next
        Assert.Equal(3, R.GetPreferredModel(New PointType(2, 2, 0)))
        Assert.Equal(1, R.GetPreferredModel(New PointType(0.5, 0.5, 0)))
    End Sub
End Class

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
    ' A one-site model: one Poisson point source 10 km deep at (-99, 17), the site at (-99, 17.5),
    ' one period, three intensity levels (10, 31.6, 100 gal), every output file on, and a table
    ' whose median is 1000 / R gal at any magnitude with sigma 0.5 (ln units).
    Private Shared Function Modelo(ByVal dir As String) As String
        System.IO.Directory.CreateDirectory(dir)
        Dim atn As String = System.IO.Path.Combine(dir, "T.atn")
        System.IO.File.WriteAllText(atn, "test" & vbLf & "2, 4, 4" & vbLf & "2, 0, 6.907755" & vbLf & "1, 0" & vbLf &
                                    "0.1, 0.5, 0, 0" & vbLf & "1000, 1" & vbLf & "1000, 1" & vbLf)
        Dim dat As String = System.IO.Path.Combine(dir, "ONE.DAT")
        System.IO.File.WriteAllText(dat, String.Join(vbLf, {"[CRISIS2007 format. Be careful when editing this file by hand]",
            "1,1,1,1,1,0,1,1", "One source", "1,1,1,3", "0.1,10,100,gal", "500,3,11,100,200,500,1000,5000,0",
            "-99,17.5,0.5,0.5,1,1", "0", atn, "Point", "1,2,1,True,0.003809254,1.151293", "1", "-99,17,10",
            "2,2,0,7,0,7,4.5,7", "0", "Empty", "Empty"}) & vbLf)
        For I As Integer = 1 To Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI
            Crisis.Attenuation.Attenuation.ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
        CRISIS2007.Declaraciones.HM = New HazardModel
        CRISIS2007.Declaraciones.HM.SetDataFile(dat)
        Assert.Equal(0, UBound(CRISIS2007.Declaraciones.HM.LeeDatos()))
        Return System.IO.Path.Combine(dir, "ONE")
    End Function

    Private Shared Function Corre(ByVal lbl As Label) As Integer
        Return CRISIS2007.CRISISVB.CRISISVB6(New ProgressBar, New ProgressBar, New Label, lbl, New Label, New Label)
    End Function

    <Fact>
    Public Sub RunGivesTheHandRateAndDisaggregationAddsUpToIt()
        Dim b As String = Modelo(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "crisis_issue7_run"))
        Assert.Equal(1, Corre(New Label))
        ' Hand rate: lambda0 · P(ln A > ln a) with ln A ~ N(ln(1000 / R), 0.5), since the magnitude
        ' density integrates to 1; R is the focal distance to the single point.
        Dim site As PointType = New PointType(-99, 17.5, 0).KiloNormaliza(New PointType(-99, 17, 10))
        Dim R As Double = System.Math.Sqrt(site.x ^ 2 + site.y ^ 2 + 100)
        Dim gra() As String = System.IO.File.ReadAllLines(b & ".gra")
        Dim filas As New List(Of Double())
        For i As Integer = 7 To gra.Length - 1
            Dim c() As String = gra(i).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If c.Length = 3 AndAlso IsNumeric(c(0)) Then filas.Add({Val(c(0)), Val(c(1))})
        Next
        Assert.Equal(3, filas.Count)
        For Each f As Double() In filas
            Dim esperado As Double = 2 * (1 - ERN.RandomFunctions.VariableAleatoria.FNorAc((System.Math.Log(f(0)) - System.Math.Log(1000 / R)) / 0.5))
            Assert.Equal(esperado, f(1), 3)
        Next
        ' Every .des block (one per level) adds up to the rate of its level.
        Dim des() As String = System.IO.File.ReadAllLines(b & ".des")
        Dim nivel As Integer = -1
        Dim suma(3) As Double
        For i As Integer = 0 To des.Length - 1
            If des(i).StartsWith("INTENSITY ") Then
                nivel = CInt(Mid(des(i), 18, 3))
                For k As Integer = i + 2 To i + 1 + HazardModel.NmDes
                    For j As Integer = 1 To HazardModel.NrDes
                        suma(nivel) += Val(Mid(des(k), 12 + (j - 1) * 11, 11))
                    Next
                Next
            End If
        Next
        For n As Integer = 1 To 3
            Assert.Equal(filas(n - 1)(1), suma(n), 3)
        Next
        For Each ext As String In {".res", ".map", ".fue", ".eps", ".smx", ".B1"}
            Assert.True(System.IO.File.Exists(b & ext), ext)
        Next
        ' The same run from the Validate screen leaves Save usable afterwards.
        Using v As New CRISIS2007.Validar
            v.Show()
            Application.DoEvents()
            v.CmdRun.PerformClick()
            Assert.True(v.GroupSuccess.Visible)
            Assert.True(v.cmdSave.Enabled)
        End Using

        ' A stop request during the run (the distances label changes once per source) ends it with 9.
        Dim lbl As New Label
        AddHandler lbl.TextChanged, Sub() CRISIS2007.Declaraciones.MATAR_CRISIS = True
        Assert.Equal(9, Corre(lbl))
    End Sub
End Class

Imports Crisis.Geometry
Imports Crisis.GeneralFunctions
Imports ERN.RandomFunctions

Public Class LibraryTests
    <Fact>
    Public Sub SimpsonAndMagnitudeDensity()
        ' Simpson is exact on a cubic: integral of x^3 over [0, 2] = 4, with 21 nodes.
        Dim n As Integer = 21, h As Double = 2 / (n - 1)
        Dim f(n) As Double, m(n, 2) As Double
        For i = 1 To n
            f(i) = ((i - 1) * h) ^ 3
            m(i, 2) = f(i)
        Next
        Assert.Equal(4.0, Crisis.Math.Math.SimpsonTercioVector(f, n, h), 10)
        Assert.Equal(4.0, Crisis.Math.Math.SimpsonTercioMatriz(m, 2, n, h), 10)
        ' An even node count still integrates the whole range (x^3 over [0, 1.9]).
        Assert.Equal(1.9 ^ 4 / 4, Crisis.Math.Math.SimpsonTercioVector(f, n - 1, h), 3)

        ' The truncated exponential density integrates to 1 between M0 and Mu, and the
        ' disaggregation bins (limits beyond the grid included) add up to the same total.
        Dim M0 As Double = 4.5, Mu As Double = 8, beta As Double = 2.0
        Dim dm As Double = (Mu - M0) / (n - 1)
        For i = 1 To n
            f(i) = Crisis.Math.Math.PM(M0 + (i - 1) * dm, M0, beta, Mu)
        Next
        Dim total As Double = Crisis.Math.Math.SimpsonTercioVector(f, n, dm)
        Assert.Equal(1.0, total, 3)
        Dim suma As Double = 0
        For b = 0 To 4
            suma += Crisis.Math.Math.CalContriV(4.0 + b, 5.0 + b, f, M0, dm, n)
        Next
        Assert.Equal(total, suma, 10)
        Assert.Equal(1 - Math.Exp(-beta * 0.5), Crisis.Math.Math.CalContriV(3, 5, f, M0, dm, n) * (1 - Math.Exp(-beta * (Mu - M0))), 3)
    End Sub

    <Fact>
    Public Sub LognormalAndTruncatedVariable()
        Dim v As New VariableAleatoria(TipoDistribucion.LogNormal)
        v.Central = 0.2 : v.Dispersion = 0.6
        Dim a1 As Double = 0.2 * Math.Exp(0.6)
        Assert.Equal(0.5, v.ProbEx(0.2), 12)
        Assert.Equal(0.158655253931457, v.ProbEx(a1), 9)
        Assert.Equal(1.0, v.ProbEx(0.0), 12)
        Assert.Equal(a1, v.InverseCDF(0.841344746068543), 8)
        Assert.Equal(0.05, VariableAleatoria.FNorAc(VariableAleatoria.FNorInv(0.05)), 12)
        Assert.Equal(1.0, VariableAleatoria.FNorAc(-5) / 2.86651571879194E-07, 9)

        ' Truncated at median * exp(sigma), renormalised over [0, Xmax].
        v.Xmin = 0 : v.Xmax = a1 : v.Truncada = True
        Dim masa As Double = 0.841344746068543
        Assert.Equal((0.5 - 0.158655253931457) / masa, v.ProbEx(0.2), 9)
        Assert.Equal(0.0, v.ProbEx(a1 * 1.01))
        Assert.Equal(0.2, v.InverseCDF(0.5 / masa), 8)
        Assert.Equal(a1, v.InverseCDF(1.0), 8)

        ' Standard normal as the .eps header uses it, and the percentile columns of the run.
        Dim z As New VariableAleatoria(TipoDistribucion.Normal)
        z.Central = 0 : z.Dispersion = 1
        Dim pct() As Double = CRISIS2007.CRISISVB.PercentilesDeCalculo()
        Assert.Equal(1.5, z.InverseCDF(pct(4)), 9)
        Assert.Equal(0.1, CRISIS2007.CRISISVB.ProbConPercentil(0.3, 0.8), 12)
        Assert.Equal(0.0, CRISIS2007.CRISISVB.ProbConPercentil(0.1, 0.8))
    End Sub

    <Fact>
    Public Sub HazardCurveInterpolationFlags()
        ' Rates 0.1, 0.01, 0.001, 0 at intensities 0.1, 0.2, 0.4, 0.8 (x = ln intensity).
        Dim x() As Double = {0, Math.Log(0.1), Math.Log(0.2), Math.Log(0.4), Math.Log(0.8)}
        Dim y() As Double = {0, 0.1, 0.01, 0.001, 0}
        Dim flag As Integer
        Assert.Equal(Math.Sqrt(0.02), Interpolation.AInterpola(x, y, 4, Math.Sqrt(0.001), flag), 10)
        Assert.Equal(0, flag)
        Assert.Equal(0.4 * Math.Sqrt(2), Interpolation.AInterpola(x, y, 4, 0.0005, flag), 10)
        Assert.Equal(0, flag)
        ' Above the first rate: log-log extension of the first segment.
        Assert.Equal(0.05, Interpolation.AInterpola(x, y, 4, 1.0, flag), 10)
        Assert.Equal(1, flag)
        ' Below the last rate of a curve that never reaches 0.
        Assert.Equal(0.8, Interpolation.AInterpola(x, y, 3, 0.0001, flag), 10)
        Assert.Equal(1, flag)
        Dim cero() As Double = {0, 0, 0, 0, 0}
        Interpolation.AInterpola(x, cero, 4, 0.002, flag)
        Assert.Equal(2, flag)
        ' Acte is the reverse: the rate at a fixed intensity.
        Assert.Equal(Math.Sqrt(0.001), Interpolation.Acte(x, y, 4, Math.Sqrt(0.02), flag), 10)
        Assert.Equal(0, flag)
        ' The curve screen's tooltip reader on log axes.
        Dim valid As Short
        Dim xi() As Double = {0, 0.1, 0.2, 0.4}
        Assert.Equal(Math.Sqrt(0.02), Interpolation.InterpolaSacaX(xi, y, 3, Math.Sqrt(0.001), True, True, valid), 10)
        Assert.Equal(0S, valid)
        Interpolation.InterpolaSacaY(xi, y, 3, 0.5, True, True, valid)
        Assert.Equal(1S, valid)
    End Sub

    <Fact>
    Public Sub KmNormalisationAndPolygons()
        Dim origen As New PointType(-100.0, 19.0, 0)
        Dim p As New PointType(-99.5, 19.8, 12)
        Dim km As PointType = p.KiloNormaliza(origen)
        Assert.Equal(0.8 * 111.19, km.y, 1)
        Assert.Equal(12.0, km.z)
        Dim back As PointType = km.DesKiloNormaliza(origen)
        Assert.Equal(p.x, back.x, 10)
        Assert.Equal(p.y, back.y, 10)
        Assert.Equal(Math.Sqrt(km.x ^ 2 + km.y ^ 2), PointType.DistanceKm(origen, p), 0)

        ' A concave polygon grown from New Poligono(0), as the screens and the shape import do.
        Dim pol As New Poligono(0)
        Dim v(,) As Double = {{0, 0}, {4, 0}, {4, 4}, {2, 1}, {0, 4}}
        For i = 0 To 4
            pol.AddVertice(i + 1, New PointType(v(i, 0), v(i, 1), 0))
        Next
        Assert.Equal(5, pol.Nver)
        Assert.True(pol.InsidePol(New PointType(1, 0.5, 0)))
        Assert.False(pol.InsidePol(New PointType(2, 3, 0)))
        Assert.False(pol.InsidePol(New PointType(5, 1, 0)))
        Dim pols() As Poligono = {Nothing, New Poligono(3), pol}
        Assert.Equal(2, Poligono.InsideArrayOfPolygons(New PointType(3.5, 3, 0), pols, False))
        Assert.True(Poligono.InsideArrayOfPolygons(New PointType(2, 3, 0), pols, False) < 0)

        ' Triangle plane depth: z = 10 + x, so (2, 1) lies at depth 12.
        Dim t As New Triangulo(New PointType(0, 0, 10), New PointType(4, 0, 14), New PointType(0, 4, 10))
        Assert.True(t.InsideTriangulo(New PointType(2, 1, 0)))
        Assert.False(t.InsideTriangulo(New PointType(3, 3, 0)))
        Assert.Equal(12.0, t.CalculaH(2, 1), 10)
    End Sub

    <Fact>
    Public Sub ResultTextFormats()
        Assert.Equal("   1.23E+02", Text.NumberRightJustified(123.456, "scientific", 11))
        Assert.Equal("   12", Text.NumberRightJustified(12.3, "#0", 5))
        Assert.Equal("C:\data.v2\model", Text.QuitaExtension("C:\data.v2\model.dat"))
        Assert.Equal("C:\data.v2\model", Text.QuitaExtension("C:\data.v2\model"))
    End Sub
End Class

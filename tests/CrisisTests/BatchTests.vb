Imports System.IO
Imports System.Reflection
Imports Crisis.GeneralClasses
Imports Crisis.Attenuation.Attenuation

''' <summary>
''' Batch runs (frmBatch) and hazard from an earthquake catalogue (frmCatalogo).
''' </summary>
Public Class BatchTests
    Private Shared Function Carpeta(ByVal nombre As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "crisis14_" & nombre)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function Llama(ByVal forma As Object, ByVal metodo As String, ByVal ParamArray args() As Object) As Object
        Return forma.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(forma, args)
    End Function

    ' A .gra of one site and one period with two ordinates: 7 banner lines, the site line, the
    ' period label, then "intensity  mean  variance" lines.
    Private Shared Sub EscribeGra(ByVal arch As String, ByVal filas As String())
        Dim l As New List(Of String)
        For i As Integer = 1 To 7
            l.Add(" banner " & i)
        Next
        l.Add(" -99.0000  19.0000")
        l.Add("  INTENSITY 1")
        l.AddRange(filas)
        File.WriteAllLines(arch, l.ToArray())
    End Sub

    <Fact>
    Public Sub LogicTreeCombinationOfTwoBranchesGivesMixtureMeanVarianceAndMedian()
        Dim d As String = Carpeta("lt")
        EscribeGra(Path.Combine(d, "b1.gra"), {"1.0E-01  1.0E+00  0.0E+00", "2.0E-01  5.0E-01  1.0E-02"})
        EscribeGra(Path.Combine(d, "b2.gra"), {"1.0E-01  3.0E+00  0.0E+00", "2.0E-01  1.5E+00  3.0E-02"})
        CRISIS2007.HM = New HazardModel
        CRISIS2007.HM.MALLA.Nla = 1
        CRISIS2007.HM.MALLA.Nlo = 1
        CRISIS2007.HM.NT = 1
        Ordenadas.NA = 2
        Dim salida As String = Path.Combine(d, "comb.gra")
        Using f As New CRISIS2007.frmBatch
            Dim res = Llama(f, "LogicTreeCombination", salida, New String() {"", Path.Combine(d, "b1.DAT"), Path.Combine(d, "b2.DAT")}, New Double() {0, 0.25, 0.75})
            Assert.Equal("", res)
        End Using
        Dim lineas() As String = File.ReadAllLines(salida)
        Assert.Equal(11, lineas.Length)
        Assert.Equal(" banner 1", lineas(0))
        Assert.Equal("INTENSITY 1", lineas(8))
        ' Weights 0.25/0.75. Row 1: means 1 and 3 -> Mu = 2.5, E[m2] = 0.25*1 + 0.75*9 = 7,
        ' Var = 7 - 6.25 = 0.75. Row 2: Mu = 0.125 + 1.125 = 1.25, E[m2] = 0.25*0.26 + 0.75*2.28
        ' = 1.775, Var = 1.775 - 1.5625 = 0.2125. Median = Mu/sqrt(1 + Var/Mu^2).
        Dim c1() As Double = Array.ConvertAll(lineas(9).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture))
        Dim c2() As Double = Array.ConvertAll(lineas(10).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture))
        Assert.Equal(8, c1.Length)
        Assert.Equal(0.1, c1(0), 6)
        Assert.Equal(2.5, c1(1), 4)
        Assert.Equal(0.75, c1(2), 4)
        Assert.Equal(2.5 / Math.Sqrt(1.12), c1(5), 4)
        Assert.Equal(1.25, c2(1), 4)
        Assert.Equal(0.2125, c2(2), 4)
        Assert.Equal(1.25 / Math.Sqrt(1 + 0.2125 / 1.5625), c2(5), 4)
        ' The percentiles bracket the median: 5% < 16% < 50% < 84% < 95%.
        Assert.True(c1(3) < c1(4) And c1(4) < c1(5) And c1(5) < c1(6) And c1(6) < c1(7))
    End Sub
End Class

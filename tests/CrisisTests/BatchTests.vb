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
        EscribeGra(Path.Combine(d, "b1.gra"), {"1.0E-01  1.0E+00  0.0E+00", "2.0E-01  5.0E-01  1.0E-02", "3.0E-01  0.0E+00  0.0E+00"})
        EscribeGra(Path.Combine(d, "b2.gra"), {"1.0E-01  3.0E+00  0.0E+00", "2.0E-01  1.5E+00  3.0E-02", "3.0E-01  0.0E+00  0.0E+00"})
        CRISIS2007.HM = New HazardModel
        CRISIS2007.HM.MALLA.Nla = 1
        CRISIS2007.HM.MALLA.Nlo = 1
        CRISIS2007.HM.NT = 1
        Ordenadas.NA = 3
        Dim salida As String = Path.Combine(d, "comb.gra")
        Using f As New CRISIS2007.frmBatch
            ' A missing branch fails with a message and leaves b1.gra closed for the next combination.
            Dim fallo = Llama(f, "LogicTreeCombination", salida, New String() {"", Path.Combine(d, "b1.DAT"), Path.Combine(d, "nothere.DAT")}, New Double() {0, 0.25, 0.75})
            Assert.StartsWith("Errors while computing logic-tree combination: Could not find file", CStr(fallo))
            Dim res = Llama(f, "LogicTreeCombination", salida, New String() {"", Path.Combine(d, "b1.DAT"), Path.Combine(d, "b2.DAT")}, New Double() {0, 0.25, 0.75})
            Assert.Equal("", res)
        End Using
        Dim lineas() As String = File.ReadAllLines(salida)
        Assert.Equal(12, lineas.Length)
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
        ' Every branch at zero rate: the median and the percentiles are 0 too.
        Dim c3() As Double = Array.ConvertAll(lineas(11).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture))
        Assert.Equal(New Double() {0, 0, 0, 0, 0}, c3.Skip(3).ToArray())
    End Sub

    <Fact>
    Public Sub CatalogueRateAtOneSiteIsWeightTimesExceedanceAndBadModelIsReported()
        Dim d As String = Carpeta("cat")
        ' Median 100 at 10 km and 10 at 100 km for both magnitudes, so 1000/R in between;
        ' sigma of ln 0.5; rupture distance (hypocentral for a point event).
        File.WriteAllLines(Path.Combine(d, "t.atn"), {"test table", "2, 5, 1", "2, 2.302585093, 2.302585093", "1, 3", "0.01, 0.5, 0, 0", "100, 10", "100, 10"})
        ' Two events over 2 years: the second names model 3, which does not exist.
        File.WriteAllLines(Path.Combine(d, "ev.cat"), {"2, 2", "0, 0, 10, 6.0, 1", "0, 0, 20, 6.5, 3"})
        CRISIS2007.HM = New HazardModel
        With CRISIS2007.HM
            .SetDataFile(Path.Combine(d, "modelo.DAT"))
            .NT = 1
            ReDim .Ospec(1)
            .Ospec(1) = New Ordenadas With {.T = 0.01, .Amin = 10, .Amax = 30, .Unidades = "gal"}
            .MALLA.Loi = 0 : .MALLA.Lai = 0.5 : .MALLA.Dlo = 0.1 : .MALLA.Dla = 0.1
            .MALLA.Nlo = 1 : .MALLA.Nla = 1
            .Nmod = 1
            ReDim .AttMod(1)
            .AttMod(1) = New ModeloAtenuacion With {.NombreModelo = Path.Combine(d, "t.atn")}
        End With
        Ordenadas.NA = 2
        Dim mensajes As New List(Of String)
        Using f As New CRISIS2007.frmCatalogo
            f.Show()
            f.txtCatalogo.Text = Path.Combine(d, "ev.cat")
            f.txtPert.Text = "0"
            f.cmdHazard.PerformClick()
            For Each m As Object In f.ListBox1.Items
                mensajes.Add(CStr(m))
            Next
        End Using
        Assert.True(mensajes.Contains("Attenuation model for event 2 does not exist"), String.Join(" | ", mensajes))
        ' Site 0.5 deg north of the event: 55.5975 km, depth floored to 15 km, R = 57.5854 km,
        ' median 1000/R = 17.3655; rate = 1/2 * P(ln I > ln a) = 0.5*(1 - Phi(ln(a/17.3655)/0.5)).
        Dim b() As Byte = File.ReadAllBytes(Path.Combine(d, "modelo.B1"))
        Assert.True(b.Length = 8, String.Join(" | ", mensajes))
        Assert.Equal(0.4325803, BitConverter.ToSingle(b, 0), 4)
        Assert.Equal(0.0685521, BitConverter.ToSingle(b, 4), 4)
    End Sub

    ' Two branches of a one-source model on a 2-site grid whose reducing polygon holds only the
    ' first site, with a built-in attenuation model; the second doubles the source's rate. The batch file names them relative to its folder,
    ' with their weights.
    Private Shared Function PreparaLote(ByVal d As String) As String
        ' The built-in attenuation models are set up by the main window's Load.
        For k As Integer = 1 To ModeloAtenuacion.NUM_MODBI
            ModeloAtenuacion.MODBI(k).Initialize(k)
        Next
        Dim modelo As String() = {"[CRISIS2007 format. Be careful when editing this file by hand]", "1,1,0,0,0,0,0,0", "Batch test", "1,1,1,5",
            "0.1,1,1000,gal", "200,3,11,100,200,500,1000,5000", "-100,17,0.5,0.5,2,1", "1", "4", "-100.2,16.8", "-99.8,16.8", "-99.8,17.2", "-100.2,17.2", "BUILT-INGarcia 2005", "3,0,1",
            "Fuente", "1,0,1,True,0.003809254,1.151293", "4", "-100.5,16.5,20", "-99.5,16.5,20", "-99.5,17.5,20", "-100.5,17.5,20",
            "1.0,2.0,0.1,7.5,0.1,7.2,4.5", "0", "Empty", "Empty"}
        File.WriteAllLines(Path.Combine(d, "b1.DAT"), modelo)
        modelo(22) = "2.0,2.0,0.1,7.5,0.1,7.2,4.5"
        File.WriteAllLines(Path.Combine(d, "b2.DAT"), modelo)
        File.WriteAllLines(Path.Combine(d, "lote.txt"), {"b1.DAT, 0.4", "", "b2.DAT, 0.6"})
        CRISIS2007.HM = New HazardModel
        CRISIS2007.HM.SetBatchFile(Path.Combine(d, "lote.txt"))
        Return Path.Combine(d, "lote.txt")
    End Function

    Private Shared Function Corre(ByVal arbol As Boolean, Optional ByVal reloj As Timer = Nothing) As List(Of String)
        Dim log As New List(Of String)
        Using f As New CRISIS2007.frmBatch
            f.Show()
            f.chkLogicTree.Checked = arbol
            If reloj IsNot Nothing Then reloj.Start()
            f.cmdRun.PerformClick()
            If reloj IsNot Nothing Then reloj.Stop()
            For Each m As Object In f.listErrores.Items
                log.Add("E: " & CStr(m))
            Next
            For Each m As Object In f.ListLog.Items
                log.Add(CStr(m))
            Next
            Assert.False(f.cmdRun.Enabled)
            Assert.True(f.cmdExit.Enabled)
        End Using
        Return log
    End Function

    <Fact>
    Public Sub BatchRunsBothFilesCombinesThemAndSkipsUpToDateResults()
        Dim d As String = Carpeta("lote")
        PreparaLote(d)
        Dim anterior As HazardModel = CRISIS2007.HM
        Dim log As List(Of String) = Corre(True)
        Assert.Same(anterior, CRISIS2007.HM)
        Assert.True(File.Exists(Path.Combine(d, "b1.gra")) And File.Exists(Path.Combine(d, "b2.gra")), String.Join(" | ", log))
        Assert.Equal(2, log.FindAll(Function(l) l.StartsWith("Finished")).Count)
        Assert.True(log.Exists(Function(l) l.StartsWith("Logic-tree combination written")), String.Join(" | ", log))
        ' Combined file: the branch banner, then per site inside the polygon its line and per period
        ' a label and NA rows of intensity, mean, variance and the five percentiles.
        Dim comb() As String = File.ReadAllLines(Path.Combine(d, "lote_LogicTree.gra"))
        Assert.Equal(7 + 1 + 1 + 5, comb.Length)
        Assert.Equal("INTENSITY 1", comb(8))
        Dim g1() As String = File.ReadAllLines(Path.Combine(d, "b1.gra"))
        Dim g2() As String = File.ReadAllLines(Path.Combine(d, "b2.gra"))
        Dim m1 As Double = Double.Parse(g1(9).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1), Globalization.CultureInfo.InvariantCulture)
        Dim m2 As Double = Double.Parse(g2(9).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1), Globalization.CultureInfo.InvariantCulture)
        Dim c() As String = comb(9).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(8, c.Length)
        Assert.Equal(0.4 * m1 + 0.6 * m2, Double.Parse(c(1), Globalization.CultureInfo.InvariantCulture), 4)
        Assert.True(m2 > m1)

        ' A second run finds both results newer than their data files and computes nothing.
        Dim hora As Date = File.GetLastWriteTime(Path.Combine(d, "b1.gra"))
        log = Corre(False)
        Assert.Equal(2, log.FindAll(Function(l) l.Contains("up to date")).Count)
        Assert.Equal(hora, File.GetLastWriteTime(Path.Combine(d, "b1.gra")))
    End Sub

    <Fact>
    Public Sub BatchStopsWhenCancelRaisesTheStopFlag()
        Dim d As String = Carpeta("alto")
        PreparaLote(d)
        ' Cancel's Yes sets MATAR_CRISIS; here a timer sets it while the first file runs.
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub() CRISIS2007.MATAR_CRISIS = True
        Dim log As List(Of String) = Corre(True, reloj)
        Assert.True(log.Exists(Function(l) l.StartsWith("Batch run cancelled")), String.Join(" | ", log))
        Assert.False(log.Exists(Function(l) l.StartsWith("Finished")))
        Assert.False(File.Exists(Path.Combine(d, "b1.gra")) Or File.Exists(Path.Combine(d, "b2.gra")))
        Assert.False(File.Exists(Path.Combine(d, "lote_LogicTree.gra")))
    End Sub

    <Fact>
    Public Sub BatchReportsMissingDataFileAndMissingBranchWeight()
        Dim d As String = Carpeta("falta")
        File.WriteAllLines(Path.Combine(d, "lote.txt"), {"falta.DAT"})
        CRISIS2007.HM = New HazardModel
        CRISIS2007.HM.SetBatchFile(Path.Combine(d, "lote.txt"))
        Dim log As List(Of String) = Corre(True)
        Assert.Contains("E: " & Path.Combine(d, "falta.DAT") & ": file does not exist", log)
        Assert.True(log.Exists(Function(l) l.StartsWith("Logic-tree combination not done")), String.Join(" | ", log))
        Assert.False(File.Exists(Path.Combine(d, "lote_LogicTree.gra")))
    End Sub
End Class

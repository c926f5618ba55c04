Imports CRISIS2007
Imports Crisis.Geometry
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports ERN.FileTypes
Imports ERN.FileTypes.Enumeraciones
Imports ERN.RandomFunctions
Imports ERN.HazardGrid
Imports ERN.MetadatosCAPRA

''' <summary>
''' Issue 13: the CAPRA screen (scenario AME files) on the example model, and the AME writers.
''' </summary>
<Collection("HM")>
Public Class CapraTests
    ''' <summary>
    ''' Folder of example inputs beside the test binaries. AbreEjemplo reads EXAMPLE1.DAT from here,
    ''' and the tsunami test takes its site list, topography grid and bathymetry grid from it.
    ''' </summary>
    Private Shared ReadOnly Ejemplo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example")
    ''' <summary>
    ''' Binding flags for reaching the forms' private instance members by reflection: click
    ''' handlers, the map field and the file dialog's controls.
    ''' </summary>
    Private Const Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>
    ''' The type initializer initializes each built-in attenuation model, from 1 through NUM_MODBI,
    ''' once before any test of the class runs.
    ''' </summary>
    Shared Sub New()
        For I As Integer = 1 To Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI
            Crisis.Attenuation.Attenuation.ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
    End Sub

    ' frmCAPRA shown over the example model, as Initial Tips writes it.
    Private Shared Function AbreEjemplo() As frmCAPRA
        ' Calls the Initial Tips handler by reflection with a Nothing sender, as the comment above
        ' describes, so the example files exist before they are read. The welcome form is disposed
        ' straight away.
        Using w As New frmWelcome
            GetType(frmWelcome).GetMethod("Cmdinitial_Click", Privado).Invoke(w, New Object() {Nothing, EventArgs.Empty})
        End Using
        ' Replaces the shared HM that frmCAPRA works on, so every test starts from a freshly read
        ' example rather than from a model left by an earlier test.
        HM = New HazardModel
        HM.SetDataFile(IO.Path.Combine(Ejemplo, "EXAMPLE1.DAT"))
        Dim errores() As String = HM.LeeDatos()
        ' LeeDatos puts its messages from index 1 onward, so an upper bound of 0 means a clean
        ' read. Otherwise the joined messages become the failure text.
        Assert.True(UBound(errores) = 0, Join(errores, vbCrLf))
        Dim f As New frmCAPRA
        ' The form is shown and messages are pumped so that its load-time handlers have run before
        ' the test fills its boxes. Each caller closes the form in a Finally block.
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Fills the boxes with the minimum magnitude, the magnitude count and the minimum size. The
    ''' one spacing d goes into both txtDX and txtDy.
    ''' </summary>
    Private Shared Sub Pon(ByVal f As frmCAPRA, ByVal Mmin As String, ByVal NM As String, ByVal tam As String, ByVal d As String)
        f.txtMmin.Text = Mmin : f.txtNM.Text = NM : f.txtTamMin.Text = tam : f.txtDX.Text = d : f.txtDy.Text = d
    End Sub

    ''' <summary>
    ''' Counts the log lines of List1 that start with the given text. Callers must spell the prefix
    ''' exactly as the program logs it, for example "secenario" and "Sucessful".
    ''' </summary>
    Private Shared Function Registro(ByVal f As frmCAPRA, ByVal empieza As String) As Integer
        Dim n As Integer = 0
        For Each o As Object In f.List1.Items
            If CStr(o).StartsWith(empieza) Then n += 1
        Next
        Return n
    End Function

    ' Value of "clave=" in the AME's lines (the first one), and the lines that start with a prefix.
    Private Shared Function Valor(ByVal l() As String, ByVal clave As String) As String
        ' Array.Find returns Nothing when no line has the key, so a missing key fails with a
        ' NullReferenceException. For the line "FORMAT=NORMAL" and the key "FORMAT", Substring(7)
        ' gives "NORMAL".
        Return Array.Find(l, Function(s) s.StartsWith(clave & "=")).Substring(clave.Length + 1)
    End Function
    Private Shared Function Cuenta(ByVal l() As String, ByVal prefijo As String) As Integer
        ' Matches on the prefix only, so "[SCENARIO " counts every scenario header whatever its
        ' number.
        Return Array.FindAll(l, Function(s) s.StartsWith(prefijo)).Length
    End Function

    ' Closes each message box (or dialog) shown while accion runs, after passing it to trata.
    Private Shared Sub ConDialogo(ByVal accion As Action, ByVal trata As Action(Of Form))
        ' A WinForms timer ticks on the UI thread, so it only fires while accion is pumping
        ' messages, as a modal dialog's own loop does. The timer polls every 200 ms.
        Dim reloj As New Timer With {.Interval = 200}
        AddHandler reloj.Tick, Sub()
                                   For Each d As Form In Application.OpenForms
                                       ' Only a modal form counts. The timer stops while trata
                                       ' runs, so a nested message loop does not deliver another
                                       ' tick for the same dialog, and restarts afterwards to
                                       ' catch the next dialog.
                                       If d.Modal Then
                                           reloj.Stop()
                                           trata(d)
                                           reloj.Start()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            ' The timer is stopped in Finally, so no tick outlives the action even if the action
            ' throws.
            reloj.Stop()
        End Try
    End Sub

    ' The texts a message box shows (Mono draws its message rather than using a label).
    Private Shared Function Textos(ByVal d As Form) As String
        ' Returns the caption, a "|", then the field's text, or an empty text when the dialog's
        ' type has no such field. Assert.Contains can therefore match either the caption or the
        ' message.
        Dim campo As Reflection.FieldInfo = d.GetType().GetField("msgbox_text", Privado)
        Return d.Text & "|" & If(campo Is Nothing, "", CStr(campo.GetValue(d)))
    End Function

    <Fact>
    Public Sub AmeFileWrittenAndReadBack()
        ' A unique temporary name keeps repeated runs from clashing. The same path is reused later
        ' for the linear file.
        Dim arch As String = IO.Path.Combine(IO.Path.GetTempPath(), "capra_" & Guid.NewGuid().ToString("N") & ".AME")
        Dim md As New MetaDatosCAPRA
        md.Title = "t" : md.Abstract = "line 1" & vbNewLine & "line 2" & vbNewLine
        md.NumInt = 1
        md.Intensidades(1) = New MDIntensidades With {.Descripcion = "PGA", .Unidades = "gal"}
        ' The bounds start inverted (west above east, south above north), so the written box
        ' becomes the extent of the scenario grids: west -100 and north 17.5.
        md.WestBound = 1.0E+20 : md.EastBound = -1.0E+20 : md.SouthBound = 1.0E+20 : md.NorthBound = -1.0E+20
        ' The scenario name contains a comma and "=". The Name line must keep it whole.
        Dim esc As New EscenarioNormal(1, 2, 0.0025, "A, M=7")
        For j As Integer = 1 To 2
            ' Each grid has 3 columns and 2 rows over x from -100 to -99 and y from 17 to 17.5.
            esc.mvarGrids(1, j) = New ModGRN(TipoVariable.Intensidad, 3, 2, -100, -99, 17, 17.5, 0, 0)
            For c As Integer = 1 To 3
                ' The values encode the moment, row and column: row 1 holds 10*j+c and row 2 holds
                ' 100*j+c. For j=2, column 3 of row 1 is 23 and column 1 of row 2 is 201, as
                ' checked after the read-back.
                esc.mvarGrids(1, j).SetZValue(c, 1, 10 * j + c)
                esc.mvarGrids(1, j).SetZValue(c, 2, 100 * j + c)
            Next
        Next
        ' One NaN cell checks that a missing value survives writing and reading.
        esc.mvarGrids(1, 2).SetZValue(2, 2, Double.NaN)
        Dim ame As New AMENormal(TipoAmenaza.Sismo, 1, 2, TipoDistribucion.Normal, TipoVariable.Intensidad, md)
        ame.OpenWrite(arch)
        ame.AddScenario(esc)
        ' The same scenario is added twice, so the file must report two scenarios and two headers.
        ame.AddScenario(esc)
        ' Close completes the file. The checks below expect "END" as the last line and no ".tmp"
        ' file left behind.
        ame.Close()
        Dim l() As String = IO.File.ReadAllLines(arch)
        Assert.Equal("AME", l(0))
        Assert.Equal("NORMAL", Valor(l, "FORMAT"))
        Assert.Equal("2", Valor(l, "Abstract"))
        Assert.Equal("line 2", l(Array.IndexOf(l, "Abstract=2") + 2))
        Assert.Equal("PGA|gal", Valor(l, "Intensity 1"))
        ' The inverted box of the metadata grows to the scenarios' grids.
        Assert.Equal(-100.0, CDbl(Valor(l, "WestBound")))
        Assert.Equal(17.5, CDbl(Valor(l, "NorthBound")))
        Assert.Equal("2", Valor(l, "NumScenarios"))
        Assert.Equal(2, Cuenta(l, "[SCENARIO "))
        Assert.Equal("A, M=7", Valor(l, "Name"))
        Assert.Equal(0.0025, CDbl(Valor(l, "Frequency")))
        ' The dispersion grid of the first scenario, read back as the Surfer grid it is.
        Dim k As Integer = Array.IndexOf(l, "Grid 1 2")
        Dim grd As String = arch & ".grd"
        IO.File.WriteAllLines(grd, l.Skip(k + 1).Take(7).ToArray())
        Dim g As New ModGRN(TipoVariable.Intensidad)
        g.ReadGRNFromFile(grd)
        Assert.Equal(3, g.NX) : Assert.Equal(2, g.NY)
        Assert.Equal(17.5, g.Ymax)
        ' 10*2+3 = 23, from the second grid's first row.
        Assert.Equal(23.0, g.Z(3, 1))
        Assert.Equal(201.0, g.Z(1, 2))
        Assert.True(Double.IsNaN(g.Z(2, 2)))
        Assert.Equal("END", l(l.Length - 1))
        Assert.False(IO.File.Exists(arch & ".tmp"))

        ' Points: each line x y and the values, intensity by intensity, moment by moment.
        Dim v(2, 1, 2) As Double
        ' v is indexed by point, intensity and moment. Point 2's line is therefore x, y, v(2,1,1),
        ' v(2,1,2), which gives "-99.8 16.9 -20 0.01".
        v(1, 1, 1) = 3.5 : v(1, 1, 2) = 0.25 : v(2, 1, 1) = -20 : v(2, 1, 2) = 0.01
        Dim lin As New AMELineal(1, 2, TipoAmenaza.Inundacion, TipoDistribucion.Station, New MetaDatosCAPRA)
        lin.OpenWrite(arch)
        lin.AddScenario(New EscenarioLineal(New Double() {0, -99.9, -99.8}, New Double() {0, 16.8, 16.9}, v, 2, 0.001, "T"))
        lin.Close()
        l = IO.File.ReadAllLines(arch)
        Assert.Equal("LINEAR", Valor(l, "FORMAT"))
        ' The hazard type is written by its enumeration name.
        Assert.Equal("Inundacion", Valor(l, "HazardType"))
        Assert.Equal("2", Valor(l, "NumPoints"))
        Assert.Equal("-99.8 16.9 -20 0.01", l(Array.IndexOf(l, "PointsPerSection=2") + 2))
        ' The west bound comes from the westernmost point, -99.9.
        Assert.Equal(-99.9, CDbl(Valor(l, "WestBound")))
    End Sub

    <Fact>
    Public Sub ComputeWritesNormalAndParametricAmeWithOneScenarioPerPieceAndMagnitude()
        Dim f As frmCAPRA = AbreEjemplo()
        Try
            ' The inputs are Mmin 7.5, two magnitudes, a minimum size of 300 and a spacing of 1 in
            ' both directions.
            Pon(f, "7.5", "2", "300", "1")
            f.optSismoNormal.Checked = True
            ' Choosing the normal option names the output after the data file with the suffix
            ' _Normal.
            Assert.EndsWith("EXAMPLE1_Normal.AME", f.txtAME.Text)
            f.cmdCompute.PerformClick()
            ' The compute run logs one "Grid for secenario" line per scenario, so n is the
            ' scenario count that the AME must repeat.
            Dim n As Integer = Registro(f, "Grid for secenario")
            Assert.True(n > 0)
            Assert.Contains(CStr(n) & " scenarios", f.List1.Items.Cast(Of Object).Select(Function(o) CStr(o)))
            Dim l() As String = IO.File.ReadAllLines(f.txtAME.Text)
            Assert.Equal(CStr(n), Valor(l, "NumScenarios"))
            Assert.Equal(n, Cuenta(l, "[SCENARIO "))
            ' Each scenario holds one grid per spectral ordinate for each of two moments, and
            ' every grid starts with "DSAA". With NT = 3, that is 6 grids per scenario.
            Assert.Equal(n * HM.NT * 2, Cuenta(l, "DSAA"))
            ' The first intensity is described by the example model's first period and its units.
            Assert.Equal("T=0.005|gal", Valor(l, "Intensity 1"))

            ' The parametric run overwrites the same file, because txtAME is not changed. Its
            ' scenario count must match the normal run.
            f.optSismoParametrico.Checked = True
            f.cmdCompute.PerformClick()
            l = IO.File.ReadAllLines(f.txtAME.Text)
            Assert.Equal("PARAMETRIC", Valor(l, "FORMAT"))
            Assert.Equal(CStr(n), Valor(l, "NumScenarios"))
            ' Substring(10) drops "Magnitude=", which is 10 characters. Since Mmin is 7.5, at
            ' least one scenario must have magnitude 7.5.
            Dim mags() As String = Array.FindAll(l, Function(s) s.StartsWith("Magnitude=")).Select(Function(s) s.Substring(10)).Distinct().ToArray()
            Assert.Contains("7.5", mags)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScenarioFrequenciesOfASourceSumToItsRateAboveMmin()
        Dim f As frmCAPRA = AbreEjemplo()
        Try
            ' Calls the private scenario generator directly with Mmin, the magnitude count NM and
            ' 150.0, and gets the scenario array back.
            Dim gen As Reflection.MethodInfo = GetType(frmCAPRA).GetMethod("GeneraEscenariosMultiples", Privado)
            ' Looks up a Poisson source and a characteristic source by name. FindIndex gives -1
            ' when no source has the name.
            Dim ip As Integer = Array.FindIndex(HM.Reg, Function(x) x IsNot Nothing AndAlso x.NombreReg = "Gro-Mich nuevo")
            Dim ic As Integer = Array.FindIndex(HM.Reg, Function(x) x IsNot Nothing AndAlso x.NombreReg = "Subducción_Michoacán")
            ' The cases are pairs of Mmin and NM: 6.9 lies below the characteristic M0 of 7, and
            ' 7.5 lies above it.
            For Each caso As Double() In {New Double() {6.9, 4}, New Double() {6.5, 1}, New Double() {7.5, 3}}
                Dim Mmin As Double = caso(0), NM As Integer = CInt(caso(1))
                Dim Esce() As EscenarioSismico = gen.Invoke(f, New Object() {Mmin, NM, 150.0})
                ' Per-source sums of annual frequency and counts of scenarios, indexed by source.
                ' The scenarios start at index 1.
                Dim suma(HM.Nreg) As Double, n(HM.Nreg) As Integer
                Dim mmax As Double = 0
                For i As Integer = 1 To UBound(Esce)
                    suma(Esce(i).RegionOrigen) += Esce(i).FrecuenciaAnual
                    n(Esce(i).RegionOrigen) += 1
                    If Esce(i).RegionOrigen = ic Then mmax = System.Math.Max(mmax, Esce(i).Magnitud)
                    ' The tolerance absorbs rounding when magnitudes are spread above Mmin.
                    Assert.True(Esce(i).Magnitud >= Mmin - 0.000000001)
                Next
                ' Characteristic: 1/EMt times the share of the normal (EMag 7.5, sMt 0.27) cut to
                ' [M0 = 7, Mu = 8.4] that lies above Mmin; all of it below M0.
                With HM.Reg(ic).DatCarac
                    ' Fu, F0 and Fm are standard normal CDF values at Mu, M0 and max(Mmin, M0).
                    ' The share of the truncated normal above Mmin is (Fu-Fm)/(Fu-F0). For Mmin
                    ' 6.9, Fm equals F0, the share is 1 and the sum is 1/EMt.
                    Dim Fu As Double = VariableAleatoria.FNorAc((.Mu - .EMag) / .sMt), F0 As Double = VariableAleatoria.FNorAc((.M0 - .EMag) / .sMt)
                    Dim Fm As Double = VariableAleatoria.FNorAc((System.Math.Max(Mmin, .M0) - .EMag) / .sMt)
                    Assert.Equal((Fu - Fm) / (Fu - F0) / .EMt, suma(ic), 9)
                    ' With several magnitudes the largest one reaches Mu. With a single magnitude
                    ' the only one is max(Mmin, M0).
                    Assert.Equal(If(NM > 1, .Mu, System.Math.Max(Mmin, .M0)), mmax, 9)
                End With
                ' Splits the source into pieces with the same size, 150, that the generator
                ' received. Each piece must yield NM scenarios.
                Dim Partes As New SubRecursiva
                Partes.ObtieneFocos(HM.Reg(ic), New PointType(0, 0, 0), 1.0E+30, 1.0E+30, 150)
                Assert.Equal(Partes.NumFocos * NM, n(ic))
                ' Poisson: Lambda0 times the run's magnitude density integrated above Mmin, over the
                ' Beta and Mu sets.
                Dim R As RegionSismo = HM.Reg(ip), esperado As Double = 0
                ' Simpson's rule with 2000 intervals over [max(Mmin, M0), Mu_j], using weights 1,
                ' 4, 2, ..., 4, 1 times h/3. Each Beta and Mu pair is weighted by the product of
                ' their weights, and pairs with Mu at or below the lower limit add nothing.
                For i As Integer = 1 To R.Nbeta
                    For j As Integer = 1 To R.NumMu
                        Dim a As Double = System.Math.Max(Mmin, R.DatPoiss.M0), b As Double = R.Mu(j).Value, h As Double = (b - a) / 2000
                        If b <= a Then Continue For
                        Dim s As Double = 0
                        For k As Integer = 0 To 2000
                            s += IIf(k = 0 Or k = 2000, 1, IIf(k Mod 2 = 1, 4, 2)) * Crisis.Math.Math.PM(a + k * h, R.DatPoiss.M0, R.Beta(i).Value, b)
                        Next
                        esperado += R.Beta(i).Weight * R.Mu(j).Weight * s * h / 3
                    Next
                Next
                ' Six decimal places allow for the error of the quadrature.
                Assert.Equal(R.DatPoiss.Lambda0 * esperado, suma(ip), 6)
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TsunamiOptionWritesLinearAmeEscListAndShapefile()
        Dim f As frmCAPRA = AbreEjemplo()
        Try
            Pon(f, "7.5", "2", "300", "1")
            f.optTsunami.Checked = True
            f.txtTsunamiList.Text = IO.Path.Combine(Ejemplo, "Acapulco.tsu")
            f.txtTopography.Text = IO.Path.Combine(Ejemplo, "Acapulco_topography.grd")
            f.txtBatimetry.Text = IO.Path.Combine(Ejemplo, "Pacific_bathymetry.grd")
            f.chkHypocenters.Checked = True
            f.txtNPPS.Text = "5"
            f.cmdCompute.PerformClick()
            Assert.Equal(1, Registro(f, "Sucessful scenario generation"))
            Dim n As Integer = Registro(f, "Grid for secenario")
            Assert.True(n > 0)
            Dim l() As String = IO.File.ReadAllLines(f.txtAME.Text)
            Assert.Equal("LINEAR", Valor(l, "FORMAT"))
            Assert.Equal(CStr(n), Valor(l, "NumScenarios"))
            ' The AME must list 15 points for every scenario.
            Assert.Equal(n, Cuenta(l, "NumPoints=15"))
            ' The .ESC list and the shapefile hold the same active scenarios.
            Dim esc() As String = IO.File.ReadAllLines(HM.NomSinExt & ".ESC")
            Assert.Equal(n + 1, esc.Length)
            Assert.True(Registro(f, "Warning: hypocenter") > 0)
            Assert.EndsWith(" " & n, esc(0).TrimEnd())
            Dim shp As New Shape
            ' The shapefile shares the data file's base name and holds one record per active
            ' scenario.
            Assert.True(shp.OpenRead(HM.NomSinExt))
            Assert.Equal(n, shp.NumRecords)
            ' A site list that does not exist comes back as the program's message.
            f.txtTsunamiList.Text = IO.Path.Combine(Ejemplo, "missing.tsu")
            Dim visto As String = ""
            ConDialogo(Sub() f.cmdCompute.PerformClick(), Sub(d)
                                                               visto = Textos(d)
                                                               d.Close()
                                                           End Sub)
            Assert.Contains("lectura de sitios", visto)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TsunamiScenarioOffTheBathymetryGetsNoHeightAndOneOnLandEndsItsSearch()
        Dim T As New Crisis.Tsunami.Tsunami
        ' Costa gets bounds 0 to 2, so the heights array has three entries, counting index 0.
        ReDim T.Costa(2)
        ' A new grid over x from -100 to -99 and y from 17 to 18 whose values start at zero. The
        ' hypocentre at (-90, 10) lies off it, so every height is 0.
        Dim B As New ModGRN(TipoVariable.Level, 3, 3, -100, -99, 17, 18, 0, 0)
        Dim A() As Double = T.CalculaAlturas(New Crisis.Tsunami.EscenarioTsunami(New PointType(-90, 10, 20), 8, 0.01, "far"), B)
        Assert.Equal(New Double() {0, 0, 0}, A)
        ' All land around the hypocentre: the nearest point found is the hypocentre itself.
        For c As Integer = 1 To 3
            For r As Integer = 1 To 3
                ' A level of 500 in every cell makes the whole grid land.
                B.SetZValue(c, r, 500)
            Next
        Next
        Dim P As PointType = T.GetCloserPoint(New PointType(-99.5, 17.5, 20), B)
        Assert.Equal(-99.5, P.x, 4) : Assert.Equal(17.5, P.y, 4)
        ' Land only to the south of the hypocentre: the coast is found there.
        Dim S As New ModGRN(TipoVariable.Level, 5, 5, -100, -99, 17, 18, 0, 0)
        For c As Integer = 1 To 5
            For r As Integer = 1 To 5
                ' The levels by row are 150, 50, -50, -150 and -250, so the zero crossing lies
                ' between rows 2 and 3. The point found must be south of 17.6 with a level near 0.
                S.SetZValue(c, r, (2.5 - r) * 100)
            Next
        Next
        P = T.GetCloserPoint(New PointType(-99.5, 17.6, 20), S)
        Assert.NotNull(P)
        Assert.True(P.y < 17.6 And System.Math.Abs(P.z) < 1)
        ' A hypocentre just north of the grid, sea inside the grid next to it and the coast found
        ' south of it: no height, as for any hypocentre off the grid.
        T.Costa(1) = New Crisis.Tsunami.SitioTsunami(New PointType(-99.5, 17.3, 0), New PointType(-99.5, 17.2, 0), 0, 1)
        T.Costa(2) = T.Costa(1)
        A = T.CalculaAlturas(New Crisis.Tsunami.EscenarioTsunami(New PointType(-99.5, 18.05, 20), 8, 0.01, "edge"), S)
        Assert.Equal(New Double() {0, 0, 0}, A)
    End Sub

    <Fact>
    Public Sub TsunamiSeaSlopeEndsAtTheGridEdge()
        ' Columns 1-2 are land all the way south; columns 3-5 descend southward to the grid edge.
        Dim B As New ModGRN(TipoVariable.Level, 5, 5, -100, -99, 17, 18, 0, 0)
        For c As Integer = 1 To 5
            For r As Integer = 1 To 5
                ' Columns 1 and 2 hold 10, which is land. Columns 3 to 5 hold (r-3)*100, which
                ' gives -200 at row 1, the southern edge.
                B.SetZValue(c, r, If(c <= 2, 10, (r - 3) * 100))
            Next
        Next
        Dim T As New Crisis.Tsunami.Tsunami
        ReDim T.Costa(2)
        T.Costa(1) = New Crisis.Tsunami.SitioTsunami(New PointType(-100, 17.5, 0), New PointType(-100, 17.75, 0), 0, 1)
        T.Costa(2) = New Crisis.Tsunami.SitioTsunami(New PointType(-99, 17.5, 0), New PointType(-99, 17.75, 0), 0, 1)
        T.CalculaPendientes(B)
        Assert.Equal(0, T.Costa(1).PendienteMar)
        ' The expected slope is a drop of 200 over the distance, in metres, from the site at 17.5
        ' to the grid's southern edge at 17. Site 1 stands on land, so its slope is 0.
        Assert.Equal(200 / (1000 * PointType.DistanceKm(New PointType(-99, 17.5, 0), New PointType(-99, 17, 0))), T.Costa(2).PendienteMar, 9)
    End Sub

    <Fact>
    Public Sub SingleScenarioPickedOnTheMapIsLocatedAndWritten()
        Dim f As frmCAPRA = AbreEjemplo()
        Try
            ' Selecting the Uni tab switches the output name to the _Escenario suffix.
            f.TabControl1.SelectedTab = f.Uni
            Application.DoEvents()
            Assert.EndsWith("EXAMPLE1_Escenario.AME", f.txtAME.Text)
            ' The map's bitmap must exist before LogToPix can turn coordinates into pixels.
            Dim mapa As Crisis.Graph.Graficas.GRAPH_MOS = GetType(frmCAPRA).GetField("G_PicMapa", Privado).GetValue(f)
            Assert.NotNull(mapa.BM)
            Dim p As Point = mapa.LogToPix(-100, 16.8)
            ' Simulates a left click at the pixel for (-100, 16.8) by calling the private handler.
            GetType(frmCAPRA).GetMethod("SiteSelection", Privado).Invoke(f, New Object() {f.picMapa, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            Assert.Equal(-100.0, CDbl(f.txtLong.Text), 1)
            Assert.Equal(1, f.listSources.Items.Count)
            Assert.StartsWith("Gro-Mich nuevo Source ", CStr(f.listSources.Items(0)))
            Assert.Equal("Mmin= 4.5, Mmax=7.2", f.lblMinMax.Text)
            Assert.Equal("7.2", f.txtMag.Text)
            Assert.True(f.cmdGenerate.Enabled)
            f.cmdGenerate.PerformClick()
            Dim l() As String = IO.File.ReadAllLines(f.txtAME.Text)
            Assert.Equal("1", Valor(l, "NumScenarios"))
            Assert.Equal("7.2", Valor(l, "Magnitude"))
            Assert.Contains(l, Function(s) s = "Single-scenario earthquake AME of parametric type")

            ' A site outside every source: the program's message, and nothing to generate.
            f.txtLong.Text = "-90" : f.txtLat.Text = "30"
            Dim visto As String = ""
            ConDialogo(Sub() f.cmdLocate.PerformClick(), Sub(d)
                                                              visto = Textos(d)
                                                              d.Close()
                                                          End Sub)
            Assert.Contains("not inside a model source", visto)
            Assert.False(f.cmdGenerate.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CapraDataFileSavesAndRestoresTheBoxes()
        Dim f As frmCAPRA = AbreEjemplo()
        Dim dac As String = IO.Path.Combine(IO.Path.GetTempPath(), "capra_" & Guid.NewGuid().ToString("N") & ".dac")
        Dim otro As String = dac & ".other"
        Try
            Pon(f, "6.25", "3", "75", "0.2")
            f.optTsunami.Checked = True
            f.chkHypocenters.Checked = True
            f.txtNPPS.Text = "7"
            f.txtCAPRADataFile.Text = dac
            ' Another file open as number 1 must not receive the data.
            FileOpen(1, otro, OpenMode.Output)
            f.cmdSaveFile.PerformClick()
            FileClose(1)
            Assert.Equal(0, New IO.FileInfo(otro).Length)

            Pon(f, "5", "6", "30", "0.1")
            f.optSismoNormal.Checked = True
            f.chkHypocenters.Checked = False
            f.txtNPPS.Text = "11"
            ' Double-clicking the box opens the file dialog; the file is chosen there.
            ConDialogo(Sub() GetType(frmCAPRA).GetMethod("ReadData", Privado).Invoke(f, New Object() {f.txtCAPRADataFile, EventArgs.Empty}),
                       Sub(d)
                           Dim t As Type = GetType(FileDialog)
                           CType(t.GetField("fileNameComboBox", Privado).GetValue(f.dial1), ComboBox).Text = dac
                           CType(t.GetField("openSaveButton", Privado).GetValue(f.dial1), Button).PerformClick()
                       End Sub)
            ' The boxes were changed after the save, so matching the saved values proves the file
            ' restored them.
            Assert.Equal("6.25", f.txtMmin.Text)
            Assert.Equal("75", f.txtTamMin.Text)
            Assert.Equal("0.2", f.txtDy.Text)
            Assert.True(f.optTsunami.Checked)
            Assert.True(f.chkHypocenters.Checked)
            Assert.Equal("7", f.txtNPPS.Text)
        Finally
            f.Close()
            IO.File.Delete(dac) : IO.File.Delete(otro)
        End Try
    End Sub
End Class

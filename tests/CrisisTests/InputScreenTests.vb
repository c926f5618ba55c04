Imports CRISIS2007
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.Attenuation.Attenuation

''' <summary>
''' The input screens of issue 5, driven through their own handlers on a fresh HM.
''' </summary>
<Collection("HM")>
Public Class InputScreenTests

    ''' <summary>
    ''' Folder named Example under the test assembly's base directory; LeeEjemplo reads EXAMPLE1.DAT
    ''' from it after Initial Tips runs, and the map and sites tests read Ciudades.asc and
    ''' Mapamex.asc from it directly.
    ''' </summary>
    Private Shared ReadOnly Ejemplo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example")

    ''' <summary>
    ''' Shows the form and pumps pending window messages once, so its Load handler has filled the
    ''' controls before the test reads them. It returns the same instance so callers can wrap it in
    ''' Using.
    ''' </summary>
    Private Shared Function Muestra(Of T As Form)(ByVal f As T) As T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Runs once, before the first test of the class, and initializes built-in attenuation models 1
    ''' to NUM_MODBI, so every test finds them ready before reading or validating a model.
    ''' </summary>
    Shared Sub New()
        For I As Integer = 1 To ModeloAtenuacion.NUM_MODBI
            ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
    End Sub

    ''' <summary>
    ''' The model of EXAMPLE1.DAT as Initial Tips writes it next to the program.
    ''' </summary>
    Private Shared Function LeeEjemplo() As HazardModel
        ' The welcome form is never shown; its handler is invoked directly and the form is
        ' disposed at the end of the Using.
        Dim destino As String = Ejemplo
        Using f As New frmWelcome
            ' Cmdinitial_Click is not public, so it is reached by reflection with a Nothing
            ' sender. If the handler is renamed, GetMethod returns Nothing and Invoke throws.
            GetType(frmWelcome).GetMethod("Cmdinitial_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        End Using
        Return Lee(IO.Path.Combine(destino, "EXAMPLE1.DAT"))
    End Function

    Private Shared Function Lee(ByVal archivo As String) As HazardModel
        ' A new HazardModel on each call, so nothing carries over from the model a previous test
        ' left in Declaraciones.HM.
        Dim H As New HazardModel
        H.SetDataFile(archivo)
        Dim errores() As String = H.LeeDatos()
        ' A clean read returns an array with upper bound 0. Any extra entries fail the assertion,
        ' with all messages joined by line breaks as its text.
        Assert.True(UBound(errores) = 0, Join(errores, vbCrLf))
        Return H
    End Function

    ''' <summary>
    ''' Copies the list box items as strings, so the tests can use Contains and Count on them.
    ''' </summary>
    Private Shared Function Lineas(ByVal lista As ListBox) As List(Of String)
        Dim r As New List(Of String)
        For Each o As Object In lista.Items
            r.Add(CStr(o))
        Next
        Return r
    End Function

    ''' <summary>
    ''' A bare region that only has a name, added through AddRegion by the summary and selection
    ''' tests.
    ''' </summary>
    Private Shared Function Fuente(ByVal nombre As String) As RegionSismo
        Dim R As New RegionSismo(0, 0)
        R.NombreReg = nombre
        Return R
    End Function

    <Fact>
    Public Sub ScreenEditsSurviveSaveAsAndOpen()
        ' Declaraciones.HM is the model that every screen reads on load and writes on OK. Tests in
        ' the HM collection run one at a time, and each one replaces this model first.
        Declaraciones.HM = LeeEjemplo()
        ' The example has three spectral ordinates, hence three rows. The edits only reach HM
        ' through cmdOK.
        Using f = Muestra(New Frminte)
            Assert.Equal(3, f.Grid.Rows.Count)
            f.Grid.Rows(1).Cells(0).Value = "0.2"
            f.txtNA.Text = "20"
            f.cmdOK.PerformClick()
        End Using
        Using f = Muestra(New frmParGlob)
            Assert.Equal("Guerrero", f.txtTitulo.Text)
            f.txtTitulo.Text = "Guerrero 2"
            f.cmdOK.PerformClick()
        End Using
        ' Adds a triangle as a new polygon of sites. After the reload, the combo must list two
        ' polygons.
        Using f = Muestra(New points)
            f.cmdAddPol.PerformClick()
            f.GridPol.Rows.Add(-102, 14) : f.GridPol.Rows.Add(-97, 14) : f.GridPol.Rows.Add(-99, 20)
            f.cmdOK.PerformClick()
        End Using
        ' Clears only the cities. After the reload the cities read Empty, while the map file name
        ' survives.
        Using f = Muestra(New frmDatosMapa)
            f.cmdBorraCiudades.PerformClick()
        End Using
        ' Redirecting the data file to a temporary path before saving means the example in Ejemplo
        ' is not overwritten. The reload below then checks that every edit survives the write and
        ' read round trip.
        Dim archivo As String = IO.Path.Combine(IO.Path.GetTempPath(), "crisis_issue5.DAT")
        Declaraciones.HM.SetDataFile(archivo)
        CRISISVB.SalvarArchivoDatos(Declaraciones.HM)

        Declaraciones.HM = Lee(archivo)
        Using f = Muestra(New Frminte)
            Assert.Equal("0.2", CStr(f.Grid.Rows(1).Cells(0).Value))
            Assert.Equal("20", f.txtNA.Text)
        End Using
        Using f = Muestra(New frmParGlob)
            Assert.Equal("Guerrero 2", f.txtTitulo.Text)
        End Using
        Using f = Muestra(New points)
            Assert.Equal(2, f.comboPol.Items.Count)
        End Using
        Using f = Muestra(New frmDatosMapa)
            Assert.Equal("Empty", f.txtCiudades.Text)
            Assert.EndsWith("Mapamex.asc", f.txtMapa.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ValidateEnablesRunForTheExampleAndResetsAPreviousRun()
        ' For the unmodified example, Validar enables Run and lists exactly one line. The
        ' assertion message shows that list if Run stays disabled.
        Declaraciones.HM = LeeEjemplo()
        Using f = Muestra(New Validar)
            Assert.True(f.CmdRun.Enabled, Join(Lineas(f.List1).ToArray(), vbCrLf))
            Assert.Equal(1, f.List1.Items.Count)
            ' As CmdRun_Click leaves the form after a run, then opened again.
            f.CmdRun.Enabled = False : f.cmdExit.Enabled = False : f.cmdSave.Enabled = False
            ' Recreates the state CmdRun_Click leaves behind: every button disabled and the
            ' success group showing.
            f.GroupErrores.Visible = False : f.GroupSuccess.Visible = True
            ' Calls the non-public Load handler again, with the form as sender, to check that a
            ' second opening restores the buttons and the error group.
            GetType(Validar).GetMethod("Validate_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
            Assert.True(f.CmdRun.Enabled And f.cmdExit.Enabled And f.cmdSave.Enabled)
            Assert.True(f.GroupErrores.Visible)
            Assert.False(f.GroupSuccess.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ValidateListsTheFaultsOfAModelAndDisablesRun()
        Declaraciones.HM = LeeEjemplo()
        ' Each assignment below breaks one rule that Validar checks: source 2 gets model 0, source
        ' 3 becomes an area with 2 vertices, ordinate 1 gets equal limits, the grid gets a zero
        ' increment, model 1 points to a missing file, and the data file loses its name.
        With Declaraciones.HM
            .Reg(2).Imo(0) = 0
            .Reg(3).TipoFuente = TipoSource.Area
            .Reg(3).RedimVertices(2)
            .Ospec(1).Amax = .Ospec(1).Amin
            .MALLA.Dlo = 0
            .AttMod(1).NombreModelo = IO.Path.Combine(Ejemplo, "NoSuch.atn")
            .SFILE = ""
        End With
        Using f = Muestra(New Validar)
            Dim l As List(Of String) = Lineas(f.List1)
            Assert.False(f.CmdRun.Enabled)
            Assert.Contains("The data file has no name yet: save it first", l)
            Assert.Contains("Source 2 (" & Declaraciones.HM.Reg(2).NombreReg & "): has no attenuation model", l)
            Assert.Contains("Source 3 (" & Declaraciones.HM.Reg(3).NombreReg & "): needs at least 3 vertices", l)
            Assert.Contains("Spectral ordinate 1: limits must satisfy 0 < lower < upper", l)
            Assert.Contains("Grid of sites: increments and numbers of lines must be greater than zero", l)
            Assert.Contains("Attenuation model 1: file not found " & IO.Path.Combine(Ejemplo, "NoSuch.atn"), l)
            ' A count of exactly 6 proves each fault yields one line and nothing else is reported.
            Assert.Equal(6, l.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MapScreenReadsAndClearsTheCitiesAndMapFiles()
        Declaraciones.HM = New HazardModel
        Using f = Muestra(New frmDatosMapa)
            Assert.Equal("Empty", f.txtCiudades.Text)
            ' A missing file returns False and leaves COORDCIUD empty rather than half filled.
            Assert.False(f.LeeCiudades(IO.Path.Combine(Ejemplo, "NoSuchFile.asc")))
            Assert.True(Declaraciones.HM.COORDCIUD.IsEmpty)
            Assert.True(f.LeeCiudades(IO.Path.Combine(Ejemplo, "Ciudades.asc")))
            Assert.True(f.LeeMapa(IO.Path.Combine(Ejemplo, "Mapamex.asc")))
            Assert.Equal("Mexico City", Declaraciones.HM.COORDCIUD.Sitio(1).Ciudad)
            Assert.False(Declaraciones.HM.MAPA.IsEmpty)
            Assert.EndsWith("Ciudades.asc", f.txtCiudades.Text)
            ' Clearing empties the cities in HM and resets the text box to Empty.
            f.cmdBorraCiudades.PerformClick()
            Assert.True(Declaraciones.HM.COORDCIUD.IsEmpty)
            Assert.Equal("Empty", f.txtCiudades.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SitesScreenWritesTheGridAndItsPolygons()
        Declaraciones.HM = New HazardModel
        Using f = Muestra(New points)
            ' Worked number for Laf: Lai + (Nla - 1) * Dla = 15 + 7 * 0.25 = 16.75.
            f.optMalla.Checked = True
            f.txtLoi.Text = "-101" : f.txtLai.Text = "15" : f.txtDlo.Text = "0.5" : f.txtDla.Text = "0.25"
            f.txtNlo.Text = "6" : f.txtNla.Text = "8"
            f.cmdAddPol.PerformClick()
            f.GridPol.Rows.Add(-102, 14)
            f.GridPol.Rows.Add(-97, 14)
            ' With two vertices, PantallaAarreglo returns the message and writes nothing, so
            ' NPolGrid stays 0.
            Assert.Equal("Polygon 1 has fewer than 3 vertices", f.PantallaAarreglo())
            Assert.Equal(0, Declaraciones.HM.MALLA.NPolGrid)
            f.GridPol.Rows.Add(-99, 20)
            f.cmdOK.PerformClick()
        End Using
        With Declaraciones.HM.MALLA
            Assert.Equal(TipoSitios.Malla, .TipoSites)
            Assert.Equal(6, .Nlo)
            Assert.Equal(16.75, .Laf, 9)
            Assert.Equal(1, .NPolGrid)
            Assert.Equal(3, .PolGrid(1).Nver)
            Assert.Equal(-99.0, .PolGrid(1).Vertice(3).x)
        End With
        Using f = Muestra(New points)
            Assert.Equal("0.25", f.txtDla.Text)
            Assert.Equal(1, f.comboPol.Items.Count)
            ' The grid holds one row beyond the three vertices: the blank row for new entries.
            Assert.Equal(3, f.GridPol.Rows.Count - 1)
            f.txtDla.Text = "0"
            ' Reopening shows the stored increment. A zero increment is rejected with its own
            ' message.
            Assert.Equal("The increments must be greater than zero", f.PantallaAarreglo())
        End Using
    End Sub

    <Fact>
    Public Sub SitesScreenTakesAListOfSites()
        Declaraciones.HM = New HazardModel
        Using f = Muestra(New points)
            f.optLista.Checked = True
            f.txtArchivo.Text = IO.Path.Combine(Ejemplo, "NoSuchFile.asc")
            Assert.StartsWith("Cannot read the file of sites", f.PantallaAarreglo())
            f.txtArchivo.Text = IO.Path.Combine(Ejemplo, "Ciudades.asc")
            ' An empty string means the screen accepted the file and wrote it into MALLA.
            Assert.Equal("", f.PantallaAarreglo())
        End Using
        With Declaraciones.HM.MALLA
            ' A list of sites is stored as a single row of Nlo sites: Nla = 1 and Nlo equals the
            ' number of sites.
            Assert.Equal(TipoSitios.UNAPORCELULA, .TipoSites)
            Assert.True(.Site_List.NumerodeSitios > 1)
            Assert.Equal(.Site_List.NumerodeSitios, .Nlo)
            Assert.Equal(1, .Nla)
        End With
    End Sub

    <Fact>
    Public Sub GlobalParametersScreenShowsAndWritesTheModelValues()
        Declaraciones.HM = New HazardModel
        Declaraciones.HM.RMAX = 500
        Declaraciones.HM.TR(5) = 5000
        Using f = Muestra(New frmParGlob)
            ' The screen shows the values already in HM: RMAX 500 and return period 5 of 5000.
            Assert.Equal("500", f.txtRMAX.Text)
            Assert.Equal("5000", f.txtTR(5).Text)
            f.txtTitulo.Text = "Guerrero"
            f.txtFactMin.Text = "3" : f.txtDistMin.Text = "11"
            f.txtTR(1).Text = "100" : f.txtTR(2).Text = "200" : f.txtTR(3).Text = "x" : f.txtTR(4).Text = "1000"
            f.comboDistDes.SelectedIndex = TipoDistancia.JOYNER_BOORE
            ' A non-numeric return period stops the write entirely, so TitGen keeps its empty
            ' value.
            Assert.Equal("Not a number: x", f.PantallaAarreglo())
            Assert.Equal("", Declaraciones.HM.TitGen)
            f.txtTR(3).Text = "-1"
            Assert.Equal("Must be greater than zero: -1", f.PantallaAarreglo())
            f.txtTR(3).Text = "500"
            ' Only after every field passes does cmdOK write the title, the distance, TR(3) and
            ' the distance type into HM.
            f.cmdOK.PerformClick()
        End Using
        Assert.Equal("Guerrero", Declaraciones.HM.TitGen)
        Assert.Equal(11.0, Declaraciones.HM.DIST_MIN)
        Assert.Equal(500.0, Declaraciones.HM.TR(3))
        Assert.Equal(TipoDistancia.JOYNER_BOORE, Declaraciones.HM.DIST_DES)
    End Sub

    <Fact>
    Public Sub OrdinatesScreenResizesTheTableAndWritesOspec()
        Declaraciones.HM = New HazardModel
        Using f = Muestra(New Frminte)
            ' A new model starts with one row; setting numNT to 2 resizes the table to two rows.
            Assert.Equal(1, f.Grid.Rows.Count)
            f.numNT.Value = 2
            f.txtNA.Text = "15"
            f.Grid.Rows(0).SetValues("0.005", "1", "1500", "gal")
            f.Grid.Rows(1).SetValues("0.3", "1500", "1", "gal")
            ' Lower 1500 above upper 1 breaks 0 < lower < upper, so nothing is written and NT
            ' stays 0.
            Assert.Equal("Ordinate 2: the limits must satisfy 0 < lower < upper", f.PantallaAarreglo())
            f.Grid.Rows(1).SetValues("0.3", "1", "1500", "g,al")
            Assert.Equal("Ordinate 2: the units cannot contain a comma", f.PantallaAarreglo())
            Assert.Equal(0, Declaraciones.HM.NT)
            f.Grid.Rows(1).SetValues("0.3", "2", "1500", "gal")
            f.cmdOK.PerformClick()
        End Using
        Assert.Equal(2, Declaraciones.HM.NT)
        ' NA is read through Ordenadas, not through HM.Ospec.
        Assert.Equal(15, Ordenadas.NA)
        Assert.Equal(0.3, Declaraciones.HM.Ospec(2).T)
        Assert.Equal(2.0, Declaraciones.HM.Ospec(2).Amin)
        Using f = Muestra(New Frminte)
            Assert.Equal(2, f.Grid.Rows.Count)
            ' Shrinking back to one ordinate keeps the first row, units included.
            f.numNT.Value = 1
            f.cmdOK.PerformClick()
        End Using
        Assert.Equal(1, Declaraciones.HM.NT)
        Assert.Equal("gal", Declaraciones.HM.Ospec(1).Unidades)
    End Sub

    <Fact>
    Public Sub DeleteRegionKeepsTheModelsOfTheRegionsThatRemain()
        Declaraciones.HM = LeeEjemplo()
        ' The example source with two special regions: Ley_especial_DF (model 2), Zona_Guerrero (3).
        Dim i As Integer = Array.FindIndex(Declaraciones.HM.Reg, Function(R) R IsNot Nothing AndAlso R.Npolate = 2)
        Using f = Muestra(New frmatte)
            ' Insert on a source without special regions starts the empty grid.
            f.numRegActiva.Value = Array.FindIndex(Declaraciones.HM.Reg, Function(R) R IsNot Nothing AndAlso R.Npolate = 0)
            f.InsertRow.PerformClick()
            Assert.Equal("1", f.lblNV.Text)
            f.numRegActiva.Value = i
            ' Delete region asks for confirmation: Yes.
            Dim reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       For Each d As Form In Application.OpenForms
                                           ' Each tick looks through the open modal forms for a
                                           ' button whose text contains Yes. The timer is stopped
                                           ' before the click, so the answer is given only once.
                                           If Not d.Modal Then Continue For
                                           For Each b As Control In d.Controls
                                               If TypeOf b Is Button AndAlso b.Text.Contains("Yes") Then reloj.Stop() : CType(b, Button).PerformClick() : Exit Sub
                                           Next
                                       Next
                                   End Sub
            reloj.Start()
            ' This click blocks until the confirmation closes; the timer ticks on the message loop
            ' that runs meanwhile.
            f.cmdDelPol.PerformClick()
            ' Stops the timer in case no confirmation appeared.
            reloj.Stop()
        End Using
        With Declaraciones.HM.Reg(i)
            ' After Ley_especial_DF is deleted, Zona_Guerrero moves to position 1 and its model 3
            ' moves with it into Imo(1).
            Assert.Equal(1, .Npolate)
            Assert.Equal("Zona_Guerrero", .PolAte(1).NombrePol)
            Assert.Equal(3, .Imo(1))
        End With
    End Sub

    <Fact>
    Public Sub SummaryScreenListsEachSourceWithItsModels()
        Declaraciones.HM = New HazardModel
        Declaraciones.HM.AddRegion(Fuente("North"))
        Declaraciones.HM.AddRegion(Fuente("South"))
        Declaraciones.HM.Reg(2).Model = TipoProceso.Caracteristico
        Declaraciones.HM.Reg(2).TipoFuente = TipoSource.Line
        Using f = Muestra(New frmresume)
            ' One row per region. Row 1 is the second region, and its enum values appear as words:
            ' Line for TipoSource.Line, Characteristic for TipoProceso.Caracteristico.
            Assert.Equal(2, f.Grid.Rows.Count)
            Assert.Equal("South", f.Grid.Rows(1).Cells(1).Value)
            Assert.Equal("Line", f.Grid.Rows(1).Cells(2).Value)
            Assert.Equal("Characteristic", f.Grid.Rows(1).Cells(4).Value)
            Assert.Equal("None", f.Grid.Rows(1).Cells(6).Value)
        End Using
    End Sub

    <Fact>
    Public Sub SelectionScreenSetsTheSelectedFlags()
        Declaraciones.HM = New HazardModel
        Declaraciones.HM.AddRegion(Fuente("North"))
        Declaraciones.HM.AddRegion(Fuente("South"))
        Declaraciones.HM.Reg(1).Seleccionada = True
        Using f = Muestra(New frmselfuentes)
            ' List item 0 stands for Reg(1): the checks mirror the Seleccionada flags on load, and
            ' cmdOK writes them back.
            Assert.True(f.ListFuentes.GetItemChecked(0))
            f.ListFuentes.SetItemChecked(0, False)
            f.ListFuentes.SetItemChecked(1, True)
            f.cmdOK.PerformClick()
        End Using
        Assert.False(Declaraciones.HM.Reg(1).Seleccionada)
        Assert.True(Declaraciones.HM.Reg(2).Seleccionada)
    End Sub

    <Fact>
    Public Sub RuptureAreaScreenReturnsTheChoiceInTag()
        Using f = Muestra(New frmRuptureArea)
            f.optWC_N.Checked = True
            f.Button1.PerformClick()
            ' The choice comes back in Tag: 5 for optWC_N when confirmed with Button1.
            Assert.Equal(5, CInt(f.Tag))
        End Using
        Using f = Muestra(New frmRuptureArea)
            f.optWC_N.Checked = True
            f.cmdCancel.PerformClick()
            ' Cancel leaves Tag at 0 even with an option checked.
            Assert.Equal(0, CInt(f.Tag))
        End Using
    End Sub

    <Fact>
    Public Sub OutputFilesScreenReadsAndWritesTheFlags()
        Declaraciones.HM = New HazardModel
        Declaraciones.HM.FILEGRA = 1
        Using f = Muestra(New frmoutput)
            ' FILEGRA = 1 shows as checked. With FILERES left at 0 the input option is the one
            ' selected.
            Assert.True(f.Checkfilegra.Checked)
            Assert.True(f.Optinput.Checked)
            f.Checkfilegra.Checked = False
            f.chkFileEps.Checked = True
            f.Optcomplete.Checked = True
            f.Cmdexit.PerformClick()
        End Using
        ' Exit writes the flags back as 0 or 1 integers; choosing Optcomplete sets FILERES to 1.
        Assert.Equal(0, Declaraciones.HM.FILEGRA)
        Assert.Equal(1, Declaraciones.HM.FILEEPS)
        Assert.Equal(1, Declaraciones.HM.FILERES)
    End Sub
End Class

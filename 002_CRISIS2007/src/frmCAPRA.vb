' Turns the loaded model into AME hazard files from one form: many earthquake scenarios written as
' a normal or parametric AME, one scenario at a map-picked site, or tsunami water grids. Both
' compute buttons go to Calcular, which reads the boxes, builds metadata with CreaMetadatos, gets
' a 1-based scenario array from GeneraEscenarioSimple or GeneraEscenariosMultiples, and passes it
' to GeneraAMESismo or IniciaTsunami. Slot 0 of every scenario array is left unused. CargarForma
' must run first, because it creates G_PicMapa for the map handlers and fills CC, which SaveData
' and ReadData walk. Progress and warnings all go to List1.
#Region "Imports directives"
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Geometry
Imports ERN.FileTypes
Imports ERN.RandomFunctions
Imports ERN.FileTypes.Enumeraciones
Imports Crisis.GeneralFunctions.Enumerations
Imports ERN.HazardGrid
Imports ERN.MetadatosCAPRA
Imports Crisis.Tsunami
#End Region

Public Class frmCAPRA

#Region "Class variables"
    ''' <summary>
    ''' Drawing wrapper over picMapa, created in CargarForma; the mouse handlers use it to turn
    ''' pixels into map coordinates and picMapa_Paint copies its bitmap.
    ''' </summary>
    Private G_PicMapa As Crisis.Graph.Graficas.GRAPH_MOS
#End Region

    ''' <summary>
    ''' The Load event and both buttons are wired here rather than with Handles; Calcular tells the
    ''' two buttons apart by the sender's Name.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf CargarForma
        AddHandler cmdCompute.Click, AddressOf Calcular
        AddHandler cmdGenerate.Click, AddressOf Calcular
    End Sub

#Region "Tsunami functions"
    ''' <summary>
    ''' Returns "" when it finishes and an error text when site reading fails, which Calcular shows
    ''' in a message box. Order matters: the grids and sites are read and the slopes computed before
    ''' any scenario is made, and the AME stays open across the loop so that each kept scenario is
    ''' appended as it is computed.
    ''' </summary>
    Public Function IniciaTsunami(ByVal Mmin As Double, ByVal NmagCal As Integer, ByVal TamMin As Double, _
                                  ByVal Dlong As Double, ByVal Dlat As Double, ByVal SoloMar As Boolean, _
                                  ByVal ArchivoSitios As String, _
                                  ByVal archivoTopo As String, ByVal archivoBati As String, _
                                  ByVal AMEName As String, ByVal metaData As MetaDatosCAPRA, ByVal NPPorSeccion As Integer) _
                                  As String
        Dim AME As AMELineal
        ' The bathymetry serves three steps: the slope computation, the sea or land test of each
        ' hypocenter, and the water computation.
        Dim Batimetria As New ERN.FileTypes.ModGRN(TipoVariable.Intensidad)

        'Lee grid de batimetría
        Batimetria.ReadGRNFromFile(archivoBati)

        Dim Esce() As EscenarioSismico
        Dim EscenarioDesplazamientoInicial As EscenarioTsunami
        Dim ListaDeProblemas As ArrayList
        Dim Tsunami As Tsunami
        Dim Topo As New ERN.FileTypes.ModGRN(TipoVariable.Intensidad)

        'Lee grid de topografía
        Topo.ReadGRNFromFile(archivoTopo)

        Tsunami = New Tsunami
        ' Any reported problem stops the run before the AME is opened, so no partial file is
        ' written.
        ListaDeProblemas = Tsunami.LeeSitiosTsunami(ArchivoSitios, Topo)

        Dim i, RegionOrigen As Integer
        Dim PT1, PK, PT0 As PointType
        Dim SalidaLineal As EscenarioLineal

        If ListaDeProblemas.Count > 0 Then
            List1.Items.AddRange(ListaDeProblemas.ToArray())
            Return "Error en la lectura de sitios de cálculo"
        End If

        'Calcula pendientes
        Tsunami.CalculaPendientes(Batimetria)


        'Generando escenarios

        'Calcula hipocentros en tierra y en zonas de colisión
        Esce = GeneraEscenariosMultiples(Mmin, NmagCal, TamMin)

        'Abre archivo AME de salida
        AME = New AMELineal(1, 2, TipoAmenaza.Inundacion, TipoDistribucion.Station, metaData)
        AME.OpenWrite(AMEName)
        ' Each branch that sets Active to True also builds a new EscenarioTsunami, so the grid
        ' step below never reuses the previous scenario's displacement.
        EscenarioDesplazamientoInicial = New EscenarioTsunami
        For i = 1 To UBound(Esce)
            RegionOrigen = Esce(i).RegionOrigen
            PT0 = New PointType
            ' The focus centre is kept in coordinates relative to the source's first vertex;
            ' DesKiloNormaliza with that vertex gives back the map position used for the tests
            ' below.
            PT0.IgualaCon(HM.Reg(RegionOrigen).Vertices.Vertice(1))
            PK = New PointType(Esce(i).Foco.Centro.x, Esce(i).Foco.Centro.y, Esce(i).Foco.Centro.z)
            PT1 = New PointType
            PT1.IgualaCon(PK.DesKiloNormaliza(PT0))
            ' Both limits are strict: a depth value of 40 with magnitude 6.2 passes, while
            ' magnitude 6.0 or a depth value of 60 drops the scenario.
            If PT1.z < 60 And Esce(i).Magnitud > 6 Then
                If Not SoloMar Then
                    'Se incluye el escenarios independientemente de donde caiga el
                    'hipocentro
                    Esce(i).Active = True
                    'Genera campo de despcalzamiento del fondo por el sismo
                    EscenarioDesplazamientoInicial = New EscenarioTsunami(PT1, Esce(i).Magnitud, Esce(i).FrecuenciaAnual, Esce(i).Nombre)

                Else
                    ' Revisa si el punto está en tierra
                    If Batimetria.InsideGrid(PT1) Then
                        ' A bathymetry value above 0 at the hypocenter counts as land and drops
                        ' it; 0 or below counts as sea and keeps it.
                        If Batimetria.GetZValue(PT1, TipoInterpolacion.BIL) > 0 Then
                            Esce(i).Active = False
                        Else
                            Esce(i).Active = True
                            EscenarioDesplazamientoInicial = New EscenarioTsunami(PT1, Esce(i).Magnitud, Esce(i).FrecuenciaAnual, Esce(i).Nombre)
                        End If
                    Else
                        ' The number shown is the scenario's 1-based position in Esce, the same
                        ' index used in the other warnings.
                        List1.Items.Add("******************************************************************************************")
                        List1.Items.Add("Warning: hypocenter " & CStr(i) & " is outside the batimetry; it will not be included in the AME")
                        List1.Items.Add("******************************************************************************************")
                        Esce(i).Active = False
                    End If
                End If
            Else
                List1.Items.Add("******************************************************************************************")
                List1.Items.Add("Warning: hypocenter " & CStr(i) & " does not meet depth-magnitude criteria; it will not be included in the AME")
                List1.Items.Add("******************************************************************************************")
                Esce(i).Active = False
            End If
            ' Lets the form repaint and take messages during a long loop.
            My.Application.DoEvents()
            ' Dropped scenarios stay in Esce with Active False; ImprimeEscenariosValidos uses the
            ' same flag, so the side files list exactly the scenarios written to the AME.
            If Esce(i).Active Then

                'Calcula desplazamiento de agua

                SalidaLineal = Tsunami.CalculaMallasTsunamiCRISIS(EscenarioDesplazamientoInicial, Topo, Batimetria, _
                                                                  NPPorSeccion)

                'Añade escenario al archivo AME lineal

                AME.AddScenario(SalidaLineal)

                'Despliega escenario
                List1.Items.Add("Grid for secenario " & CStr(i) & " has been generated")
                ' Selecting the last item scrolls the list so that the newest message is visible.
                List1.SelectedIndex = List1.Items.Count - 1
                List1.Refresh()
                My.Application.DoEvents()
            End If
        Next

        'Termina escenarios multiples
        ImprimeEscenariosValidos(Esce)

        'Cierra AME
        AME.Close()

        List1.Items.Add("Sucessful scenario generation")
        List1.SelectedIndex = List1.Items.Count - 1
        List1.Refresh()

        ' The empty string is the success signal that Calcular tests.
        Return ""
    End Function

    ''' <summary>
    ''' Writes two side files named from HM.NomSinExt: a text .ESC listing and a point shapefile.
    ''' Both take only the active scenarios, and both place each hypocenter at its map position by
    ''' the same DesKiloNormaliza step that IniciaTsunami uses.
    ''' </summary>
    Private Sub ImprimeEscenariosValidos(ByVal Esce() As EscenarioSismico)

        ' Abre archivo de escenarios validos
        Dim NumArchivoESC As Integer
        Dim i As Integer
        Dim PC, PP, PN As PointType
        Dim RegionOrigen As Integer

        'Abre archivo de escenarios
        NumArchivoESC = FreeFile()
        ' Output mode replaces any earlier file of the same name.
        FileOpen(NumArchivoESC, HM.NomSinExt & ".ESC", OpenMode.Output)

        ' Print adds no line break, so the header row holds these three fields followed by the
        ' active count written by PrintLine.
        Print(NumArchivoESC, " 1   1   1")
        ' The count is that of the active scenarios, the only ones written as rows.
        Dim NumActivos As Integer = 0
        For i = 1 To UBound(Esce)
            If Esce(i).Active Then NumActivos += 1
        Next
        PrintLine(NumArchivoESC, NumActivos)

        'Escritura
        List1.Items.Add("Generating scenario description file...")
        ' One row per active scenario: name, annual frequency, then x, y and z of the hypocenter,
        ' separated by commas.
        For i = 1 To UBound(Esce)
            If Esce(i).Active Then
                PC = Esce(i).Foco.Centro       'Se calcula la región origen
                Print(NumArchivoESC, Esce(i).Nombre & ", ")
                Print(NumArchivoESC, CStr(Esce(i).FrecuenciaAnual) & ", ")
                RegionOrigen = Esce(i).RegionOrigen
                PP = HM.Reg(RegionOrigen).Vertices.Vertice(1)
                PN = PC.DesKiloNormaliza(PP)
                PrintLine(NumArchivoESC, PN.x.ToString & ", " & PN.y.ToString & ", " & PN.z.ToString)

                My.Application.DoEvents()
            End If
        Next

        ' Cierra archivo de escenarios
        FileClose(NumArchivoESC)

        List1.Items.Add("Scenario description file has been generated")

        'Crea shape file de escenarios válidos

        Dim ShapeFile As New Shape
        Dim RecShape As ShapeRecord
        Dim DBFFile As DBFRecord
        ' DBFDes(2) gives slots 0 to 2; only 1 and 2 are filled, so slot 0 stays Nothing.
        Dim DBFDes(2) As DBFFieldDescriptor

        ' NOMBRE is a 50-character text field; MAG is numeric, 10 wide with 3 decimals.
        DBFDes(1) = New DBFFieldDescriptor("NOMBRE", "C"c, CByte(50), CByte(0))
        DBFDes(2) = New DBFFieldDescriptor("MAG", "N"c, CByte(10), CByte(3))

        ' The shapefile shares its base name with the .ESC file.
        ShapeFile.OpenCreate(HM.NomSinExt, 1, DBFDes)

        List1.Items.Add("Generating scenario shape file...")
        For i = 1 To UBound(Esce)
            If Esce(i).Active Then
                RecShape = New ShapeRecord(1)
                DBFFile = New DBFRecord(True, 2)
                PC = Esce(i).Foco.Centro       'Se calcula la región origen
                RegionOrigen = Esce(i).RegionOrigen
                PP = HM.Reg(RegionOrigen).Vertices.Vertice(1)
                PN = PC.DesKiloNormaliza(PP)
                ' Each record holds a single point at the hypocenter's map position, with the
                ' scenario's name and magnitude in its attribute row.
                RecShape.AddPoint(PN, 0)
                DBFFile.Valor(1) = Esce(i).Nombre
                DBFFile.Valor(2) = Esce(i).Magnitud
                ShapeFile.AddRecord(DBFFile, RecShape)
                My.Application.DoEvents()
            End If
        Next
        List1.Items.Add("Scenario shape file has been generated")
        ' Closed only after the loop, once every record has been added.
        ShapeFile.Close()

    End Sub

    ''' <summary>
    ''' Builds the one scenario for Generate AME from the source chosen in listSources, the site in
    ''' txtLong and txtLat and the magnitude in txtMag. On any failure it shows a message and
    ''' returns the array with only slot 0, which Calcular detects with UBound below 1; on success
    ''' the scenario is in slot 1.
    ''' </summary>
    Private Function GeneraEscenarioSimple() As EscenarioSismico()
        Dim EsceSismico(0) As EscenarioSismico
        Dim RegionOrigen As Integer
        Dim PN, Ps As PointType
        Dim Mw, Mu, M0 As Double
        Dim encontrado As Boolean
        Dim u As Integer
        Dim TR As Triangulo

        ' 0 when no item is selected in listSources, which the next test rejects.
        RegionOrigen = GetRegionNumber()

        If RegionOrigen <= 0 Then
            MsgBox("Point does not belong to an active source", MsgBoxStyle.Critical)
            Return EsceSismico
        End If
        ' Other models give limits of 0 and 0, so only a magnitude of exactly 0 passes the check
        ' below.
        Select Case HM.Reg(RegionOrigen).Model
            Case TipoProceso.Poisson
                M0 = HM.Reg(RegionOrigen).DatPoiss.M0
                Mu = HM.Reg(RegionOrigen).DatPoiss.Emu
            Case TipoProceso.Caracteristico
                M0 = HM.Reg(RegionOrigen).DatCarac.M0
                Mu = HM.Reg(RegionOrigen).DatCarac.Mu
            Case Else
                M0 = 0
                Mu = 0
        End Select

        ' Non-numeric text makes CDbl throw; the exception reaches the Try in Calcular.
        Mw = CDbl(txtMag.Text)

        ' The limits are inclusive: with M0 = 5 and an upper limit of 8, both 5.0 and 8.0 pass and
        ' 8.1 is rejected.
        If Mw < M0 Or Mw > Mu Then
            MsgBox("Invalid magnitude value", MsgBoxStyle.Critical)
            Return EsceSismico
        End If


        TR = New Triangulo
        encontrado = False
        PN = HM.Reg(RegionOrigen).Vertices.Vertice(1)
        Ps = New PointType(CDbl(txtLong.Text), CDbl(txtLat.Text), 0)
        ' The site is moved into coordinates relative to the source's first vertex, the frame of
        ' the triangles tested below.
        Ps = Ps.KiloNormaliza(PN)

        'Construye triangulación
        HM.Reg(RegionOrigen).Triangula()

        ' A polygon of Nver vertices gives Nver - 2 triangles, so a 5-vertex source is tested
        ' against triangles 1 to 3. The first triangle that contains the site wins.
        For u = 1 To HM.Reg(RegionOrigen).Vertices.Nver - 2
            TR.Iguala(HM.Reg(RegionOrigen).TriKN(u))
            If TR.InsideTriangulo(Ps) Then
                encontrado = True
                ' The depth is read from that triangle's plane at the site, so the focus lies on
                ' the source surface.
                Ps.z = TR.CalculaH(Ps.x, Ps.y)
                Exit For
            End If
        Next

        If Not encontrado Then
            MsgBox("Site does not belong to any triangle. Computations stopped", MsgBoxStyle.Critical)
            Return EsceSismico
        End If

        ' ReDim without Preserve makes a new array with slots 0 and 1, replacing the empty one.
        ReDim EsceSismico(1)
        EsceSismico(1).Foco = New ParamJB(TR.SacaVectoresUnitarios(), Ps, 0, 0, 0, 1)
        ' A single scenario has no rate of its own, so it gets a frequency of 1 per year.
        EsceSismico(1).FrecuenciaAnual = 1
        EsceSismico(1).Magnitud = Mw
        EsceSismico(1).Nombre = HM.Reg(RegionOrigen).NombreReg & ", M=" & CStr(Mw)
        EsceSismico(1).RegionOrigen = RegionOrigen
        Return EsceSismico

    End Function

    ''' <summary>
    ''' Writes the given scenarios (slots 1 to UBound) to one AME. In parametric mode each scenario
    ''' is stored as a grid header plus its source data; in normal mode, central-value and
    ''' dispersion grids are computed here for each spectral ordinate. The grid around each focus
    ''' spans plus and minus HM.RMAX in the local frame on each axis and is converted back to map
    ''' coordinates.
    ''' </summary>
    Public Function GeneraAMESismo(ByVal Esce() As EscenarioSismico, ByVal Dlong As Double, ByVal Dlat As Double, ByVal Parametrico As Boolean, ByVal AMEName As String, ByVal metaData As MetaDatosCAPRA) As Boolean

        Dim NumEsc As Integer
        Dim i, RegionOrigen As Integer
        Dim ED As DatosExtraParametrico
        Dim EA As AMEParametrico
        Dim EN As AMENormal
        Dim EP As EscenarioParametrico
        Dim EncabSal As GridHeader
        Dim EN2 As EscenarioNormal
        Dim NX, NY As Short
        Dim Tper() As Double
        Dim tjb As Integer
        Dim Xmin, Xmax, Ymin, Ymax As Double
        Dim ProfH, Rrup As Double
        Dim Atenuacion As VariableAleatoria

        NumEsc = UBound(Esce)
        ' Periods are copied 1-based from HM.Ospec for both writers.
        ReDim Tper(HM.NT)
        For i = 1 To HM.NT
            Tper(i) = HM.Ospec(i).T
        Next

        ' Both writers are created so that both variables are set; only the one chosen by
        ' Parametrico is opened, fed and closed.
        EA = New AMEParametrico
        EN = New AMENormal
        ED = New DatosExtraParametrico(HM.AttMod, Tper)

        If Parametrico Then
            EA = New AMEParametrico(metaData, HM.AttMod, Tper)
            EA.OpenWrite(AMEName)
        Else
            ' Two values per intensity: the central value and the dispersion, filled per cell
            ' below.
            EN = New AMENormal(TipoAmenaza.Sismo, HM.NT, 2, TipoDistribucion.Normal, TipoVariable.Intensidad, metaData)
            EN.OpenWrite(AMEName)
        End If

        'Para cada escenario genera los grids
        Dim Delta_P As New PointType
        Dim Delta_PN As New PointType
        Dim PC As New PointType
        Dim PMinDES As New PointType
        Dim PMaxDES As New PointType
        Dim PMinDESKN As New PointType
        Dim PMaxDESKN As New PointType

        For i = 1 To NumEsc
            My.Application.DoEvents()

            RegionOrigen = Esce(i).RegionOrigen
            Delta_P = HM.Reg(RegionOrigen).Vertices.Vertice(1)
            PC = Esce(i).Foco.Centro
            ' With centre (0, 0) and HM.RMAX = 200, the box runs from -200 to 200 on each axis
            ' before the conversion back.
            Xmin = PC.x - HM.RMAX
            Xmax = PC.x + HM.RMAX
            Ymin = PC.y - HM.RMAX
            Ymax = PC.y + HM.RMAX

            PMinDES = New PointType(Xmin, Ymin, 0)
            PMaxDES = New PointType(Xmax, Ymax, 0)

            PMinDESKN = PMinDES.DesKiloNormaliza(Delta_P)
            PMaxDESKN = PMaxDES.DesKiloNormaliza(Delta_P)

            ' Cells are the converted span divided by the spacing, plus one, rounded by CShort: a
            ' span of 3.6 with Dlong 0.1 gives 37 columns. A result outside the Short range, as
            ' from a zero spacing, throws an overflow that Calcular reports.
            NX = CShort((PMaxDESKN.x - PMinDESKN.x) / Dlong + 1)
            NY = CShort((PMaxDESKN.y - PMinDESKN.y) / Dlat + 1)

            If Parametrico Then
                EncabSal = New GridHeader(NX, NY, PMinDESKN.x, PMaxDESKN.x, PMinDESKN.y, PMaxDESKN.y, 0, 0)

                ' No grid values are computed for a parametric scenario; the source data and
                ' attenuation data ED go into the file as they are.
                EP = New EscenarioParametrico(EncabSal, Esce(i).Foco, Delta_P, Esce(i).Magnitud, HM.Reg(RegionOrigen).TipoFuente, HM.Reg(RegionOrigen).Rrup_K1, HM.Reg(RegionOrigen).Rrup_K2, HM.Reg(RegionOrigen).Npolate, HM.Reg(RegionOrigen).Imo, HM.Reg(RegionOrigen).PolAte, ED, Esce(i).FrecuenciaAnual, Esce(i).Nombre)

                EA.AddScenario(EP)

            Else
                EN2 = New EscenarioNormal(HM.NT, 2, Esce(i).FrecuenciaAnual, Esce(i).Nombre)

                For tjb = 1 To HM.NT
                    ' Index (tjb, 1) holds the central value and (tjb, 2) the dispersion, matching
                    ' the SetZValue calls below.
                    EN2.mvarGrids(tjb, 1) = New ModGRN(TipoVariable.Intensidad, NX, NY, PMinDESKN.x, PMaxDESKN.x, PMinDESKN.y, PMaxDESKN.y, 0, 0)
                    EN2.mvarGrids(tjb, 2) = New ModGRN(TipoVariable.Intensidad, NX, NY, PMinDESKN.x, PMaxDESKN.x, PMinDESKN.y, PMaxDESKN.y, 0, 0)
                Next tjb

                Dim KDESP, K_PS As New PointType
                Dim NumModelo As Integer
                Dim NumPoligono As Integer = 0
                Dim ii, j As Integer

                For ii = 1 To NY
                    For j = 1 To NX
                        ' All grids share one header, so the coordinates of grid (1, 1) serve
                        ' every grid at cell (j, ii).
                        K_PS = EN2.mvarGrids(1, 1).GetCoordinates(j, ii)
                        ' The polygon test below uses the map point K_PS, while depth and distance
                        ' use the local-frame point KDESP.
                        KDESP = K_PS.KiloNormaliza(Delta_P)


                        ' The attenuation polygons pick the model index stored in Imo; a negative
                        ' result means the cell is outside all of them, and Imo(0) is used.
                        NumPoligono = Poligono.InsideArrayOfPolygons(K_PS, HM.Reg(RegionOrigen).PolAte, False)
                        If NumPoligono >= 0 Then
                            NumModelo = HM.Reg(RegionOrigen).Imo(NumPoligono)
                        Else
                            NumModelo = HM.Reg(RegionOrigen).Imo(0)
                        End If

                        ' Depth and distance are worked out once per cell and reused for every
                        ' period.
                        ProfH = Esce(i).Foco.SacaProf(KDESP)
                        Rrup = Esce(i).Foco.SacaRDCalaca(HM.Reg(RegionOrigen).TipoFuente, HM.Reg(RegionOrigen).Rrup_K1, HM.Reg(RegionOrigen).Rrup_K2, HM.AttMod(NumModelo).TipoDis, KDESP, Esce(i).Magnitud, HM.DIST_DES, True)


                        For tjb = 1 To HM.NT
                            Atenuacion = HM.AttMod(NumModelo).Calaca(HM.Ospec(tjb).T, Esce(i).Magnitud, Rrup, ProfH)
                            EN2.mvarGrids(tjb, 1).SetZValue(j, ii, Atenuacion.Central)
                            EN2.mvarGrids(tjb, 2).SetZValue(j, ii, Atenuacion.Dispersion)
                        Next tjb
                    Next j
                Next ii

                'Añade escenario al archivo AME
                EN.AddScenario(EN2)

            End If

            ' Clearing the log past 10000 lines keeps its size bounded in long runs.
            If List1.Items.Count > 10000 Then List1.Items.Clear()

            List1.Items.Add("Grid for secenario " & CStr(i) & " has been generated")

            List1.SelectedIndex = List1.Items.Count - 1
            List1.Refresh()

            My.Application.DoEvents()
        Next

        If Parametrico Then
            EA.Close()
        Else
            EN.Close()
        End If

        List1.Items.Add("Sucessful scenario generation")
        List1.SelectedIndex = List1.Items.Count - 1
        List1.Refresh()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Builds the AME metadata: the title, an abstract made of text lines joined by line breaks,
    ''' the intensity list chosen by the button and option, fixed contact and usage fields, and
    ''' bounds. Calcular calls it before any scenario is generated.
    ''' </summary>
    Public Function CreaMetadatos(ByVal boton As String, ByVal comando As String) As ERN.MetadatosCAPRA.MetaDatosCAPRA

        Dim metadata As New MetaDatosCAPRA
        Dim DescripcionAdicional As ArrayList
        Dim Intensidad As MDIntensidades
        Dim i As Integer


        metadata.Title = "AME file associated to CRISIS model " & HM.NomSinPathNiExt
        DescripcionAdicional = New ArrayList
        DescripcionAdicional.Add("AME file created by program " & NOMBRE_VER)
        DescripcionAdicional.Add("AME file associated to CRISIS model " & HM.NomSinPathNiExt)
        DescripcionAdicional.Add("Original AME file name: " & System.IO.Path.GetFileName(txtAME.Text))
        Select Case boton
            ' Compute depends on the chosen option, while Generate AME always describes a single
            ' parametric earthquake scenario.
            Case cmdCompute.Name

                Select Case OpcionSeleccionada()
                    Case "optSismoNormal"
                        DescripcionAdicional.Add("Multi-scenario earthquake AME of normal type")
                        metadata.NumInt = HM.NT
                        Intensidad = New MDIntensidades
                        For i = 1 To HM.NT
                            ' The description carries the period with three decimals, so a period
                            ' of 0.5 gives "T=0.500".
                            Intensidad.Descripcion = "T=" & Format(HM.Ospec(i).T, "0.000")
                            Intensidad.Unidades = HM.Ospec(i).Unidades
                            metadata.Intensidades(i) = Intensidad
                        Next


                    Case "optSismoParametrico"
                        DescripcionAdicional.Add("Multi-scenario earthquake AME of parametric type")
                        metadata.NumInt = HM.NT
                        Intensidad = New MDIntensidades
                        For i = 1 To HM.NT
                            Intensidad.Descripcion = "T=" & Format(HM.Ospec(i).T, "0.000")
                            Intensidad.Unidades = HM.Ospec(i).Unidades
                            metadata.Intensidades(i) = Intensidad
                        Next

                    Case "optTsunami"
                        DescripcionAdicional.Add("Multi-scenario tsunami AME of linear type")
                        DescripcionAdicional.Add("Tsunami site list: " & System.IO.Path.GetFileName(txtTsunamiList.Text))
                        DescripcionAdicional.Add("Detailed topography file: " & System.IO.Path.GetFileName(txtTopography.Text))
                        DescripcionAdicional.Add("General bathimetry file: " & System.IO.Path.GetFileName(txtBatimetry.Text))
                        DescripcionAdicional.Add("Only hypocenters as sea: " & CStr(IIf(chkHypocenters.Checked, "Yes", "No")))
                        DescripcionAdicional.Add("Number of points per cross section: " & txtNPPS.Text)
                        ' A tsunami AME has one intensity, water depth in metres.
                        metadata.NumInt = 1
                        Dim IntensidadTsunami As MDIntensidades
                        IntensidadTsunami = New MDIntensidades
                        IntensidadTsunami.Descripcion = "Water depth"
                        IntensidadTsunami.Unidades = "m"
                        metadata.Intensidades(1) = IntensidadTsunami
                End Select
            Case cmdGenerate.Name
                DescripcionAdicional.Add("Single-scenario earthquake AME of parametric type")
                metadata.NumInt = HM.NT
                Intensidad = New MDIntensidades
                For i = 1 To HM.NT
                    Intensidad.Descripcion = "T=" & Format(HM.Ospec(i).T, "0.000")
                    Intensidad.Unidades = HM.Ospec(i).Unidades
                    metadata.Intensidades(i) = Intensidad
                Next
        End Select

        ' These inputs are added for every button and option.
        DescripcionAdicional.Add("Minimun magnitude: " & txtMmin.Text)
        DescripcionAdicional.Add("Number of magnitudes: " & txtNM.Text)
        DescripcionAdicional.Add("Sub-source size (km): " & txtTamMin.Text)
        DescripcionAdicional.Add("DLong: " & txtDX.Text)
        DescripcionAdicional.Add("DLat: " & txtDy.Text)

        metadata.Abstract = ""
        ' The ArrayList is zero-based, hence i - 1; each line of the abstract ends with vbNewLine.
        For i = 1 To DescripcionAdicional.Count
            metadata.Abstract += DescripcionAdicional(i - 1).ToString & vbNewLine
        Next

        ' From here on the fields are fixed text and do not depend on the form.
        metadata.IndividualName = "Crisis team"
        metadata.Organization = "Example Organization"
        metadata.PositionName = "CRISIS operator"
        metadata.Phone = "+00(00)00000000"
        metadata.Fax = "+00(00)00000000"
        metadata.Address = "100 Example Street"
        metadata.City = "Example City"
        metadata.AdministrativeArea = "Example District"
        metadata.ZipCode = "00000"
        metadata.Country = "Example Country"
        metadata.Email = "contact@company.example"
        metadata.KeyWord = "AME file"
        metadata.AccessConstrains = "None"
        metadata.UseConstrains = "Please, quote the information source"
        metadata.Language = "Español"
        metadata.CharacterSet = "-"

        ' The bounds start inverted, with north below south and east below west, which describes
        ' an empty box.
        metadata.NorthBound = -1.0E+20
        metadata.SouthBound = 1.0E+20
        metadata.WestBound = 1.0E+20
        metadata.EastBound = -1.0E+20
        metadata.Url = "http://www.company.example/"

        Return metadata

    End Function

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set, so the early
    ''' exit makes the work happen once per change. Choosing an option also replaces whatever AME
    ''' name was typed.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSismoNormal.CheckedChanged, optSismoParametrico.CheckedChanged, optTsunami.CheckedChanged
        Dim opt As RadioButton

        opt = CType(sender, RadioButton)
        If Not opt.Checked Then Exit Sub

        Select Case opt.Name
            Case "optSismoNormal"
                grpTsunamiData.Visible = False
                GroupBox1.Visible = True
                GroupBox1.BringToFront()
                txtAME.Text = HM.NomSinExt & "_Normal.AME"
            Case "optSismoParametrico"
                grpTsunamiData.Visible = False
                GroupBox1.Visible = False
                txtAME.Text = HM.NomSinExt & "_Parametrico.AME"
            Case "optTsunami"
                grpTsunamiData.Visible = True
                GroupBox1.Visible = False
                txtAME.Text = HM.NomSinExt & "_Tsunami.AME"
                grpTsunamiData.BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' Returns the Name of the checked option, or "" when none is checked; callers compare against
    ''' the Names, so "" matches no case and nothing runs.
    ''' </summary>
    Private Function OpcionSeleccionada() As String
        If optSismoNormal.Checked Then Return optSismoNormal.Name
        If optSismoParametrico.Checked Then Return optSismoParametrico.Name
        If optTsunami.Checked Then Return optTsunami.Name
        Return ""
    End Function

    ''' <summary>
    ''' The FileName pattern acts as the dialog's starting filter; the box is changed only on OK or
    ''' Yes.
    ''' </summary>
    Private Sub txtTsunamiList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTsunamiList.DoubleClick
        Dim val As DialogResult

        dial1.CheckFileExists = True
        dial1.FileName = "*.tsu"
        val = dial1.ShowDialog()
        If val <> Windows.Forms.DialogResult.OK And val <> Windows.Forms.DialogResult.Yes Then Exit Sub
        txtTsunamiList.Text = dial1.FileName
    End Sub

    Private Sub txtTopography_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTopography.DoubleClick
        Dim val As DialogResult

        dial1.CheckFileExists = True
        dial1.FileName = "*.grd"
        val = dial1.ShowDialog()
        If val <> Windows.Forms.DialogResult.OK And val <> Windows.Forms.DialogResult.Yes Then Exit Sub
        txtTopography.Text = dial1.FileName
    End Sub

    Private Sub txtBatimetry_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatimetry.DoubleClick
        Dim val As DialogResult

        dial1.CheckFileExists = True
        dial1.FileName = "*.grd"
        val = dial1.ShowDialog()
        If val <> Windows.Forms.DialogResult.OK And val <> Windows.Forms.DialogResult.Yes Then Exit Sub
        txtBatimetry.Text = dial1.FileName
    End Sub

#Region "Map handling"
    ''' <summary>
    ''' A click on the map fills the site boxes with coordinates rounded to 5 decimals, then finds
    ''' the containing sources through Locate.
    ''' </summary>
    Private Sub SiteSelection(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseClick
        Dim X As Double
        Dim Y As Double

        X = System.Math.Round(G_PicMapa.PixToLogX(e.X), 5)
        Y = System.Math.Round(G_PicMapa.PixToLogY(e.Y), 5)
        ToolTip1.SetToolTip(picMapa, "X= " & CStr(X) & ", Y= " & CStr(Y))

        txtLong.Text = CStr(X)
        txtLat.Text = CStr(Y)
        cmdGenerate.Enabled = False
        listSources.Items.Clear()
        ' Locate ignores its sender, so a text label can stand in for the button.
        Locate("Desde Site Selection", New System.EventArgs())


    End Sub

    Private Sub picMapa_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMapa.MouseMove
        Dim X As Double
        Dim Y As Double

        X = System.Math.Round(G_PicMapa.PixToLogX(e.X), 5)
        Y = System.Math.Round(G_PicMapa.PixToLogY(e.Y), 5)
        ToolTip1.SetToolTip(picMapa, "X= " & CStr(X) & ", Y= " & CStr(Y))

    End Sub

    ''' <summary>
    ''' The same clip rectangle is used as source and destination, so the bitmap is copied pixel for
    ''' pixel onto the picture box.
    ''' </summary>
    Private Sub picMapa_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMapa.Paint

        If G_PicMapa.BM Is Nothing Then Exit Sub
        e.Graphics.DrawImage(G_PicMapa.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)

    End Sub

    ''' <summary>
    ''' Lists every active seismogenic region whose polygon contains the typed site. Each item ends
    ''' in " Source n", the form GetRegionNumber parses.
    ''' </summary>
    Private Sub Locate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocate.Click

        Dim EQ_Location As New PointType
        Dim NumReg As Integer
        Dim MensajeAMostrar As String

        EQ_Location.x = CDbl(txtLong.Text)
        EQ_Location.y = CDbl(txtLat.Text)
        cmdGenerate.Enabled = False
        listSources.Items.Clear()

        For NumReg = 1 To HM.Nreg
            If HM.Reg(NumReg).Activa And HM.Reg(NumReg).TipoFuente = TipoSource.Fuente_Sismogenica Then
                If HM.Reg(NumReg).Vertices.InsidePol(EQ_Location) Then
                    listSources.Items.Add(HM.Reg(NumReg).NombreReg & " Source " & CStr(NumReg))
                End If
            End If
        Next

        MensajeAMostrar = ""
        Select Case listSources.Items.Count
            Case 0
                MensajeAMostrar = "Selected location is not inside a model source"
                cmdGenerate.Enabled = False
            ' A single match is selected here, which runs listSources_SelectedIndexChanged and
            ' fills the magnitude. With several matches Generate AME is enabled but nothing is
            ' selected, and GeneraEscenarioSimple then reports that the point is not in a source.
            Case 1
                MensajeAMostrar = ""
                listSources.SelectedIndex = 0
                cmdGenerate.Enabled = True
            Case Else
                MensajeAMostrar = "Selected location is inside several model sources. Please select one"
                cmdGenerate.Enabled = True
        End Select

        If MensajeAMostrar <> "" Then MsgBox(MensajeAMostrar, MsgBoxStyle.Information, "Selecting EQ location")

    End Sub

    ''' <summary>
    ''' Reads the region number after the last "Source" in the selected item: for "Coast Source 12",
    ''' Mid starts just past the word and gives " 12", which CInt turns into 12. InStrRev keeps this
    ''' right when a region name itself contains the word. With no selection CStr gives "" and the
    ''' result is 0.
    ''' </summary>
    Public Function GetRegionNumber() As Integer
        Dim f As Integer
        Dim Reg As String

        Reg = CStr(listSources.SelectedItem)
        If Reg = "" Then
            GetRegionNumber = 0
            Exit Function
        End If
        f = InStrRev(Reg, "Source")
        GetRegionNumber = CInt(Mid(Reg, f + 6))

    End Function

    Private Sub listSources_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listSources.SelectedIndexChanged
        Dim Mu, M0 As Double
        Dim RegionOrigen As Integer

        RegionOrigen = GetRegionNumber()
        If RegionOrigen <= 0 Then Exit Sub
        Select Case HM.Reg(RegionOrigen).Model
            Case TipoProceso.Poisson
                M0 = HM.Reg(RegionOrigen).DatPoiss.M0
                Mu = HM.Reg(RegionOrigen).DatPoiss.Emu
            Case TipoProceso.Caracteristico
                M0 = HM.Reg(RegionOrigen).DatCarac.M0
                Mu = HM.Reg(RegionOrigen).DatCarac.Mu
            Case Else
                M0 = 0
                Mu = 0
        End Select
        lblMinMax.Text = "Mmin= " & CStr(M0) & ", Mmax=" & CStr(Mu)
        ' The magnitude is preset to the upper limit, which passes the inclusive check in
        ' GeneraEscenarioSimple.
        txtMag.Text = CStr(Mu)

    End Sub


#End Region

    ''' <summary>
    ''' "Uni" is the single-scenario tab; "Multi" takes its name from the chosen option, as Opciones
    ''' does.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedTab.Name
            Case "Uni"
                txtAME.Text = HM.NomSinExt & "_Escenario.AME"

            Case "Multi"
                Select Case OpcionSeleccionada()
                    Case optSismoNormal.Name
                        txtAME.Text = HM.NomSinExt & "_Normal.AME"
                    Case optSismoParametrico.Name
                        txtAME.Text = HM.NomSinExt & "_Parametrico.AME"
                    Case optTsunami.Name
                        txtAME.Text = HM.NomSinExt & "_Tsunami.AME"
                End Select

        End Select

    End Sub


#End Region

#Region "Saving data to  file"
    ''' <summary>
    ''' Maps each control's Name to the control; CargarForma fills it, and SaveData and ReadData
    ''' handle only the controls listed here.
    ''' </summary>
    Private CC As New Hashtable

    ''' <summary>
    ''' Writes one row per control in CC: the name and the text or check state. Hashtable order is
    ''' not fixed, so the row order may vary between saves; ReadData matches rows by name.
    ''' </summary>
    Private Sub SaveData(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveFile.Click
        Dim NumArch As Integer
        Dim Entrada As DictionaryEntry
        Dim txt As TextBox
        Dim opt As RadioButton
        Dim chk As CheckBox
        Dim ide As System.Collections.IDictionaryEnumerator

        If txtCAPRADataFile.Text = "" Then
            MsgBox("Please give a name for the CAPRA data file")
            Exit Sub
        End If

        ' Guarda archivo de  datos
        NumArch = FreeFile()
        ' Output mode replaces any earlier file.
        FileOpen(NumArch, txtCAPRADataFile.Text, OpenMode.Output, OpenAccess.Write)

        ide = CC.GetEnumerator
        While ide.MoveNext
            Entrada = CType(ide.Current, DictionaryEntry)

            ' RadioButton and CheckBox are separate ButtonBase types, so each control matches one
            ' test and is written once.
            If TypeOf Entrada.Value Is TextBox Then
                txt = CType(Entrada.Value, TextBox)
                WriteLine(NumArch, txt.Name, txt.Text)
            End If

            If TypeOf Entrada.Value Is RadioButton Then
                opt = CType(Entrada.Value, RadioButton)
                WriteLine(NumArch, opt.Name, opt.Checked)
            End If

            If TypeOf Entrada.Value Is CheckBox Then
                chk = CType(Entrada.Value, CheckBox)
                WriteLine(NumArch, chk.Name, chk.Checked)
            End If
        End While

        FileClose(NumArch)

    End Sub

    ''' <summary>
    ''' Reads name/value pairs, the layout SaveData writes, until end of file. Names not in CC are
    ''' skipped, so old or foreign rows do no harm.
    ''' </summary>
    Private Sub ReadData(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCAPRADataFile.DoubleClick
        Dim ent As String
        Dim valor As Object
        Dim NumArchLec As Integer
        Dim val As DialogResult
        Dim txt As TextBox
        Dim opt As RadioButton
        Dim chk As CheckBox


        dial1.CheckFileExists = True
        dial1.FileName = "*.dac"
        val = dial1.ShowDialog()

        If val <> Windows.Forms.DialogResult.OK And val <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        txtCAPRADataFile.Text = dial1.FileName
        ent = ""
        valor = ""

        ' Abre archivo de datos
        NumArchLec = FreeFile()
        FileOpen(NumArchLec, txtCAPRADataFile.Text, OpenMode.Input, OpenAccess.Read)

        While Not EOF(NumArchLec)
            Input(NumArchLec, ent)
            Input(NumArchLec, valor)

            If CC.ContainsKey(ent) Then
                'la entrada existe
                If TypeOf CC(ent) Is TextBox Then
                    txt = CType(CC(ent), TextBox)
                    txt.Text = CStr(valor)
                End If

                If TypeOf CC(ent) Is RadioButton Then
                    opt = CType(CC(ent), RadioButton)
                    ' Setting an option to True runs Opciones, which switches the panels and
                    ' rewrites txtAME.
                    opt.Checked = CBool(valor)
                End If

                If TypeOf CC(ent) Is CheckBox Then
                    chk = CType(CC(ent), CheckBox)
                    chk.Checked = CBool(valor)
                End If


            End If
        End While

        FileClose(NumArchLec)

    End Sub

#End Region


    ''' <summary>
    ''' Sets the help topic, draws the map and the active sources on picMapa for the choice of the
    ''' single scenario's site, and lists in CC the boxes that the CAPRA data file keeps.
    ''' </summary>
    Private Sub CargarForma(ByVal sender As Object, ByVal e As EventArgs)
        ' The corners start inverted so that the first active region's GetBounds sets them.
        Dim pmax As New PointType(-1.0E+20, -1.0E+20, 0)
        Dim pmin As New PointType(1.0E+20, 1.0E+20, 0)
        Dim xmin, xmax, ymin, ymax, ancho, alto, razon As Double
        Dim i As Integer

        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(IDH_capra_ame_generation))
        hlp.SetHelpNavigator(Me, Windows.Forms.HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        List1.Items.Clear()
        ' The default AME name for the tab and option shown.
        TabControl1_SelectedIndexChanged(TabControl1, EventArgs.Empty)

        G_PicMapa = New Crisis.Graph.Graficas.GRAPH_MOS(picMapa)
        G_PicMapa.Limpia()
        For i = 1 To HM.Nreg
            If HM.Reg(i).Activa Then HM.Reg(i).Vertices.GetBounds(pmax, pmin, False)
        Next
        ' Only true when at least one active region widened the corners; otherwise only the frame
        ' is drawn.
        If pmax.x >= pmin.x Then
            ' The box of the active sources plus 5 %, with its short side widened to the
            ' picture's shape so that the map is not distorted.
            ancho = 1.05 * System.Math.Max(pmax.x - pmin.x, 0.1)
            alto = 1.05 * System.Math.Max(pmax.y - pmin.y, 0.1)
            razon = picMapa.ClientSize.Width / picMapa.ClientSize.Height
            ' Example: a source box of 10 by 4 gives 10.5 by 4.2 (ratio 2.5); in a 400 by 200
            ' picture (ratio 2) the height grows to 10.5 / 2 = 5.25. The Max with 0.1 keeps a
            ' single-point box from having zero size.
            If ancho / alto < razon Then ancho = alto * razon Else alto = ancho / razon
            xmin = (pmax.x + pmin.x - ancho) / 2
            xmax = xmin + ancho
            ymin = (pmax.y + pmin.y - alto) / 2
            ymax = ymin + alto
            G_PicMapa.Ventana(xmin, xmax, ymin, ymax)
            G_PicMapa.DibujaMapa(HM.MAPA, Color.DarkGray)
            For i = 1 To HM.Nreg
                If HM.Reg(i).Activa Then G_PicMapa.DibujaFuente(HM.Reg(i), Color.Blue, 1)
            Next
        End If
        G_PicMapa.Marco(Color.Black)
        G_PicMapa.Muestra(picMapa)

        ' The source list is one row high. Under Mono its font can be taller than the designer's
        ' ItemHeight, which leaves it no whole row, and selecting a found source then fails.
        listSources.IntegralHeight = False
        listSources.ClientSize = New Size(listSources.ClientSize.Width, System.Math.Max(listSources.ClientSize.Height, listSources.ItemHeight))

        ' Cleared first because Hashtable.Add throws on a duplicate key if the form loads again.
        CC.Clear()
        For Each c As Control In New Control() {txtMmin, txtNM, txtTamMin, txtDX, txtDy, txtAME, _
                                                optSismoNormal, optSismoParametrico, optTsunami, _
                                                txtTsunamiList, txtTopography, txtBatimetry, chkHypocenters, txtNPPS, _
                                                txtLong, txtLat, txtMag}
            CC.Add(c.Name, c)
        Next
    End Sub

    ''' <summary>
    ''' Compute (multiple scenarios of the option chosen) and Generate AME (the single scenario):
    ''' reads the boxes, writes the AME named in txtAME and shows any problem that comes back.
    ''' </summary>
    Private Sub Calcular(ByVal sender As Object, ByVal e As EventArgs)
        Dim Mmin, TamMin, DX, DY As Double
        Dim NM As Integer
        Dim md As MetaDatosCAPRA
        Dim Esce() As EscenarioSismico
        Dim boton As String
        Dim Mensaje As String

        ' Only the two compute buttons are wired here, so the sender is always a Button.
        boton = CType(sender, Button).Name
        Try
            ' Parsing comes first, so bad input is reported by the Catch before any file is
            ' opened.
            Mmin = CDbl(txtMmin.Text)
            NM = CInt(txtNM.Text)
            TamMin = CDbl(txtTamMin.Text)
            DX = CDbl(txtDX.Text)
            DY = CDbl(txtDy.Text)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            List1.Items.Clear()
            ' The metadata is built before the scenarios, because every writer takes it when it
            ' opens the AME.
            md = CreaMetadatos(boton, "")

            If boton = cmdGenerate.Name Then
                Esce = GeneraEscenarioSimple()
                ' A scenario that could not be placed has already been reported, and no AME is
                ' written for it.
                If UBound(Esce) >= 1 Then GeneraAMESismo(Esce, DX, DY, True, txtAME.Text, md)
            Else
                Select Case OpcionSeleccionada()
                    Case optSismoNormal.Name
                        GeneraAMESismo(GeneraEscenariosMultiples(Mmin, NM, TamMin), DX, DY, False, txtAME.Text, md)
                    Case optSismoParametrico.Name
                        GeneraAMESismo(GeneraEscenariosMultiples(Mmin, NM, TamMin), DX, DY, True, txtAME.Text, md)
                    Case optTsunami.Name
                        Mensaje = IniciaTsunami(Mmin, NM, TamMin, DX, DY, chkHypocenters.Checked, _
                                                txtTsunamiList.Text, txtTopography.Text, txtBatimetry.Text, _
                                                txtAME.Text, md, CInt(txtNPPS.Text))
                        ' Only the tsunami path returns a message; the earthquake paths report
                        ' through List1 and exceptions.
                        If Mensaje <> "" Then MsgBox(Mensaje, MsgBoxStyle.Critical, "Tsunami scenarios")
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Computation of seismic scenarios")
        End Try
        ' Runs after both success and a caught error, so the wait cursor never stays on.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scenarios of every active source (1-based). Each source is cut into sub-sources of about
    ''' TamMin km (SubRecursiva with the size limit only), and each sub-source gets NmagCal
    ''' magnitudes evenly spaced from Mmin (or the source's lowest magnitude, when higher) to the
    ''' source's maximum. A magnitude stands for the magnitudes within half a step of it (the ends
    ''' cut at the range), and its annual frequency is the sub-source's weight times the source's
    ''' rate of events in that range, so the frequencies of a source add up to its rate of events
    ''' above Mmin. The log lists each source's share.
    ''' </summary>
    Private Function GeneraEscenariosMultiples(ByVal Mmin As Double, ByVal NmagCal As Integer, ByVal TamMin As Double) As ERN.HazardGrid.EscenarioSismico()
        Dim Lista As New List(Of EscenarioSismico)
        Dim Nuevo As EscenarioSismico
        Dim Partes As SubRecursiva
        Dim Problemas As ArrayList
        Dim r, f, k As Integer
        Dim Ma, Mb, dM, M, Tasa As Double
        Dim Tasas(), Mags() As Double

        For r = 1 To HM.Nreg
            If Not HM.Reg(r).Activa Then Continue For
            ' A region whose triangulation reports problems is skipped, with the problems copied
            ' to the log.
            Problemas = HM.Reg(r).Triangula()
            If Problemas.Count > 0 Then
                List1.Items.AddRange(Problemas.ToArray())
                Continue For
            End If
            RangoMagnitudes(HM.Reg(r), Ma, Mb)
            ' Mmin can only raise the source's lower limit, never lower it.
            Ma = System.Math.Max(Ma, Mmin)
            ' Example: a source limited to magnitude 6 with Mmin 6.5 gives Mb <= Ma and is
            ' skipped.
            If Mb <= Ma Or NmagCal < 1 Then
                List1.Items.Add(HM.Reg(r).NombreReg & ": no magnitudes above " & CStr(Mmin))
                Continue For
            End If

            ' With no distance limits (a site at the first vertex, infinite RMAX and ratio) only the
            ' size TamMin stops the split.
            Partes = New SubRecursiva
            Partes.ObtieneFocos(HM.Reg(r), New PointType(0, 0, 0), 1.0E+30, 1.0E+30, TamMin)

            ReDim Mags(NmagCal), Tasas(NmagCal)
            ' Example: Ma = 5, Mb = 8 and NmagCal = 4 give dM = 1 and magnitudes 5, 6, 7 and 8,
            ' standing for 5 to 5.5, 5.5 to 6.5, 6.5 to 7.5 and 7.5 to 8. The rates telescope to
            ' TasaExcedencia(5) minus TasaExcedencia(8). With NmagCal = 1 the single magnitude is
            ' Ma and takes the whole range.
            If NmagCal > 1 Then dM = (Mb - Ma) / (NmagCal - 1) Else dM = 0
            For k = 1 To NmagCal
                M = Ma + (k - 1) * dM
                Mags(k) = M
                Tasas(k) = TasaExcedencia(HM.Reg(r), IIf(k = 1, Ma, M - dM / 2)) - TasaExcedencia(HM.Reg(r), IIf(k = NmagCal, Mb, M + dM / 2))
            Next

            Tasa = 0
            For f = 1 To Partes.NumFocos
                For k = 1 To NmagCal
                    Nuevo = New EscenarioSismico
                    Nuevo.Foco = Partes.Focos(f)
                    Nuevo.Magnitud = Mags(k)
                    ' The source's rate for the bin is shared out by the sub-source's weight.
                    Nuevo.FrecuenciaAnual = Tasas(k) * Partes.Focos(f).Peso
                    Nuevo.Nombre = HM.Reg(r).NombreReg & " " & CStr(f) & ", M=" & Format(Mags(k), "0.00")
                    Nuevo.RegionOrigen = r
                    Nuevo.Active = True
                    Lista.Add(Nuevo)
                    Tasa += Nuevo.FrecuenciaAnual
                Next
            Next
            List1.Items.Add(HM.Reg(r).NombreReg & ": " & CStr(Partes.NumFocos) & " sub-sources x " & CStr(NmagCal) & _
                            " magnitudes (" & Format(Ma, "0.00") & " to " & Format(Mb, "0.00") & "), rate " & Format(Tasa, "0.000E+00") & "/year")
            My.Application.DoEvents()
        Next

        ' Dim Esce(Lista.Count) gives slots 0 to Count, and CopyTo starting at 1 fills 1 to Count,
        ' leaving slot 0 unset. With no scenarios, UBound is 0 and the callers' loops do nothing.
        Dim Esce(Lista.Count) As EscenarioSismico
        Lista.CopyTo(Esce, 1)
        List1.Items.Add(CStr(Lista.Count) & " scenarios")
        Return Esce
    End Function

    ''' <summary>
    ''' Lowest and highest magnitude of a source: M0 and the largest maximum magnitude of its Mu set
    ''' (Poisson), or M0 and Mu (characteristic).
    ''' </summary>
    Private Sub RangoMagnitudes(ByVal R As RegionSismo, ByRef Ma As Double, ByRef Mb As Double)
        Dim j As Integer
        ' For a Poisson source Mb starts at M0, so a source with no Mu entries gets Mb = Ma and is
        ' skipped by the caller.
        If R.Model = TipoProceso.Caracteristico Then
            Ma = R.DatCarac.M0
            Mb = R.DatCarac.Mu
        Else
            Ma = R.DatPoiss.M0
            Mb = Ma
            For j = 1 To R.NumMu
                Mb = System.Math.Max(Mb, R.Mu(j).Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Annual rate of the source's events of magnitude above M, as the hazard run integrates it:
    ''' Poisson, Lambda0 times the truncated exponential of each Beta up to each maximum Mu, weighted
    ''' over both sets; characteristic, 1/EMt times the normal of EMag and sMt cut to [M0, Mu].
    ''' </summary>
    Private Function TasaExcedencia(ByVal R As RegionSismo, ByVal M As Double) As Double
        Dim i, j As Integer
        Dim b, Mu, M0, suma, Fu, F0 As Double

        If R.Model = TipoProceso.Caracteristico Then
            With R.DatCarac
                ' M is clamped to the source's range, so values below M0 give the full rate and
                ' values above Mu give 0.
                M = System.Math.Min(System.Math.Max(M, .M0), .Mu)
                Fu = VariableAleatoria.FNorAc((.Mu - .EMag) / .sMt)
                F0 = VariableAleatoria.FNorAc((.M0 - .EMag) / .sMt)
                ' The normal is renormalised to [M0, Mu]: at M = M0 the ratio is 1 and the rate is
                ' 1/EMt; at M = Mu it is 0.
                Return (Fu - VariableAleatoria.FNorAc((M - .EMag) / .sMt)) / (Fu - F0) / .EMt
            End With
        End If

        M0 = R.DatPoiss.M0
        M = System.Math.Max(M, M0)
        suma = 0
        For i = 1 To R.Nbeta
            b = R.Beta(i).Value
            For j = 1 To R.NumMu
                Mu = R.Mu(j).Value
                ' A maximum magnitude at or below M adds nothing, since no events of that branch
                ' exceed M.
                If M < Mu Then
                    If b = 0 Then
                        ' The b = 0 case is linear: M0 = 5, Mu = 8 and M = 6.5 give (8 - 6.5) / (8
                        ' - 5) = 0.5 of the branch weight.
                        suma += R.Beta(i).Weight * R.Mu(j).Weight * (Mu - M) / (Mu - M0)
                    Else
                        ' At M = M0 the fraction is 1 for any b, so each branch adds its full
                        ' weight; it falls to 0 as M reaches Mu.
                        suma += R.Beta(i).Weight * R.Mu(j).Weight * (System.Math.Exp(-b * (M - M0)) - System.Math.Exp(-b * (Mu - M0))) / (1 - System.Math.Exp(-b * (Mu - M0)))
                    End If
                End If
            Next
        Next
        ' With branch weights that sum to 1, the rate at M0 equals Lambda0.
        Return R.DatPoiss.Lambda0 * suma
    End Function

End Class

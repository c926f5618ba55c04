Imports CRISIS2007
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.Attenuation.Attenuation
Imports Crisis.Geometry

''' <summary>
''' The hazard model's data file (issue 4): the example that Initial Tips writes, Open, Save As,
''' the start with a file, damaged files, the XML import and the values the run derives.
''' </summary>
<Collection("HM")>
Public Class DataFileTests

    ''' <summary>
    ''' Scratch folder for the files the tests write. It is created in the type initializer.
    ''' </summary>
    Private Shared ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "crisis_issue4")

    Shared Sub New()
        IO.Directory.CreateDirectory(Dir)
        For I As Integer = 1 To ModeloAtenuacion.NUM_MODBI
            ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
    End Sub

    ''' <summary>EXAMPLE1.DAT as frmWelcome's Initial Tips writes it.</summary>
    Private Shared Function Ejemplo() As String
        ' The program writes next to its own (possibly shadow-copied) exe, where the map and
        ' cities files that the example names must also be.
        Dim destino As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmWelcome).Assembly.Location), "Example")
        Dim origen As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example")
        IO.Directory.CreateDirectory(destino)
        ' Copies the .asc files the example names. The copy is skipped when both folders are the
        ' same, because File.Copy onto the file itself throws.
        For Each asc As String In IO.Directory.GetFiles(origen, "*.asc")
            If IO.Path.GetFullPath(destino) <> IO.Path.GetFullPath(origen) Then IO.File.Copy(asc, IO.Path.Combine(destino, IO.Path.GetFileName(asc)), True)
        Next
        Using f As New frmWelcome
            GetType(frmWelcome).GetMethod("Cmdinitial_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        End Using
        Return IO.Path.Combine(destino, "EXAMPLE1.DAT")
    End Function

    ''' <summary>
    ''' Reads a data file into a fresh model and fails with the messages if LeeDatos reports any.
    ''' The messages start at index 1.
    ''' </summary>
    Private Shared Function Lee(ByVal archivo As String) As HazardModel
        Dim H As New HazardModel
        H.SetDataFile(archivo)
        Dim errores() As String = H.LeeDatos()
        Assert.True(UBound(errores) = 0, Join(errores, vbCrLf))
        Return H
    End Function

    ''' <summary>
    ''' Writes the lines to a file in Dir, overwriting any file of the same name, and returns the
    ''' file's path.
    ''' </summary>
    Private Shared Function Escribe(ByVal nombre As String, ByVal ParamArray lineas() As String) As String
        Dim archivo As String = IO.Path.Combine(Dir, nombre)
        IO.File.WriteAllLines(archivo, lineas)
        Return archivo
    End Function

    <Fact>
    Public Sub StartWithTheExampleFileReadsItAndEnablesTheOpenItems()
        Dim archivo As String = Ejemplo()
        ' The shared model is replaced before the form uses it.
        Declaraciones.HM = New HazardModel
        Using f As New frmBas
            ' The buttons are first set to their "Nuevo" state, so enabling them afterwards shows
            ' that the open took place.
            f.InicializaBotones("Nuevo")
            Declaraciones.HM.SetDataFile(archivo)
            ' The start with a file named on the command line: sender Nothing, no dialog, no question.
            GetType(frmBas).GetMethod("mnuOpen_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            Assert.EndsWith(" - EXAMPLE1", f.Text)
            Assert.True(f.cmdSeismicity.Enabled)
        End Using
        Dim H As HazardModel = Declaraciones.HM
        Assert.Equal(16, H.Nreg) : Assert.Equal(5, H.Nmod) : Assert.Equal(3, H.NT) : Assert.Equal(15, Ordenadas.NA)
        Assert.Equal("Guerrero", H.TitGen)
        Assert.Equal(0.15, H.Ospec(2).T) : Assert.Equal(1500.0, H.Ospec(3).Amax)
        Assert.Equal(5000.0, H.TR(5))
        ' The example's line has no ninth field, so the distance type stays spherical.
        Assert.Equal(TipoDistancia.ESFERICA, H.DIST_DES)               ' no ninth field
        Assert.Equal(-98.5, H.MALLA.Lof, 9) : Assert.Equal(18.5, H.MALLA.Laf, 9)
        Assert.Equal(21, H.MALLA.PolGrid(1).Nver)
        Assert.EndsWith("Guerrerov2.atn", H.AttMod(3).NombreModelo)
        Assert.Equal(0, H.AttMod(3).TipoBuiltIn) : Assert.Equal(TipoDistancia.RUPTURA, H.AttMod(3).TipoDis)
        Assert.Equal(1, H.AttMod(5).TipoBuiltIn) : Assert.Equal("A&S Other not HW Rock", H.AttMod(5).NombreModelo)
        Assert.Equal(2.0, H.AttMod(5).Parametros(1)) : Assert.Equal(1.0, H.AttMod(5).CoefUnidades)
        With H.Reg(1)
            Assert.Equal("Baja California interplaca sur", .NombreReg)
            Assert.Equal(8, .Vertices.Nver) : Assert.Equal(5.0, .Vertices.Vertice(8).z)
            Assert.Equal(4.5, .DatPoiss.M0)
            ' With no eighth field, M2 is taken as Emu + 3 sMu: 7.231 + 3*0.157 = 7.702.
            Assert.Equal(7.231 + 3 * 0.157, .DatPoiss.M2, 9)             ' no eighth field
        End With
        With H.Reg(8)
            Assert.Equal("Subducción_Michoacán", .NombreReg) : Assert.Equal(TipoProceso.Caracteristico, .Model)
            Assert.Equal(1, .Npolate) : Assert.Equal("Ley_especial_DF", .PolAte(1).NombrePol)
            Assert.Equal(2, .Imo(1)) : Assert.Equal(4, .PolAte(1).Nver)
        End With
        ' Every source is counted as either characteristic or Poisson.
        Assert.Equal(H.Nreg - H.NumRegCaract, H.NumRegPoisson)
        Assert.Equal(2, H.MAPA.NumLineas) : Assert.Equal(11, H.MAPA.Linea(2).Length)
        Assert.Equal(10, H.COORDCIUD.NumerodeSitios) : Assert.Equal("Guerrero", H.COORDCIUD.Sitio(3).Estado)
    End Sub

    <Fact>
    Public Sub SaveAsWritesAFileThatReadsBackToTheSameModel()
        Dim H As HazardModel = Lee(Ejemplo())
        ' Switching to RUPTURA makes the saved file carry a distance type other than the default
        ' one.
        H.DIST_DES = TipoDistancia.RUPTURA
        H.SetDataFile(IO.Path.Combine(Dir, "copia.DAT"))
        CRISISVB.SalvarArchivoDatos(H)
        Dim H2 As HazardModel = Lee(H.SFILE)
        Assert.Equal(TipoDistancia.RUPTURA, H2.DIST_DES)
        Assert.Equal("Subducción_Michoacán", H2.Reg(8).NombreReg)
        Assert.Equal(H.Reg(1).DatPoiss.M2, H2.Reg(1).DatPoiss.M2, 9)
        ' Written again, the model read back gives the very same file.
        H2.SetDataFile(IO.Path.Combine(Dir, "copia2.DAT"))
        CRISISVB.SalvarArchivoDatos(H2)
        ' The round trip is stable: the second save is textually identical to the first.
        Assert.Equal(IO.File.ReadAllText(H.SFILE), IO.File.ReadAllText(H2.SFILE))
    End Sub

    <Fact>
    Public Sub ASiteListModelReadsItsSitesAsOneRow()
        ' Each site line holds a longitude, a latitude, a name and a state.
        Dim sitios As String = Escribe("sitios.txt", "-99.133,19.433,Mexico City,CDMX", "-99.886,16.863,Acapulco,Guerrero")
        Dim H As HazardModel = Lee(Escribe("lista.DAT", "[CRISIS2007 format. Be careful when editing this file by hand]", "1,0,0,0,0,1,0,0", "Two sites", "0,0,1,5",
                                          "1,1,1000,gal", "300,3,11,100,200,500,1000,5000,3", sitios, " 0 ", "Empty", "Empty"))
        ' Sites from a list are stored as one row: Nlo is the number of sites and Nla is 1. The
        ' nearest site to (-99.8, 17) is site 2.
        Assert.Equal(TipoSitios.Jerarquizado, H.MALLA.TipoSites)
        Assert.Equal(2, H.MALLA.Nlo) : Assert.Equal(1, H.MALLA.Nla)
        Assert.Equal(-99.886, H.MALLA.LongLat(2, 1).x)
        Assert.Equal(2, H.MALLA.SacaIndices(New PointType(-99.8, 17, 0), ERN.FileTypes.TipoInterpolacion.PuntoMasCercano).X)
        Assert.True(H.MAPA.IsEmpty) : Assert.True(H.COORDCIUD.IsEmpty)
    End Sub

    <Theory>
    <InlineData("bad number", "Line 16: Lambda0: 'x4.26' is not a number")>
    <InlineData("short line", "Line 16: seismicity of source 1 (S): 7 or 8 values expected, 6 found")>
    <InlineData("cut", "The file ends before vertex 2 of source 1 (S)")>
    <InlineData("not dat", "Line 1: not a CRISIS2007 data file")>
    <InlineData("bad model", "Line 11: attenuation model 2 does not exist")>
    <InlineData("no map", "Line 18: cannot read the map file")>
    Public Sub ADamagedFileListsWhatIsWrong(ByVal caso As String, ByVal mensaje As String)
        Dim lineas As New List(Of String)(New String() {"[CRISIS2007 format. Be careful when editing this file by hand]", "1,0,0,0,0,0,0,0", "T", "1,1,1,5",
                                          "1,1,1000,gal", "300,3,11,100,200,500,1000,5000", "-100,18,1,1,2,2", "0", "m.atn",
                                          "S", "1,0,1,True,1,1", "3", "-100,18,5", "-99,18,5", "-99,19,5", "4.26,1.674,0.082,7.231,0.157,7,4.5", "0", "Empty", "Empty"})
        Select Case caso
            Case "bad number" : lineas(15) = "x4.26,1.674,0.082,7.231,0.157,7,4.5"
            Case "short line" : lineas(15) = "4.26,1.674,0.082,7.231,0.157,7"
            Case "cut" : lineas.RemoveRange(13, lineas.Count - 13)
            Case "not dat" : lineas(0) = "hello"
            Case "bad model" : lineas(10) = "1,0,2,True,1,1"
            Case "no map" : lineas(17) = IO.Path.Combine(Dir, "nomap.asc")
        End Select
        Dim H As New HazardModel
        H.SetDataFile(Escribe("roto.DAT", lineas.ToArray()))
        Dim errores() As String = H.LeeDatos()
        ' Exactly one message is expected, at index 1.
        Assert.Equal(1, UBound(errores))
        Assert.StartsWith(mensaje, errores(1))
    End Sub

    <Fact>
    Public Sub ImportXmlReadsTheDatFieldsAndReportsMissingOnes()
        ' Malla has Loi -100, Dlo 0.5 and Nlo 3, so Lof = -100 + 2*0.5 = -99.
        Dim xml As String = "<CRISIS2007><FILERES>1</FILERES><FILEGRA>0</FILEGRA><FILEMAP>1</FILEMAP><FILEFUE>0</FILEFUE><FILEDES>0</FILEDES><TipoSites>0</TipoSites><FILESMX>0</FILESMX><FILEEPS>0</FILEEPS>" &
            "<TitGen>X</TitGen><NA>10</NA><Ordenada><T>0.1</T><A0>2</A0><AU>900</AU><Unidades>gal</Unidades></Ordenada>" &
            "<RMAX>300</RMAX><FACT_MIN>3</FACT_MIN><DIST_MIN>11</DIST_MIN><TR>1</TR><TR>2</TR><TR>3</TR><TR>4</TR><TR>5</TR>" &
            "<Malla><Loi>-100</Loi><Lai>18</Lai><Dlo>0.5</Dlo><Dla>0.5</Dla><Nlo>3</Nlo><Nla>2</Nla></Malla>" &
            "<ModeloAtenuacion><NombreModelo>SEA</NombreModelo><TipoBuiltIn>2</TipoBuiltIn><Parametro>1</Parametro><WAmaxBI>0</WAmaxBI><CoefUnidades>981</CoefUnidades></ModeloAtenuacion>" &
            "<Region><NombreReg>A</NombreReg><Model>2</Model><TipoFuente>0</TipoFuente><Imo>1</Imo><Activa>True</Activa><Rrup_K1>1</Rrup_K1><Rrup_K2>1</Rrup_K2>" &
            "<Vertice><x>-100</x><y>18</y><z>10</z></Vertice><Vertice><x>-99</x><y>18</y><z>10</z></Vertice><Vertice><x>-99</x><y>19</y><z>20</z></Vertice>" &
            "<DatCarac><EMt>50</EMt><T0>10</T0><D>7</D><F>0.1</F><sMt>0.2</sMt><M0>6.5</M0><Mu>8</Mu></DatCarac>" &
            "<PolAte><NombrePol>P</NombrePol><Vertice><x>-100</x><y>18</y></Vertice><Imo>1</Imo></PolAte></Region></CRISIS2007>"
        Dim archivo As String = IO.Path.Combine(Dir, "modelo.xml")
        IO.File.WriteAllText(archivo, xml)
        ' errores starts as "?" so the assertion proves that a clean import sets it to "".
        Dim errores As String = "?"
        Dim H As HazardModel = HazardModel.ImportXML(archivo, errores)
        Assert.Equal("", errores)
        ' The model takes its name from the XML file, with a .DAT extension.
        Assert.Equal("modelo", H.NomSinPathNiExt) : Assert.EndsWith("modelo.DAT", H.SFILE)
        Assert.Equal(2, H.AttMod(1).TipoBuiltIn) : Assert.Equal(1.0, H.AttMod(1).Parametros(1)) : Assert.Equal(981.0, H.AttMod(1).CoefUnidades)
        Assert.Equal(3, H.Reg(1).Vertices.Nver) : Assert.Equal(20.0, H.Reg(1).Vertices.Vertice(3).z)
        Assert.Equal(-99.0, H.MALLA.Lof) : Assert.Equal(1, H.Reg(1).PolAte(1).Nver)
        ' With sMt removed, the message names the region number, the tag and the empty value.
        IO.File.WriteAllText(archivo, xml.Replace("<sMt>0.2</sMt>", ""))
        HazardModel.ImportXML(archivo, errores)
        Assert.Equal("<Region> 1 <DatCarac>: sMt: '' is not a number", errores)
    End Sub

    <Fact>
    Public Sub BetaAndMuSetsFollowTheSeismicityAndWeighOne()
        Dim R As New RegionSismo(0, 0)
        With R.DatPoiss
            .M0 = 4.5 : .EBeta = 2 : .cBeta = 0.2 : .Emu = 7.2 : .sMu = 0.2 : .M1 = 7 : .M2 = 7.6
        End With
        Dim sb As Double = 0, sm As Double = 0
        For i As Integer = 1 To R.Nbeta : sb += R.Beta(i).Weight : Next
        For i As Integer = 1 To R.NumMu
            sm += R.Mu(i).Weight
            ' Every Mu value lies within [M1, M2] = [7, 7.6].
            Assert.InRange(R.Mu(i).Value, 7.0, 7.6)
        Next
        Assert.Equal(1.0, sb, 12) : Assert.Equal(1.0, sm, 12)
        Assert.True(R.Nbeta > 1 And R.NumMu > 1)
        Assert.InRange(R.EMuTrunc, 7.2, 7.3)                              ' pulled up by the cut at 7.0
        ' An edit of the seismicity, as frmDS makes it, is seen at the next read.
        R.DatPoiss.cBeta = 0 : R.DatPoiss.sMu = 0 : R.DatPoiss.Emu = 8
        Assert.Equal(1, R.Nbeta) : Assert.Equal(2.0, R.Beta(1).Value) : Assert.Equal(1.0, R.Beta(1).Weight)
        Assert.Equal(1, R.NumMu) : Assert.Equal(7.6, R.Mu(1).Value) : Assert.Equal(7.6, R.EMuTrunc)
        ' The characteristic magnitude is max(M0, D + F ln T0).
        R.DatCarac.M0 = 6.5 : R.DatCarac.D = 7 : R.DatCarac.F = 0.5 : R.DatCarac.T0 = 10
        ' 7 + 0.5*ln 10 is about 8.151, above M0. With F = -1 the formula gives about 4.697, below
        ' 6.5, so EMag falls back to M0.
        Assert.Equal(7 + 0.5 * Math.Log(10), R.DatCarac.EMag, 12)
        R.DatCarac.F = -1
        Assert.Equal(6.5, R.DatCarac.EMag)
    End Sub

    <Fact>
    Public Sub GridSitesIndicesWeightsAndPolygons()
        Dim M As New MallaCalculo
        ' Nodes run from (-101, 15) in steps of 0.5, 6 across and 8 up, so Lof is -98.5 and Laf is
        ' 18.5.
        M.Loi = -101 : M.Lai = 15 : M.Dlo = 0.5 : M.Dla = 0.5 : M.Nlo = 6 : M.Nla = 8
        Dim linea As String = M.SitioToString(2, 3)
        ' Node (2, 3) lies at longitude -100.5 and latitude 16, written in columns 1-10 and 14-23.
        Assert.Equal(-100.5, CDbl(Mid(linea, 1, 10))) : Assert.Equal(16.0, CDbl(Mid(linea, 14, 10)))
        Dim p As New PointType(-100.6, 15.9, 0)
        ' For (-100.6, 15.9) the nearest node is (2, 3), while linear interpolation gives the
        ' cell's lower-left node (1, 2). The far point (-90, 0) is held to column 6 and row 1.
        Assert.Equal(New Point(2, 3), M.SacaIndices(p, ERN.FileTypes.TipoInterpolacion.PuntoMasCercano))
        Assert.Equal(New Point(1, 2), M.SacaIndices(p, ERN.FileTypes.TipoInterpolacion.Lineal))
        Assert.Equal(New Point(6, 1), M.SacaIndices(New PointType(-90, 0, 0), ERN.FileTypes.TipoInterpolacion.PuntoMasCercano))
        Dim i, j As Integer
        ' The offsets within the cell are 0.8 in x and 0.8 in y, so the four corner weights are
        ' 0.2*0.2, 0.8*0.2, 0.8*0.8 and 0.2*0.8.
        Dim w() As Double = M.SacaPesos4pts(-100.6, 15.9, i, j)
        Assert.Equal(1, i) : Assert.Equal(2, j)
        Assert.Equal(0.2 * 0.2, w(1), 12) : Assert.Equal(0.8 * 0.2, w(2), 12) : Assert.Equal(0.8 * 0.8, w(3), 12) : Assert.Equal(0.2 * 0.8, w(4), 12)
        M.SacaPesos4pts(M.Lof, M.Laf, i, j)
        Assert.Equal(5, i) : Assert.Equal(7, j)                           ' the last cell, never past it
        ' With no polygons, every point counts as inside, so the result is non-zero.
        Assert.NotEqual(0, M.DentroPoligonosReductores(p))                 ' no polygons: everywhere
        Dim pol As New Poligono(3)
        ' A triangle with corners (-101, 15), (-100, 15) and (-101, 16). The point (-100.8, 15.2)
        ' lies inside it and (-98, 18) lies outside.
        pol.AddVertice(1, New PointType(-101, 15, 0)) : pol.AddVertice(2, New PointType(-100, 15, 0)) : pol.AddVertice(3, New PointType(-101, 16, 0))
        M.NPolGrid = 1 : ReDim M.PolGrid(1) : M.PolGrid(1) = pol
        Assert.Equal(1, M.DentroPoligonosReductores(New PointType(-100.8, 15.2, 0)))
        Assert.Equal(0, M.DentroPoligonosReductores(New PointType(-98, 18, 0)))
        Assert.False(M.PuntoFueCalculado(New PointType(-98, 18, 0)))
        Assert.True(M.PuntoFueCalculado(New PointType(-100.8, 15.2, 0)))
    End Sub

    <Fact>
    Public Sub ModelListsAndDataFileNames()
        Dim H As New HazardModel
        H.SetDataFile("C:\datos\EXAMPLE1.DAT")
        Assert.Equal("C:\datos\EXAMPLE1", H.NomSinExt) : Assert.Equal("EXAMPLE1.DAT", H.NomSinPath) : Assert.Equal("EXAMPLE1", H.NomSinPathNiExt)
        ' frmBuiltIn hands in one object for every model it makes: each stored model is a copy.
        Dim A As New ModeloAtenuacion
        A.Initialize(0, 0, 0)
        A.NombreModelo = "uno" : A.Parametros(1) = 1
        H.AddAttMod(A)
        A.NombreModelo = "dos" : A.Parametros(1) = 2
        H.AddAttMod(A)
        H.SetAttMod(1, A)
        A.Parametros(1) = 3
        Assert.Equal(2, H.Nmod)
        Assert.Equal("dos", H.AttMod(1).NombreModelo) : Assert.Equal(2.0, H.AttMod(1).Parametros(1)) : Assert.Equal(2.0, H.AttMod(2).Parametros(1))
        ' Deleting a model moves the models after it down by one index.
        H.DeleteAttMod(1)
        Assert.Equal(1, H.Nmod) : Assert.Equal("dos", H.AttMod(1).NombreModelo)
        For Each nombre As String In New String() {"a", "b", "c"}
            Dim R As New RegionSismo(0, 0)
            R.NombreReg = nombre
            H.AddRegion(R)
        Next
        H.DeleteRegion(2)
        Assert.Equal(2, H.Nreg) : Assert.Equal("c", H.Reg(2).NombreReg)
        ' Growing the list to two polygons leaves the new one with no vertices and a model index
        ' of 0.
        H.Reg(2).RedimPoligonos(2)
        Assert.Equal(2, H.Reg(2).Npolate) : Assert.Equal(0, H.Reg(2).PolAte(2).Nver) : Assert.Equal(0, H.Reg(2).Imo(2))
    End Sub

End Class

Imports Crisis.Geometry
Imports ERN.FileTypes
Imports ERN.FileTypes.Enumeraciones

Public Class FileTypesTests
    ''' <summary>
    ''' Each call makes its own folder under the temp path, named with a GUID in "N" form (32 hex
    ''' digits, no hyphens). Tests that write files with the same name therefore never collide.
    ''' </summary>
    Private Shared Function Temporal(ByVal nombre As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "crisis_ft_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return Path.Combine(dir, nombre)
    End Function

    ' z = x^2 + 10 y on x = 0..3, y = 0..2 (one blank node at x = 3, y = 2), written as Surfer DSAA.
    Private Shared Function LeeMallaEjemplo(ByRef avances As List(Of Double)) As ModGRN
        ' The header gives nx ny, then the x, y and z ranges, then rows of z from y = 0 upward.
        ' The rows are 0 1 4 9, then 10 11 14 19, then 20 21 24, so the last value falls on node
        ' (3, 2).
        Dim archivo As String = Temporal("malla.grd")
        File.WriteAllText(archivo, "DSAA" & vbCrLf & "4 3" & vbCrLf & "0 3" & vbCrLf & "0 2" & vbCrLf & "0 29" & vbCrLf &
                          "0 1 4 9" & vbCrLf & "10 11 14 19" & vbCrLf & "20 21 24" & vbCrLf & "1.70141e38" & vbCrLf)
        Dim g As New ModGRN(TipoVariable.Level)
        Dim lista As New List(Of Double)
        ' The handler keeps each percentage the reader reports. The test expects one report per
        ' grid row.
        AddHandler g.Avance, Sub(msg As String, porC As Double) lista.Add(porC)
        g.ReadGRNFromFile(archivo)
        ' avances is filled only after the read returns, so the caller gets every report the read
        ' raised.
        avances = lista
        Return g
    End Function

    <Fact>
    Public Sub DsaaGridReadBackExactAtNodesBilinearBetweenNaNOutside()
        Dim avances As List(Of Double) = Nothing
        Dim g As ModGRN = LeeMallaEjemplo(avances)
        ' Three rows give three reports, each a further third of the file.
        Assert.Equal(New Double() {100 / 3, 200 / 3, 100}, avances.ToArray())
        ' At a node every interpolation mode must return the stored value: (2, 1) holds 2^2 + 10 =
        ' 14, and (0, 0) holds 0.
        For Each interp As TipoInterpolacion In [Enum].GetValues(GetType(TipoInterpolacion))
            Assert.Equal(14.0, g.GetZValue(New PointType(2, 1, 0), interp))
            Assert.Equal(0.0, g.GetZValue(New PointType(0, 0, 0), interp))
        Next
        ' Bilinear in the cell (1..2, 0..1): corners 1, 4, 11, 14.
        Assert.Equal(1 + 3 * 0.25 + 10 * 0.5, g.GetZValue(New PointType(1.25, 0.5, 0), TipoInterpolacion.BIL), 12)
        ' The quadratic fit reproduces x^2 + 10 y exactly, also at the grid's edge.
        Assert.Equal(1.5 * 1.5 + 10 * 0.3, g.GetZValue(New PointType(1.5, 0.3, 0), TipoInterpolacion.Bicuadrado), 12)
        ' Here 0.2^2 + 10 * 0.7 = 7.04, in the first cell at the lower-left corner.
        Assert.Equal(0.2 * 0.2 + 10 * 0.7, g.GetZValue(New PointType(0.2, 0.7, 0), TipoInterpolacion.Bicuadrado), 12)
        ' The node nearest (1.8, 0.1) is (2, 0), whose value is 2^2 + 0 = 4.
        Assert.Equal(4.0, g.GetZValue(New PointType(1.8, 0.1, 0), TipoInterpolacion.PuntoMasCercano))
        ' x = 3.01 lies just past the last column at x = 3, so the point reads NaN instead of
        ' being extrapolated.
        Assert.False(g.InsideGrid(New PointType(3.01, 1, 0)))
        Assert.True(Double.IsNaN(g.GetZValue(New PointType(3.01, 1, 0), TipoInterpolacion.BIL)))
        ' y = -0.5 lies below the first row at y = 0.
        Assert.True(Double.IsNaN(g.GetZValue(New PointType(1, -0.5, 0), TipoInterpolacion.Bicuadrado)))
        ' The blank node reads as NaN, and so does any value that leans on it.
        Assert.True(Double.IsNaN(g.GetZValue(New PointType(3, 2, 0), TipoInterpolacion.PuntoMasCercano)))
        ' (2.5, 1.5) lies in the cell that has (3, 2) as a corner, so the bilinear weighting takes
        ' in that NaN.
        Assert.True(Double.IsNaN(g.GetZValue(New PointType(2.5, 1.5, 0), TipoInterpolacion.BIL)))
        ' (1, 2) is a node on the same top row as the blank one and gives 1 + 20 = 21, so only
        ' values that lean on the blank node are lost.
        Assert.Equal(21.0, g.GetZValue(New PointType(1, 2, 0), TipoInterpolacion.BIL))
    End Sub

    <Fact>
    Public Sub GridBuiltNodeByNodeAndTopographyReadFromFile()
        ' As frmCAPRA fills a scenario grid: nodes from GetCoordinates, values by SetZValue.
        Dim g As New ModGRN(TipoVariable.Intensidad, 3, 2, -101.0, -100.0, 17.0, 17.5, 0, 0)
        ' The grid is 3 columns by 2 rows over x -101..-100 and y 17..17.5, so nodes are 0.5
        ' apart. Indices start at 1, so node (2, 2) sits at -101 + 0.5 = -100.5 and y = 17.5.
        Dim p As PointType = g.GetCoordinates(2, 2)
        Assert.Equal(-100.5, p.x)
        Assert.Equal(17.5, p.y)
        ' Node (3, 2) is the top-right corner, (-100, 17.5).
        g.SetZValue(3, 2, 8.0)
        Assert.Equal(8.0, g.GetZValue(g.GetCoordinates(3, 2), TipoInterpolacion.BIL))
        ' -100.25 lies halfway between nodes 2 and 3 of the top row. Node 2 was never set, and the
        ' expected 4 is half of 8, so an unset node of a built grid counts as 0.
        Assert.Equal(4.0, g.GetZValue(New PointType(-100.25, 17.5, 0), TipoInterpolacion.BIL))
        ' An unread grid or topography holds nothing: NaN everywhere.
        Dim t As New ModTopo
        Assert.True(Double.IsNaN(t.SacaAltitud(New PointType(0, 0, 0), TipoInterpolacion.Bicuadrado)))
        Dim a As String = Temporal("topo.grd")
        ' Here the header and the first row share one line. Each row reads -5 at x = 0 and 5 at x
        ' = 1, so z = 10x - 5, which is 0 at x = 0.5 for any y.
        File.WriteAllText(a, "DSAA 2 2 0 1 0 1 -5 5" & vbLf & "-5 5" & vbLf & "-5 5" & vbLf)
        t.ReadGRNFromFile(a)
        Assert.Equal(0.0, t.SacaAltitud(New PointType(0.5, 0.9, 0), TipoInterpolacion.Bicuadrado), 12)
        ' A file that does not start with DSAA must raise InvalidDataException rather than leave
        ' an empty grid.
        File.WriteAllText(a, "DSBB")
        Assert.Throws(Of InvalidDataException)(Sub() t.ReadGRNFromFile(a))
    End Sub

    <Fact>
    Public Sub ShapefileWrittenByShapeIsReadBackRecordByRecord()
        ' No extension is given; the .shx and .dbf read later show that Shape adds the suffixes
        ' itself.
        Dim nombre As String = Temporal("fuentes")
        ' Element 0 stays Nothing; only elements 1 and 2 describe fields.
        Dim campos(2) As DBFFieldDescriptor
        campos(1) = New DBFFieldDescriptor("NOMBRE", "C"c, CByte(8), CByte(0))
        campos(2) = New DBFFieldDescriptor("MAG", "N"c, CByte(6), CByte(2))
        Dim s As New Shape
        ' In the ESRI shapefile standard, type 5 is polygon. Below, 1 is point, 3 polyline and 8
        ' multipoint.
        s.OpenCreate(nombre, 5, campos)
        ' Record 1: two rings; the second ring's points are added before the first ring is finished.
        Dim r As New ShapeRecord(5)
        ' The second argument of AddPoint is the part number. Points group by part whatever the
        ' order they arrive in: part 1 gets (0,0), (0,1), (0,0) and part 2 gets (10,10), (11,10).
        r.AddPoint(New PointType(0, 0, 0), 1)
        r.AddPoint(New PointType(10, 10, 0), 2)
        r.AddPoint(New PointType(0, 1, 0), 1)
        r.AddPoint(New PointType(11, 10, 0), 2)
        r.AddPoint(New PointType(0, 0, 0), 1)
        Dim f As New DBFRecord(True, 2)
        ' The name is longer than the 8-character field and is written cut to "Pacífico".
        f.Valor(1) = "Pacífico-Rivera"
        ' With 2 decimals, 7.256 becomes "7.26", right-aligned in 6 characters.
        f.Valor(2) = 7.256
        s.AddRecord(f, r)
        r = New ShapeRecord(5)
        r.AddPoint(New PointType(-5, -6, 0), 1)
        f = New DBFRecord(True, 2)
        f.Valor(1) = "B"
        ' 1234.5 needs "1234.50", which is 7 characters against the field's 6, so six asterisks
        ' are written.
        f.Valor(2) = 1234.5
        s.AddRecord(f, r)
        s.Close()

        Dim l As New Shape
        Assert.True(l.OpenRead(nombre))
        Assert.Equal(5, l.ShapeType)
        Assert.Equal(2, l.NumRecords)
        l.LeeRecordSHP(1)
        Assert.Equal(2, l.RecordSHP.NumParts)
        ' The parts come back in the order their points were added: three points, then two.
        Assert.Equal(3, l.RecordSHP.NumPointsOfPart(1))
        Assert.Equal(2, l.RecordSHP.NumPointsOfPart(2))
        Assert.Equal(1.0, l.RecordSHP.GetPoint(2, 1).y)
        Assert.Equal(11.0, l.RecordSHP.GetPoint(2, 2).x)
        l.LeeRecordSHP(2)
        Assert.Equal(1, l.RecordSHP.NumPointsOfPart(1))
        Assert.Equal(-6.0, l.RecordSHP.GetPoint(1, 1).y)
        l.Close()

        ' The index gives each record's offset and length in 16-bit words; the .dbf holds 2 rows of
        ' 1 + 8 + 6 bytes after a 32 + 2 * 32 + 1 byte header, text left and numbers right, and a
        ' number too wide for its field as asterisks.
        Dim shx() As Byte = File.ReadAllBytes(nombre & ".shx")
        ' After the 100-byte header, each .shx entry holds an offset and a length, big-endian, in
        ' 16-bit words. Record 1 starts at word 50 (byte 100) and holds 66 words (132 bytes).
        ' Record 2 starts at 50 + 4 + 66 = 120.
        Assert.Equal(New Byte() {0, 0, 0, 50, 0, 0, 0, 66, 0, 0, 0, 120}, shx.Skip(100).Take(12).ToArray())
        ' Record 1 is 4 + 32 + 4 + 4 + 2*4 + 5*16 = 132 bytes; record 2, with one part and one
        ' point, is 4 + 32 + 4 + 4 + 4 + 16 = 64; each adds an 8-byte record header.
        Assert.Equal(100 + 8 + 132 + 8 + 64, New FileInfo(nombre & ".shp").Length)
        Dim dbf() As Byte = File.ReadAllBytes(nombre & ".dbf")
        ' Bytes 4 to 7 of the .dbf header hold the record count, little-endian.
        Assert.Equal(2, BitConverter.ToInt32(dbf, 4))
        ' The .dbf is a 32-byte header plus 32 bytes per field plus a terminator, 97 in all, then
        ' two 15-byte rows and one end-of-file byte.
        Assert.Equal(97 + 2 * 15 + 1, dbf.Length)
        ' Code page 1252 keeps "í" to one byte. Each row begins with a blank deletion flag.
        Assert.Equal(" Pacífico  7.26 B       ******", Text.Encoding.GetEncoding(1252).GetString(dbf, 97, 30))
    End Sub

    <Fact>
    Public Sub MultipointAndPointFilesAndUnreadableFiles()
        Dim nombre As String = Temporal("puntos")
        Dim campos(1) As DBFFieldDescriptor
        campos(1) = New DBFFieldDescriptor("NOMBRE", "C"c, CByte(10), CByte(0))
        Dim s As New Shape
        ' Multipoint records take part 0 for every point.
        s.OpenCreate(nombre, 8, campos)
        Dim r As New ShapeRecord(8)
        r.AddPoint(New PointType(1, 2, 5), 0)
        r.AddPoint(New PointType(3, 4, 5), 0)
        s.AddRecord(New DBFRecord(True, 1), r)
        s.Close()
        Assert.True(s.OpenRead(nombre))
        Assert.Equal(8, s.ShapeType)
        s.LeeRecordSHP(1)
        Assert.Equal(2, s.RecordSHP.NumPoints)
        Assert.Equal(3.0, s.RecordSHP.GetPoint(2, 0).x)
        ' Both points were added with z = 5, yet z reads back as 0.
        Assert.Equal(0.0, s.RecordSHP.GetPoint(2, 0).z)

        ' Calling OpenCreate again on the same base name replaces the multipoint files with a
        ' point file, as the type 1 read back shows.
        s.OpenCreate(nombre, 1, campos)
        r = New ShapeRecord(1)
        r.AddPoint(New PointType(-99.1, 19.4, 10), 0)
        s.AddRecord(New DBFRecord(True, 1), r)
        s.Close()
        Assert.True(s.OpenRead(nombre))
        Assert.Equal(1, s.ShapeType)
        s.LeeRecordSHP(1)
        Assert.Equal(19.4, s.RecordSHP.GetPoint(1, 0).y)

        ' OpenRead returns False, without throwing, both for a missing file and for a .shp of 200
        ' "x" characters.
        Assert.False(s.OpenRead(nombre & "_missing"))
        File.WriteAllText(nombre & "_text.shp", New String("x"c, 200))
        Assert.False(s.OpenRead(nombre & "_text"))
    End Sub
End Class

''' <summary>Export SHP and Import SHP on the example model (they share the global HM).</summary>
<Collection("HM")>
Public Class ShapeImportExportTests
    Shared Sub New()
        For I As Integer = 1 To Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI
            Crisis.Attenuation.Attenuation.ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
    End Sub

    Private Shared Function Ejemplo() As Crisis.GeneralClasses.HazardModel
        ' The example data is looked for beside the application assembly. The .asc files are
        ' copied there only when the two folders differ, since File.Copy onto the same path
        ' throws.
        Dim destino As String = Path.Combine(Path.GetDirectoryName(GetType(CRISIS2007.frmWelcome).Assembly.Location), "Example")
        Dim origen As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example")
        Directory.CreateDirectory(destino)
        For Each asc As String In Directory.GetFiles(origen, "*.asc")
            If Path.GetFullPath(destino) <> Path.GetFullPath(origen) Then File.Copy(asc, Path.Combine(destino, Path.GetFileName(asc)), True)
        Next
        Using f As New CRISIS2007.frmWelcome
            GetType(CRISIS2007.frmWelcome).GetMethod("Cmdinitial_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        End Using
        Dim H As New Crisis.GeneralClasses.HazardModel
        H.SetDataFile(Path.Combine(destino, "EXAMPLE1.DAT"))
        Dim errores() As String = H.LeeDatos()
        ' LeeDatos returns messages, and UBound 0 counts as success. Otherwise the messages are
        ' joined into the failure text.
        Assert.True(UBound(errores) = 0, Join(errores, vbCrLf))
        Return H
    End Function

    ' importShape after its file box has listed nombre.shp: each record's first part selected, with
    ' the given Reverse Order; then the Import button.
    Private Shared Sub Importa(ByVal nombre As String, ByVal clave As String, ByVal regActiva As Integer, ByVal invierte As String)
        Using f As New CRISIS2007.importShape
            Dim t As Type = GetType(CRISIS2007.importShape)
            ' The private fields Obj, Clave and RegActiva are set directly, giving cmdImport_Click
            ' the state the file box would leave.
            Dim obj As Shape = t.GetField("Obj", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
            Assert.True(obj.OpenRead(nombre))
            t.GetField("Clave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, clave)
            t.GetField("RegActiva", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, regActiva)
            ' Grid rows start at 0 and records at 1, hence a - 1.
            f.Grid.RowCount = obj.NumRecords
            For a As Integer = 1 To obj.NumRecords
                f.Grid.Item("Objeto", a - 1).Value = a
                f.Grid.Item("SubObjeto", a - 1).Value = 1
                f.Grid.Item("Selected", a - 1).Value = "YES"
                f.Grid.Item("ReverseOrder", a - 1).Value = invierte
            Next
            t.GetMethod("cmdImport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        End Using
    End Sub

    <Fact>
    Public Sub ExampleSourcesExportedAndImportedBackAsNewSourcesAndSpecialRegions()
        Dim H As Crisis.GeneralClasses.HazardModel = Ejemplo()
        CRISIS2007.Declaraciones.HM = H
        Dim n As Integer = H.Nreg
        Dim nombre As String = Path.Combine(Path.GetTempPath(), "crisis_ft_" & Guid.NewGuid().ToString("N"))
        ' ExportToShape returns "" on success and the reason on failure, as the last assertion
        ' shows.
        Assert.Equal("", H.ExportToShape(nombre))
        ' With "Fuentes", each record becomes a new area source appended after the existing ones,
        ' so Nreg doubles.
        Importa(nombre, "Fuentes", 1, "YES")
        Assert.Equal(2 * n, H.Nreg)
        For i As Integer = 1 To n
            With H.Reg(n + i)
                ' Names take the form "Polygon record-part", and only part 1 is selected.
                Assert.Equal("Polygon " & i & "-1", .NombreReg)
                Assert.Equal(Crisis.GeneralFunctions.Enumerations.TipoSource.Area, .TipoFuente)
                ' Every vertex keeps its x and y and comes back with z = 0.
                Assert.Equal(H.Reg(i).Vertices.Nver, .Vertices.Nver)
                For j As Integer = 1 To .Vertices.Nver
                    Assert.Equal(H.Reg(i).Vertices.Vertice(j).x, .Vertices.Vertice(j).x)
                    Assert.Equal(H.Reg(i).Vertices.Vertice(j).y, .Vertices.Vertice(j).y)
                    Assert.Equal(0.0, .Vertices.Vertice(j).z)
                Next
            End With
        Next
        ' As special attenuation regions the file's order is kept: the source's points reversed.
        Dim npol As Integer = H.Reg(2).Npolate
        Importa(nombre, "PolAte", 2, "YES")
        Assert.Equal(npol + n, H.Reg(2).Npolate)
        ' So the new polygon's first vertex is the last vertex of source 1.
        With H.Reg(2).PolAte(npol + 1)
            Assert.Equal(H.Reg(1).Vertices.Nver, .Nver)
            Assert.Equal(H.Reg(1).Vertices.Vertice(.Nver).x, .Vertice(1).x)
        End With

        ' A model of several source types writes one file per type; lines keep their order.
        H.Nreg = 3
        H.Reg(2).TipoFuente = Crisis.GeneralFunctions.Enumerations.TipoSource.Line
        H.Reg(3).TipoFuente = Crisis.GeneralFunctions.Enumerations.TipoSource.Point
        ' The export adds _line, _point and _area to the base name, one file per type present.
        Assert.Equal("", H.ExportToShape(nombre))
        Dim s As New Shape
        Assert.True(s.OpenRead(nombre & "_line"))
        ' Lines are written as type 3 (polyline) and points as type 8 (multipoint).
        Assert.Equal(3, s.ShapeType)
        s.LeeRecordSHP(1)
        Assert.Equal(H.Reg(2).Vertices.Nver, s.RecordSHP.NumPointsOfPart(1))
        Assert.Equal(H.Reg(2).Vertices.Vertice(1).x, s.RecordSHP.GetPoint(1, 1).x)
        Assert.True(s.OpenRead(nombre & "_point"))
        Assert.Equal(8, s.ShapeType)
        Assert.True(s.OpenRead(nombre & "_area"))
        Assert.Equal(1, s.NumRecords)
        ' A folder that does not exist: the reason comes back instead of "".
        Assert.NotEqual("", H.ExportToShape(Path.Combine(nombre, "missing", "x")))
    End Sub
End Class

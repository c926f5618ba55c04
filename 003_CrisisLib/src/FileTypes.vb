Namespace ERN.FileTypes
    Public Enum TipoInterpolacion
        Bicuadrado
        PuntoMasCercano
        PoligonoMasCercano
        Lineal
        BIL
    End Enum
    ''' <summary>
    ''' A regular grid of values: NX columns from Xmin to Xmax and NY rows from Ymin (row 1, south) to
    ''' Ymax, with nodes on both edges. Z(col, row) is 1-based; blank nodes hold NaN.
    ''' </summary>
    Public Class ModGRN
        Public Tipo As TipoVariable
        Public NX As Integer
        Public NY As Integer
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
        Public Zmin As Double
        Public Zmax As Double
        Public Z(,) As Double
        ''' <summary>An empty grid, to be filled by ReadGRNFromFile.</summary>
        Public Sub New(ByVal tipo As TipoVariable)
            Me.Tipo = tipo
            ReDim Z(0, 0)
        End Sub
        ''' <summary>A grid of NX by NY nodes spanning the given box, every value 0.</summary>
        Public Sub New(ByVal tipo As TipoVariable, ByVal NX As Short, ByVal NY As Short, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double, ByVal Zmin As Double, ByVal Zmax As Double)
            Me.Tipo = tipo
            Me.NX = NX
            Me.NY = NY
            Me.Xmin = Xmin
            Me.Xmax = Xmax
            Me.Ymin = Ymin
            Me.Ymax = Ymax
            Me.Zmin = Zmin
            Me.Zmax = Zmax
            ReDim Z(NX, NY)
        End Sub
        ''' <summary>Progress of a long task: a message and the percentage done, 0 to 100.</summary>
        Public Event Avance(ByVal msg As String, ByVal porC As Double)
        ''' <summary>Raises Avance for a long task that the grid's owner runs on it.</summary>
        Public Sub InformaAvance(ByVal msg As String, ByVal porC As Double)
            RaiseEvent Avance(msg, porC)
        End Sub
        ''' <summary>
        ''' Reads a Surfer ASCII grid (DSAA): the word DSAA, then nx ny, xlo xhi, ylo yhi, zlo zhi, then
        ''' ny rows of nx values, the south row (ylo) first. Values of 1.70141E+38 or more are blanks
        ''' (NaN). Numbers use "." decimals and may be split over lines in any way. Raises Avance after
        ''' each row.
        ''' </summary>
        Public Sub ReadGRNFromFile(ByVal archivo As String)
            Dim ci As CultureInfo = CultureInfo.InvariantCulture
            Dim datos() As String = File.ReadAllText(archivo).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If datos.Length < 9 OrElse datos(0).ToUpperInvariant() <> "DSAA" Then
                Throw New InvalidDataException("File " & archivo & " is not a Surfer ASCII (DSAA) grid")
            End If
            NX = Integer.Parse(datos(1), ci)
            NY = Integer.Parse(datos(2), ci)
            Xmin = Double.Parse(datos(3), NumberStyles.Float, ci)
            Xmax = Double.Parse(datos(4), NumberStyles.Float, ci)
            Ymin = Double.Parse(datos(5), NumberStyles.Float, ci)
            Ymax = Double.Parse(datos(6), NumberStyles.Float, ci)
            Zmin = Double.Parse(datos(7), NumberStyles.Float, ci)
            Zmax = Double.Parse(datos(8), NumberStyles.Float, ci)
            If datos.Length < 9 + NX * NY Then
                Throw New InvalidDataException("Grid file " & archivo & " holds fewer than its " & NX * NY & " values")
            End If
            ReDim Z(NX, NY)
            Dim k As Integer = 9
            For j As Integer = 1 To NY
                For i As Integer = 1 To NX
                    Z(i, j) = Double.Parse(datos(k), NumberStyles.Float, ci)
                    If Z(i, j) >= 1.70141E+38 Then Z(i, j) = Double.NaN
                    k += 1
                Next i
                RaiseEvent Avance("Reading grid " & archivo, 100.0 * j / NY)
            Next j
        End Sub
        ''' <summary>
        ''' Value at p: Bicuadrado fits a quadratic through the 3 x 3 nodes around p, Lineal and BIL
        ''' interpolate bilinearly in p's cell, PuntoMasCercano and PoligonoMasCercano take the nearest
        ''' node. All are exact at the nodes. NaN outside the grid or when a blank node takes part.
        ''' </summary>
        Public Function GetZValue(ByVal p As PointType, ByVal interp As TipoInterpolacion) As Double
            If Not InsideGrid(p) Then Return Double.NaN
            Dim orden As Integer
            Select Case interp
                Case TipoInterpolacion.Bicuadrado
                    orden = 3
                Case TipoInterpolacion.Lineal, TipoInterpolacion.BIL
                    orden = 2
                Case Else
                    orden = 1
            End Select
            Dim ix() As Integer = Nothing, iy() As Integer = Nothing
            Dim wx() As Double = Nothing, wy() As Double = Nothing
            Pesos(Posicion(p.x, Xmin, Xmax, NX), NX, orden, ix, wx)
            Pesos(Posicion(p.y, Ymin, Ymax, NY), NY, orden, iy, wy)
            Dim valor As Double = 0
            For a As Integer = 0 To ix.Length - 1
                For b As Integer = 0 To iy.Length - 1
                    ' A node of weight 0 adds nothing, even when it is blank.
                    If wx(a) * wy(b) <> 0 Then valor += wx(a) * wy(b) * Z(ix(a), iy(b))
                Next b
            Next a
            Return valor
        End Function
        ' Fractional 1-based column (or row) of coordinate v on an axis of n nodes from vmin to vmax.
        Private Shared Function Posicion(ByVal v As Double, ByVal vmin As Double, ByVal vmax As Double, ByVal n As Integer) As Double
            If n <= 1 Then Return 1
            Return 1 + (v - vmin) / (vmax - vmin) * (n - 1)
        End Function
        ' Nodes and Lagrange weights along one axis for a polynomial through "orden" neighbouring nodes
        ' (1 the nearest, 2 linear, 3 quadratic) around position f; fewer when the axis has fewer nodes.
        Private Shared Sub Pesos(ByVal f As Double, ByVal n As Integer, ByVal orden As Integer, ByRef idx() As Integer, ByRef w() As Double)
            Dim m As Integer = System.Math.Min(orden, n)
            Dim i0 As Integer
            If m = 2 Then
                i0 = CInt(System.Math.Floor(f))
            Else
                i0 = CInt(System.Math.Round(f)) - (m - 1) \ 2
            End If
            i0 = System.Math.Max(1, System.Math.Min(i0, n - m + 1))
            ReDim idx(m - 1), w(m - 1)
            For a As Integer = 0 To m - 1
                idx(a) = i0 + a
                w(a) = 1
                For b As Integer = 0 To m - 1
                    If b <> a Then w(a) *= (f - (i0 + b)) / (a - b)
                Next b
            Next a
        End Sub
        ''' <summary>True when p lies within the grid's box (edges included).</summary>
        Public Function InsideGrid(ByVal p As PointType) As Boolean
            If NX < 1 OrElse NY < 1 Then Return False
            ' A rounding-size margin keeps the edge nodes given by GetCoordinates inside.
            Dim tx As Double = 0.000000001 * (Xmax - Xmin), ty As Double = 0.000000001 * (Ymax - Ymin)
            Return p.x >= Xmin - tx AndAlso p.x <= Xmax + tx AndAlso p.y >= Ymin - ty AndAlso p.y <= Ymax + ty
        End Function
        ''' <summary>Position of node (column i, row j), both from 1; z is 0.</summary>
        Public Function GetCoordinates(ByVal i As Integer, ByVal j As Integer) As PointType
            Dim dx As Double = 0, dy As Double = 0
            If NX > 1 Then dx = (Xmax - Xmin) / (NX - 1)
            If NY > 1 Then dy = (Ymax - Ymin) / (NY - 1)
            Return New PointType(Xmin + (i - 1) * dx, Ymin + (j - 1) * dy, 0)
        End Function
        ''' <summary>Sets the value of node (column i, row j), both from 1.</summary>
        Public Sub SetZValue(ByVal i As Integer, ByVal j As Integer, ByVal z As Double)
            Me.Z(i, j) = z
        End Sub
    End Class
    ''' <summary>
    ''' A topography grid: levels in metres, positive on land, read with ReadGRNFromFile.
    ''' </summary>
    Public Class ModTopo
        Inherits ModGRN
        Public Sub New()
            MyBase.New(TipoVariable.Level)
        End Sub
        ''' <summary>Altitude at p, as GetZValue (NaN outside the grid).</summary>
        Public Function SacaAltitud(ByVal p As PointType, ByVal interp As TipoInterpolacion) As Double
            Return GetZValue(p, interp)
        End Function
    End Class
    ''' <summary>Extent and node count of a grid, as in a Surfer header.</summary>
    Public Class GridHeader
        Public NX As Integer
        Public NY As Integer
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
        Public Zmin As Double
        Public Zmax As Double
        Public Sub New(ByVal NX As Short, ByVal NY As Short, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double, ByVal Zmin As Double, ByVal Zmax As Double)
            Me.NX = NX
            Me.NY = NY
            Me.Xmin = Xmin
            Me.Xmax = Xmax
            Me.Ymin = Ymin
            Me.Ymax = Ymax
            Me.Zmin = Zmin
            Me.Zmax = Zmax
        End Sub
    End Class
    ''' <summary>
    ''' ESRI shapefile (.shp, .shx, .dbf) reader and writer, after the public ESRI Shapefile Technical
    ''' Description (1998). Reading: OpenRead loads the .shp (the .shx and .dbf are not needed), then
    ''' LeeRecordSHP(i) puts record i (1..NumRecords) in RecordSHP. Writing: OpenCreate, AddRecord for
    ''' each record, then Close writes the three files. Shapes handled: 1 Point, 3 PolyLine, 5 Polygon
    ''' and 8 MultiPoint, x and y only; records without points are null shapes. The .dbf is dBase III
    ''' with Windows-1252 text.
    ''' </summary>
    Public Class Shape
        Public ShapeType As Integer
        Public NumRecords As Integer
        Public RecordSHP As ShapeRecord
        ' Reading: the whole .shp and the offset of each record's content in it.
        Private Datos() As Byte
        Private Inicio As New List(Of Integer)
        ' Writing: the path without extension, the fields (1-based) and the records added so far.
        Private Archivo As String = ""
        Private Campos() As DBFFieldDescriptor
        Private Contenidos As New List(Of Byte())
        Private Filas As New List(Of Byte())
        Private Caja(3) As Double
        Private Shared ReadOnly Codigo As Encoding = Encoding.GetEncoding(1252)
        Public Sub New()
            RecordSHP = New ShapeRecord(0)
        End Sub
        ''' <summary>Opens nombreSinExtension.shp for reading; False when it is missing or not a shapefile.</summary>
        Public Function OpenRead(ByVal nombreSinExtension As String) As Boolean
            Close()
            Try
                Datos = File.ReadAllBytes(nombreSinExtension & ".shp")
            Catch ex As Exception
                Return False
            End Try
            If Datos.Length < 100 OrElse EnteroBE(Datos, 0) <> 9994 Then
                Datos = Nothing
                Return False
            End If
            ShapeType = BitConverter.ToInt32(Datos, 32)
            Dim pos As Integer = 100
            Do While pos + 12 <= Datos.Length
                Dim largo As Integer = 2 * EnteroBE(Datos, pos + 4)
                If pos + 8 + largo > Datos.Length Then Exit Do
                Inicio.Add(pos + 8)
                pos += 8 + largo
            Loop
            NumRecords = Inicio.Count
            Return True
        End Function
        ''' <summary>Starts a new shapefile; campos(1..n) are the .dbf fields.</summary>
        Public Sub OpenCreate(ByVal nombreSinExtension As String, ByVal shapeType As Integer, ByVal campos() As DBFFieldDescriptor)
            Close()
            Archivo = nombreSinExtension
            Me.ShapeType = shapeType
            Me.Campos = campos
            NumRecords = 0
            Caja = New Double() {Double.MaxValue, Double.MaxValue, Double.MinValue, Double.MinValue}
        End Sub
        ''' <summary>Reads record i (from 1) into RecordSHP.</summary>
        Public Sub LeeRecordSHP(ByVal i As Integer)
            Dim pos As Integer = Inicio(i - 1)
            Dim rec As New ShapeRecord(ShapeType)
            Dim np As Integer = 0, npt As Integer = 0, pp As Integer
            Select Case BitConverter.ToInt32(Datos, pos)
                Case 1
                    npt = 1
                    pp = pos + 4
                Case 3, 5
                    np = BitConverter.ToInt32(Datos, pos + 36)
                    npt = BitConverter.ToInt32(Datos, pos + 40)
                    For k As Integer = 0 To np - 1
                        rec.Partes.Add(BitConverter.ToInt32(Datos, pos + 44 + 4 * k))
                    Next k
                    pp = pos + 44 + 4 * np
                Case 8
                    npt = BitConverter.ToInt32(Datos, pos + 36)
                    pp = pos + 40
            End Select
            For k As Integer = 0 To npt - 1
                rec.X.Add(BitConverter.ToDouble(Datos, pp + 16 * k))
                rec.Y.Add(BitConverter.ToDouble(Datos, pp + 16 * k + 8))
            Next k
            rec.NumParts = np
            rec.NumPoints = npt
            RecordSHP = rec
        End Sub
        ''' <summary>Appends a record to the shapefile being written: its shape and its field values.</summary>
        Public Sub AddRecord(ByVal dbf As DBFRecord, ByVal rec As ShapeRecord)
            Dim ms As New MemoryStream
            Dim bw As New BinaryWriter(ms)
            Dim bx() As Double = {Double.MaxValue, Double.MaxValue, Double.MinValue, Double.MinValue}
            For k As Integer = 0 To rec.NumPoints - 1
                bx(0) = System.Math.Min(bx(0), rec.X(k))
                bx(1) = System.Math.Min(bx(1), rec.Y(k))
                bx(2) = System.Math.Max(bx(2), rec.X(k))
                bx(3) = System.Math.Max(bx(3), rec.Y(k))
            Next k
            If rec.NumPoints = 0 Then
                bw.Write(0)
            Else
                For k As Integer = 0 To 1
                    Caja(k) = System.Math.Min(Caja(k), bx(k))
                    Caja(k + 2) = System.Math.Max(Caja(k + 2), bx(k + 2))
                Next k
                bw.Write(ShapeType)
                If ShapeType <> 1 Then
                    For k As Integer = 0 To 3
                        bw.Write(bx(k))
                    Next k
                    If ShapeType = 3 OrElse ShapeType = 5 Then bw.Write(rec.NumParts)
                    bw.Write(rec.NumPoints)
                    If ShapeType = 3 OrElse ShapeType = 5 Then
                        For Each inicioParte As Integer In rec.Partes
                            bw.Write(inicioParte)
                        Next
                    End If
                End If
                For k As Integer = 0 To If(ShapeType = 1, 0, rec.NumPoints - 1)
                    bw.Write(rec.X(k))
                    bw.Write(rec.Y(k))
                Next k
            End If
            bw.Flush()
            Contenidos.Add(ms.ToArray())
            ' The .dbf row: the deletion flag, then each field in its width, text to the left and
            ' numbers to the right; a number too wide for its field is written as asterisks.
            Dim fila As New List(Of Byte)
            fila.Add(AscW(If(dbf.Activo, " "c, "*"c)))
            For k As Integer = 1 To UBound(Campos)
                Dim c As DBFFieldDescriptor = Campos(k)
                Dim texto As String = ""
                If c.Tipo = "N"c OrElse c.Tipo = "F"c Then
                    If dbf.Valor(k) IsNot Nothing Then texto = CDbl(dbf.Valor(k)).ToString("F" & c.Decimales, CultureInfo.InvariantCulture)
                    If texto.Length > c.Longitud Then texto = New String("*"c, c.Longitud)
                    texto = texto.PadLeft(c.Longitud)
                ElseIf dbf.Valor(k) IsNot Nothing Then
                    texto = CStr(dbf.Valor(k))
                End If
                Dim b() As Byte = Codigo.GetBytes(texto)
                For m As Integer = 0 To c.Longitud - 1
                    fila.Add(If(m < b.Length, b(m), CByte(32)))
                Next m
            Next k
            Filas.Add(fila.ToArray())
            NumRecords = Contenidos.Count
        End Sub
        ''' <summary>Ends the work on the file: a file being written is saved as .shp, .shx and .dbf.</summary>
        Public Sub Close()
            If Archivo <> "" Then Escribe()
            Archivo = ""
            Contenidos.Clear()
            Filas.Clear()
            Datos = Nothing
            Inicio.Clear()
        End Sub
        Private Sub Escribe()
            If Contenidos.Count = 0 OrElse Caja(0) > Caja(2) Then Caja = New Double() {0, 0, 0, 0}
            Dim largo As Integer = 100
            For Each c As Byte() In Contenidos
                largo += 8 + c.Length
            Next
            Using shp As New BinaryWriter(File.Create(Archivo & ".shp")), shx As New BinaryWriter(File.Create(Archivo & ".shx"))
                Encabezado(shp, largo)
                Encabezado(shx, 100 + 8 * Contenidos.Count)
                Dim pos As Integer = 100
                For k As Integer = 0 To Contenidos.Count - 1
                    EscribeBE(shp, k + 1)
                    EscribeBE(shp, Contenidos(k).Length \ 2)
                    shp.Write(Contenidos(k))
                    EscribeBE(shx, pos \ 2)
                    EscribeBE(shx, Contenidos(k).Length \ 2)
                    pos += 8 + Contenidos(k).Length
                Next k
            End Using
            Dim largoFila As Integer = 1
            For k As Integer = 1 To UBound(Campos)
                largoFila += Campos(k).Longitud
            Next k
            Using dbf As New BinaryWriter(File.Create(Archivo & ".dbf"))
                dbf.Write(CByte(3))
                dbf.Write(CByte(Now.Year - 1900))
                dbf.Write(CByte(Now.Month))
                dbf.Write(CByte(Now.Day))
                dbf.Write(Filas.Count)
                dbf.Write(CShort(32 + 32 * UBound(Campos) + 1))
                dbf.Write(CShort(largoFila))
                dbf.Write(New Byte(16) {})
                ' Language driver 0x57: Windows ANSI (1252).
                dbf.Write(CByte(&H57))
                dbf.Write(New Byte(1) {})
                For k As Integer = 1 To UBound(Campos)
                    Dim nombre(10) As Byte
                    Dim b() As Byte = Encoding.ASCII.GetBytes(Campos(k).Nombre)
                    Array.Copy(b, nombre, System.Math.Min(b.Length, 10))
                    dbf.Write(nombre)
                    dbf.Write(CByte(AscW(Campos(k).Tipo)))
                    dbf.Write(New Byte(3) {})
                    dbf.Write(Campos(k).Longitud)
                    dbf.Write(Campos(k).Decimales)
                    dbf.Write(New Byte(13) {})
                Next k
                dbf.Write(CByte(&HD))
                For Each f As Byte() In Filas
                    dbf.Write(f)
                Next
                dbf.Write(CByte(&H1A))
            End Using
        End Sub
        ' The 100-byte header shared by the .shp and the .shx; largo is the file length in bytes.
        Private Sub Encabezado(ByVal bw As BinaryWriter, ByVal largo As Integer)
            EscribeBE(bw, 9994)
            For k As Integer = 1 To 5
                bw.Write(0)
            Next k
            EscribeBE(bw, largo \ 2)
            bw.Write(1000)
            bw.Write(ShapeType)
            For k As Integer = 0 To 3
                bw.Write(Caja(k))
            Next k
            For k As Integer = 1 To 4
                bw.Write(0.0)
            Next k
        End Sub
        Private Shared Sub EscribeBE(ByVal bw As BinaryWriter, ByVal v As Integer)
            Dim b() As Byte = BitConverter.GetBytes(v)
            Array.Reverse(b)
            bw.Write(b)
        End Sub
        Private Shared Function EnteroBE(ByVal b() As Byte, ByVal pos As Integer) As Integer
            Return (CInt(b(pos)) << 24) Or (CInt(b(pos + 1)) << 16) Or (CInt(b(pos + 2)) << 8) Or b(pos + 3)
        End Function
    End Class
    ''' <summary>
    ''' The shape of one shapefile record: its points in order and, for polylines and polygons, the
    ''' parts they form. Parts count from 1 and points within a part from 1; part 0 means all the
    ''' points (multipoints and points have no parts).
    ''' </summary>
    Public Class ShapeRecord
        Public NumParts As Integer
        Public NumPoints As Integer
        Friend Tipo As Integer
        Friend X As New List(Of Double)
        Friend Y As New List(Of Double)
        ' Index in X and Y of the first point of each part.
        Friend Partes As New List(Of Integer)
        Public Sub New(ByVal shapeType As Integer)
            Tipo = shapeType
        End Sub
        Public Function NumPointsOfPart(ByVal part As Integer) As Integer
            Return If(part < NumParts, Partes(part), NumPoints) - Partes(part - 1)
        End Function
        Public Function GetPoint(ByVal i As Integer, ByVal part As Integer) As PointType
            Dim k As Integer = i - 1
            If part > 0 Then k += Partes(part - 1)
            Return New PointType(X(k), Y(k), 0)
        End Function
        ''' <summary>Adds p (x and y) at the end of a part; polylines and polygons gain parts up to that
        ''' one as needed (part 0 counts as part 1).</summary>
        Public Sub AddPoint(ByVal p As PointType, ByVal part As Integer)
            Dim k As Integer = X.Count
            If Tipo = 3 OrElse Tipo = 5 Then
                part = System.Math.Max(part, 1)
                Do While NumParts < part
                    Partes.Add(X.Count)
                    NumParts += 1
                Loop
                If part < NumParts Then k = Partes(part)
                For m As Integer = part To NumParts - 1
                    Partes(m) += 1
                Next m
            End If
            X.Insert(k, p.x)
            Y.Insert(k, p.y)
            NumPoints += 1
        End Sub
    End Class
    ''' <summary>The field values of one record, Valor(1..n); Activo False marks it deleted.</summary>
    Public Class DBFRecord
        Public Valor() As Object
        Public Activo As Boolean
        Public Sub New(ByVal a As Boolean, ByVal numCampos As Integer)
            Activo = a
            ReDim Valor(numCampos)
        End Sub
    End Class
    ''' <summary>A .dbf field: name (up to 10 characters), type ("C" text, "N" number), width and
    ''' decimals.</summary>
    Public Class DBFFieldDescriptor
        Public Nombre As String
        Public Tipo As Char
        Public Longitud As Byte
        Public Decimales As Byte
        Public Sub New(ByVal nombre As String, ByVal tipo As Char, ByVal longitud As Byte, ByVal decimales As Byte)
            Me.Nombre = nombre
            Me.Tipo = tipo
            Me.Longitud = longitud
            Me.Decimales = decimales
        End Sub
    End Class
    Public Module Enumeraciones
        Public Enum TipoVariable
            Espesor
            Level
            Intensidad
        End Enum
        Public Enum TipoAmenaza
            Sismo
            Inundacion
        End Enum
    End Module
End Namespace

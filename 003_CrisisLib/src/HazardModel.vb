Imports Crisis.Geometry
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Attenuation.Attenuation
Imports ERN.FileTypes
Imports ERN.FileTypes.Enumeraciones
Imports ERN.RandomFunctions
Imports ERN.MetadatosCAPRA
Imports ERN.HazardGrid
Namespace Crisis.GeneralClasses
    Public Class HazardModel
        Public Shared NM As Integer = 21
        Public Shared NmDes As Integer = 11
        Public Shared NrDes As Integer = 10
        Public Shared NTMAX As Integer = 40
        Public Shared NREGMAX As Integer = 500
        Public Shared MODMAX As Integer = 30
        Public Shared NMAXDIST As Integer = TipoDistancia.RUPTURA
        Public Reg() As RegionSismo
        Public AttMod() As ModeloAtenuacion
        Public Ospec() As Ordenadas
        Public MALLA As MallaCalculo
        Public MAPA As Mapita
        Public COORDCIUD As Lista
        Public NT As Integer
        Public Nreg As Integer
        Public Nmod As Integer
        Public TR() As Double
        Public TitGen As String
        Public FILEEPS As Integer
        Public FILESMX As Integer
        Public FILEGRA As Integer
        Public FILEMAP As Integer
        Public FILEFUE As Integer
        Public FILEDES As Integer
        Public FILERES As Integer
        Public RMAX As Double
        Public FACT_MIN As Double
        Public DIST_MIN As Double
        Public DIST_DES As TipoDistancia
        Public SFILE As String
        Public BatchFile As String
        Public NomSinExt As String
        Public NomSinPath As String
        Public NomSinPathNiExt As String
        Public NumRegPoisson As Integer
        Public NumRegCaract As Integer
        ''' <summary>
        ''' An empty, untitled model: no sources, models or periods, an empty grid, map and cities.
        ''' </summary>
        Public Sub New()
            ReDim Reg(0)
            ReDim AttMod(0)
            ReDim Ospec(0)
            ReDim TR(5)
            MALLA = New MallaCalculo
            MAPA = New Mapita
            COORDCIUD = New Lista
            TitGen = ""
            SFILE = ""
            BatchFile = ""
            NomSinExt = ""
            NomSinPath = ""
            NomSinPathNiExt = ""
        End Sub
        Public Shared Function ImportXML(ByVal archivo As String, ByRef errors As String) As HazardModel
            Throw New NotImplementedException()
        End Function
        Public Sub SetDataFile(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetBatchFile(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Function LeeDatos() As String()
            Throw New NotImplementedException()
        End Function
        Public Sub AddRegion(ByVal R As RegionSismo)
            Throw New NotImplementedException()
        End Sub
        Public Sub DeleteRegion(ByVal i As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddAttMod(ByVal A As ModeloAtenuacion)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetAttMod(ByVal i As Integer, ByVal A As ModeloAtenuacion)
            Throw New NotImplementedException()
        End Sub
        Public Sub DeleteAttMod(ByVal i As Integer)
            Throw New NotImplementedException()
        End Sub

        Public Function CalculaMallaDesagregacion() As MallaCalculo
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Writes the sources as a shapefile archivo.shp/.shx/.dbf (archivo has no extension), one record
        ''' per source with its name in field NOMBRE: area sources as polygons, line sources as polylines,
        ''' point sources as multipoints, x and y only. A shapefile holds one shape type, so a model that
        ''' mixes types gets one file per type, archivo_area, archivo_line and archivo_point. Polygon rings
        ''' are closed and in reverse order, so a counter-clockwise source becomes the clockwise ring that
        ''' shapefiles expect (Import SHP reverses them back). Returns "" on success, else the reason.
        ''' </summary>
        Public Function ExportToShape(ByVal archivo As String) As String
            Dim tipos() As TipoSource = {TipoSource.Area, TipoSource.Line, TipoSource.Point}
            Dim codigos() As Integer = {5, 3, 8}
            Dim sufijos() As String = {"_area", "_line", "_point"}
            Dim cuantos(2) As Integer, numTipos As Integer = 0
            Dim campos(1) As DBFFieldDescriptor
            campos(1) = New DBFFieldDescriptor("NOMBRE", "C"c, CByte(100), CByte(0))
            Try
                For i As Integer = 1 To Nreg
                    cuantos(Array.IndexOf(tipos, Reg(i).TipoFuente)) += 1
                Next i
                For k As Integer = 0 To 2
                    If cuantos(k) > 0 Then numTipos += 1
                Next k
                For k As Integer = 0 To 2
                    If cuantos(k) = 0 Then Continue For
                    Dim shp As New Shape
                    shp.OpenCreate(archivo & If(numTipos > 1, sufijos(k), ""), codigos(k), campos)
                    For i As Integer = 1 To Nreg
                        If Reg(i).TipoFuente <> tipos(k) Then Continue For
                        Dim rec As New ShapeRecord(codigos(k))
                        Dim nv As Integer = Reg(i).Vertices.Nver
                        If tipos(k) = TipoSource.Area Then
                            For j As Integer = nv To 1 Step -1
                                rec.AddPoint(Reg(i).Vertices.Vertice(j), 1)
                            Next j
                            If nv > 0 Then rec.AddPoint(Reg(i).Vertices.Vertice(nv), 1)
                        Else
                            For j As Integer = 1 To nv
                                rec.AddPoint(Reg(i).Vertices.Vertice(j), If(tipos(k) = TipoSource.Line, 1, 0))
                            Next j
                        End If
                        Dim fila As New DBFRecord(True, 1)
                        fila.Valor(1) = Reg(i).NombreReg
                        shp.AddRecord(fila, rec)
                    Next i
                    shp.Close()
                Next k
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function
    End Class
End Namespace

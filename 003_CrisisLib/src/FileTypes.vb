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
Namespace ERN.FileTypes
    Public Enum TipoInterpolacion
        Bicuadrado
        PuntoMasCercano
        PoligonoMasCercano
        Lineal
        BIL
    End Enum
    Public Class ModGRN
        Public Sub New(ByVal tipo As TipoVariable)
            Throw New NotImplementedException()
        End Sub
        Public Sub New(ByVal tipo As TipoVariable, ByVal NX As Short, ByVal NY As Short, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double, ByVal Zmin As Double, ByVal Zmax As Double)
            Throw New NotImplementedException()
        End Sub
        Public Event Avance(ByVal msg As String, ByVal porC As Double)
        Public Sub ReadGRNFromFile(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Function GetZValue(ByVal p As PointType, ByVal interp As TipoInterpolacion) As Double
            Throw New NotImplementedException()
        End Function
        Public Function InsideGrid(ByVal p As PointType) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function GetCoordinates(ByVal i As Integer, ByVal j As Integer) As PointType
            Throw New NotImplementedException()
        End Function
        Public Sub SetZValue(ByVal i As Integer, ByVal j As Integer, ByVal z As Double)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class ModTopo
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Function SacaAltitud(ByVal p As PointType, ByVal interp As TipoInterpolacion) As Double
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class GridHeader
        Public Sub New(ByVal NX As Short, ByVal NY As Short, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double, ByVal Zmin As Double, ByVal Zmax As Double)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class Shape
        Public ShapeType As Integer
        Public NumRecords As Integer
        Public RecordSHP As ShapeRecord
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Function OpenRead(ByVal nombreSinExtension As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Sub OpenCreate(ByVal nombreSinExtension As String, ByVal shapeType As Integer, ByVal campos() As DBFFieldDescriptor)
            Throw New NotImplementedException()
        End Sub
        Public Sub LeeRecordSHP(ByVal i As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddRecord(ByVal dbf As DBFRecord, ByVal rec As ShapeRecord)
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class ShapeRecord
        Public NumParts As Integer
        Public NumPoints As Integer
        Public Sub New(ByVal shapeType As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Function NumPointsOfPart(ByVal part As Integer) As Integer
            Throw New NotImplementedException()
        End Function
        Public Function GetPoint(ByVal i As Integer, ByVal part As Integer) As PointType
            Throw New NotImplementedException()
        End Function
        Public Sub AddPoint(ByVal p As PointType, ByVal part As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class DBFRecord
        Public Valor() As Object
        Public Sub New(ByVal a As Boolean, ByVal numCampos As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class DBFFieldDescriptor
        Public Sub New(ByVal nombre As String, ByVal tipo As Char, ByVal longitud As Byte, ByVal decimales As Byte)
            Throw New NotImplementedException()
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

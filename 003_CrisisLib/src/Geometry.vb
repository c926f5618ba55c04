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
Namespace Crisis.Geometry
    Public Class PointType
        Public x As Double
        Public y As Double
        Public z As Double
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Throw New NotImplementedException()
        End Sub
        Public Sub New(ByVal p As PointType)
            Throw New NotImplementedException()
        End Sub
        Public Sub IgualaCon(ByVal p As PointType)
            Throw New NotImplementedException()
        End Sub
        Public Function KiloNormaliza(ByVal origen As PointType) As PointType
            Throw New NotImplementedException()
        End Function
        Public Function DesKiloNormaliza(ByVal origen As PointType) As PointType
            Throw New NotImplementedException()
        End Function
        Public Shared Function DistanceKm(ByVal a As PointType, ByVal b As PointType) As Double
            Throw New NotImplementedException()
        End Function
        Public Shared Operator +(ByVal a As PointType, ByVal b As PointType) As PointType
            Throw New NotImplementedException()
        End Operator
        Public Shared Operator -(ByVal a As PointType, ByVal b As PointType) As PointType
            Throw New NotImplementedException()
        End Operator
        Public Shared Operator *(ByVal a As PointType, ByVal f As Double) As PointType
            Throw New NotImplementedException()
        End Operator
    End Class
    Public Class BoundingBox
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
        Public Sub New(ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class Triangulo
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Sub Iguala(ByVal t As Triangulo)
            Throw New NotImplementedException()
        End Sub
        Public Function InsideTriangulo(ByVal p As PointType) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function CalculaH(ByVal x As Double, ByVal y As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function SacaVectoresUnitarios() As Triangulo
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class Poligono
        Public NombrePol As String
        Public Nver As Integer
        Public Sub New(ByVal nver As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Function Vertice(ByVal i As Integer) As PointType
            Throw New NotImplementedException()
        End Function
        Public Sub AddVertice(ByVal i As Integer, ByVal p As PointType)
            Throw New NotImplementedException()
        End Sub
        Public Sub Nombra(ByVal nombre As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub PonAtributo(ByVal a As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub IgualaCon(ByVal p As Poligono)
            Throw New NotImplementedException()
        End Sub
        Public Sub GetBounds(ByRef pmax As PointType, ByRef pmin As PointType, ByVal reset As Boolean)
            Throw New NotImplementedException()
        End Sub
        Public Function InsidePol(ByVal p As PointType) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Shared Function InsideArrayOfPolygons(ByVal p As PointType, ByVal pols() As Poligono, ByVal flag As Boolean) As Integer
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace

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
Namespace Crisis.GeneralFunctions
    Public Module Enumerations
        Public Function NombreDistancia(ByVal t As TipoDistancia) As String
            Throw New NotImplementedException()
        End Function
        Public Enum TipoProceso
            Poisson = 1
            Caracteristico = 2
        End Enum
        Public Enum TipoSource
            Area = 0
            AREA_SOURCE = 0
            Shape = 0
            Fuente_Sismogenica = 0
            Line = 1
            FAULT_SOURCE = 1
            PolyLine = 1
            Point = 2
            POINT_SOURCE = 2
            Multipoint = 2
        End Enum
        Public Enum TipoSitios
            Malla = 0
            Regular = 0
            Jerarquizado = 1
            UNAPORCELULA = 1
        End Enum
        Public Enum TipoDistancia
            ESFERICA = 0
            EPICENTRAL = 1
            JOYNER_BOORE = 2
            RUPTURA = 3
        End Enum
    End Module
    Public Module Text
        Public Function NumberRightJustified(ByVal value As Double, ByVal formato As String, ByVal width As Integer) As String
            Throw New NotImplementedException()
        End Function
        Public Function ArrayListToString(ByVal al As ArrayList) As String
            Throw New NotImplementedException()
        End Function
        Public Function QuitaExtension(ByVal archivo As String) As String
            Throw New NotImplementedException()
        End Function
    End Module
    Public Module Interpolation
        Public Function AInterpola(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal valor As Double, ByRef flag As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function Acte(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal valor As Double, ByRef flag As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function InterpolaSacaX(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal yv As Double, ByVal logX As Boolean, ByVal logY As Boolean, ByRef valid As Short) As Double
            Throw New NotImplementedException()
        End Function
        Public Function InterpolaSacaY(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal xv As Double, ByVal logX As Boolean, ByVal logY As Boolean, ByRef valid As Short) As Double
            Throw New NotImplementedException()
        End Function
    End Module
End Namespace

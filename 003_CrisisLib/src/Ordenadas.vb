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
Namespace Crisis.Attenuation.Attenuation
    Public Class Ordenadas
        Public Shared NA As Integer
        Public Shared NCMAX As Integer
        Public T As Double
        Public Unidades As String
        Public Amin As Double
        Public Amax As Double
        Public Function IntensityLevel(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function ToLine(ByVal sep As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace

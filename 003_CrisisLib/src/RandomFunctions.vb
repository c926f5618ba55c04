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
Namespace ERN.RandomFunctions
    Public Enum TipoDistribucion
        Normal
        Station
    End Enum
    Public Class VariableAleatoria
        Public Central As Double
        Public Dispersion As Double
        Public Xmin As Double
        Public Xmax As Double
        Public Truncada As Boolean
        Public Sub New(ByVal tipo As TipoDistribucion)
            Throw New NotImplementedException()
        End Sub
        Public Function ProbEx(ByVal x As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function InverseCDF(ByVal p As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Shared Function FNorAc(ByVal z As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Shared Function FNorInv(ByVal p As Double) As Double
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace

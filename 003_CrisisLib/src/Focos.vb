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
Namespace Crisis.GeneralClasses.Clases
    ''' <summary>
    ''' Geometry of a source for the hazard integration: its triangles, size and moment rate.
    ''' </summary>
    Partial Public Class RegionSismo
        Public Area As Double
        Public MomentRate As Double
        Public Function Triangula() As ArrayList
            Throw New NotImplementedException()
        End Function
        Public Function TriKN(ByVal i As Integer) As Triangulo
            Throw New NotImplementedException()
        End Function
        Public Function GetPreferredModel(ByVal site As PointType) As Integer
            Throw New NotImplementedException()
        End Function
        Public Function SacaPosDistFocalMinima(ByVal site As PointType) As ParamJB
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class ParamJB
        Public Centro As PointType
        Public Peso As Double
        Public Magnitud As Double
        Public DistDesagrega As Double
        Public Sub New(ByVal T As Triangulo, ByVal centro As PointType, ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal peso As Double)
            Throw New NotImplementedException()
        End Sub
        Public Function SacaProf(ByVal site As PointType) As Double
            Throw New NotImplementedException()
        End Function
        Public Function SacaRDCalaca(ByVal tipoFuente As TipoSource, ByVal K1 As Double, ByVal K2 As Double, ByVal tipoDis As TipoDistancia, ByVal site As PointType, ByVal magnitud As Double, ByVal distDes As TipoDistancia, ByVal flag As Boolean) As Double
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class SubRecursiva
        Public NumFocos As Integer
        Public Focos() As ParamJB
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Sub ObtieneFocos(ByVal R As RegionSismo, ByVal site As PointType, ByVal rmax As Double, ByVal factMin As Double, ByVal distMin As Double)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

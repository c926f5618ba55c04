Namespace ERN.HazardGrid
    Public Structure EscenarioSismico
        Public Foco As ParamJB
        Public Magnitud As Double
        Public FrecuenciaAnual As Double
        Public Nombre As String
        Public RegionOrigen As Integer
        Public Active As Boolean
    End Structure
    Public Class EscenarioLineal
        Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal v(,,) As Double, ByVal numPuntosPorSeccion As Integer, ByVal frecuencia As Double, ByVal nombre As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class EscenarioNormal
        Public mvarGrids(,) As ERN.FileTypes.ModGRN
        Public Sub New(ByVal NT As Integer, ByVal NMomentos As Integer, ByVal frecuencia As Double, ByVal nombre As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class EscenarioParametrico
        Public Sub New(ByVal encabezado As ERN.FileTypes.GridHeader, ByVal foco As ParamJB, ByVal delta As PointType, ByVal magnitud As Double, ByVal tipoFuente As TipoSource, ByVal K1 As Double, ByVal K2 As Double, ByVal npolate As Integer, ByVal imo() As Integer, ByVal polAte() As Poligono, ByVal extra As DatosExtraParametrico, ByVal frecuencia As Double, ByVal nombre As String)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class DatosExtraParametrico
        Public Sub New(ByVal attMod() As ModeloAtenuacion, ByVal Tper() As Double)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class AMELineal
        Public Sub New(ByVal numInt As Integer, ByVal numMomentos As Integer, ByVal amenaza As TipoAmenaza, ByVal distribucion As TipoDistribucion, ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA)
            Throw New NotImplementedException()
        End Sub
        Public Sub OpenWrite(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioLineal)
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class AMEParametrico
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Sub New(ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA, ByVal attMod() As ModeloAtenuacion, ByVal Tper() As Double)
            Throw New NotImplementedException()
        End Sub
        Public Sub OpenWrite(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioParametrico)
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class AMENormal
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
        Public Sub New(ByVal amenaza As TipoAmenaza, ByVal numInt As Integer, ByVal numMomentos As Integer, ByVal distribucion As TipoDistribucion, ByVal variable As TipoVariable, ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA)
            Throw New NotImplementedException()
        End Sub
        Public Sub OpenWrite(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioNormal)
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

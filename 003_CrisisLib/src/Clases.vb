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
    Public Class MallaCalculo
        Public TipoSites As TipoSitios
        Public Nlo As Integer
        Public Nla As Integer
        Public Loi As Double
        Public Lai As Double
        Public Lof As Double
        Public Laf As Double
        Public Dlo As Double
        Public Dla As Double
        Public NPolGrid As Integer
        Public PolGrid() As Poligono
        Public Site_List As Lista
        Public Sub New()
            Site_List = New Lista
            ReDim PolGrid(0)
        End Sub
        Public Function Longitud(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function Latitud(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LongLat(ByVal i As Integer, ByVal j As Integer) As PointType
            Throw New NotImplementedException()
        End Function
        Public Function SitioToString(ByVal i As Integer, ByVal j As Integer) As String
            Throw New NotImplementedException()
        End Function
        Public Function DentroPoligonosReductores(ByVal p As PointType) As Integer
            Throw New NotImplementedException()
        End Function
        Public Function SacaIndices(ByVal p As PointType, ByVal interp As ERN.FileTypes.TipoInterpolacion) As Point
            Throw New NotImplementedException()
        End Function
        Public Function PuntoFueCalculado(ByVal p As PointType) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function SacaPesos4pts(ByVal x As Double, ByVal y As Double, ByRef i As Integer, ByRef j As Integer) As Double()
            Throw New NotImplementedException()
        End Function
        Public Function NombreTipoSitios() As String
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class Sitio
        Public Ciudad As String
        Public Estado As String
        Public Posicion As PointType
    End Class
    Public Class Lista
        Public Archivo As String
        Public NumerodeSitios As Integer
        Public Sitio() As Sitio
        Public Sub New()
            Archivo = ""
            ReDim Sitio(0)
        End Sub
        Public Function IsEmpty() As Boolean
            Throw New NotImplementedException()
        End Function
        Public Sub SacaMaxMinLista(ByRef pmax As PointType, ByRef pmin As PointType)
            Throw New NotImplementedException()
        End Sub
        Public Function LeeArchSitios(ByVal archivo As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class Mapita
        Public Archivo As String
        Public Sub New()
            Archivo = ""
        End Sub
        Public Function IsEmpty() As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class ValorPeso
        Public Value As Double
        Public Weight As Double
    End Class
    Partial Public Class RegionSismo
        Public Shared Max_Focos As Integer
        Public Shared Max_RegEspAt As Integer
        Public Shared Max_Vertices As Integer
        Public NombreReg As String
        Public Activa As Boolean
        Public Seleccionada As Boolean
        Public Model As TipoProceso
        Public TipoFuente As TipoSource
        Public Rrup_K1 As Double
        Public Rrup_K2 As Double
        Public Vertices As Poligono
        Public Npolate As Integer
        Public PolAte() As Poligono
        Public Imo() As Integer
        Public Nbeta As Integer
        Public NumMu As Integer
        Public Beta() As ValorPeso
        Public Mu() As ValorPeso
        Public DatPoiss As SismicidadPoisson
        Public DatCarac As SismicidadCaracteristica
        Public EMuTrunc As Double
        Public Sub New(ByVal nver As Integer, ByVal npol As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub RedimVertices(ByVal n As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub RedimPoligonos(ByVal n As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class SismicidadPoisson
        Public Lambda0 As Double
        Public M0 As Double
        Public EBeta As Double
        Public cBeta As Double
        Public Emu As Double
        Public sMu As Double
        Public M1 As Double
        Public M2 As Double
    End Class
    Public Class SismicidadCaracteristica
        Public EMt As Double
        Public sMt As Double
        Public M0 As Double
        Public Mu As Double
        Public EMag As Double
        Public T0 As Double
        Public D As Double
        Public F As Double
    End Class
End Namespace

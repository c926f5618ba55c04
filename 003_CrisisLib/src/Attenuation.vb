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
    Public Class ModeloAtenuacion
        Public Shared NUM_MODBI As Integer = 4
        Public Shared MODBI() As ModeloBuiltIn = {Nothing, New ModeloBuiltIn, New ModeloBuiltIn, New ModeloBuiltIn, New ModeloBuiltIn}
        Public Shared Max_No_Mag As Integer
        Public Shared Max_No_R As Integer
        Public NombreModelo As String
        Public TipoBuiltIn As Integer
        Public TipoDis As TipoDistancia
        Public NMag As Integer
        Public Minf As Double
        Public DMag As Double
        Public NRaD As Integer
        Public Rinf As Double
        Public DRad As Double
        Public Parametros() As Double
        Public CoefUnidades As Double
        Public NumPeriodos As Integer
        Public Sla() As Sigmas
        Public CoefH() As Double
        Public WAmax() As Double
        Public WAmaxBI As Double
        Public Function LeeTablaAtenuacion(ByVal Ospec() As Ordenadas) As String
            Throw New NotImplementedException()
        End Function
        Public Function Calaca(ByVal T As Double, ByVal M As Double, ByVal R As Double, ByVal H As Double) As VariableAleatoria
            Throw New NotImplementedException()
        End Function
        Public Sub Initialize(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
    ''' <summary>
    ''' Descriptor of a built-in attenuation model: name, parameters, distance type, original units
    ''' and the periods its coefficients are given for. Codes: 1 Abrahamson and Silva (1997), 2 SEA99,
    ''' 3 Garcia et al. (2005), 4 Youngs et al. (1997).
    ''' </summary>
    Public Class ModeloBuiltIn
        Public Nombre As String
        Public NumParametros As Integer
        Public UnidadesOriginales As String
        Public NumPeriodos As Integer
        Public TipoDis As TipoDistancia
        Private Periodos() As Double

        Public Function Periodo(ByVal i As Integer) As Double
            Return Periodos(i)
        End Function

        Public Sub Initialize(ByVal i As Integer)
            Dim lista() As Double
            Select Case i
                Case 1
                    Nombre = "A&S 1997" : NumParametros = 3 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "g"
                    lista = New Double() {0.01, 0.02, 0.03, 0.04, 0.05, 0.06, 0.075, 0.09, 0.1, 0.12, 0.15, 0.17, 0.2, 0.24, 0.3, 0.36, 0.4, 0.46, 0.5, 0.6, 0.75, 0.85, 1.0, 1.5, 2.0, 3.0, 4.0, 5.0}
                Case 2
                    Nombre = "SEA99" : NumParametros = 1 : TipoDis = TipoDistancia.JOYNER_BOORE : UnidadesOriginales = "g"
                    lista = New Double() {0.01, 0.1, 0.11, 0.12, 0.13, 0.14, 0.15, 0.16, 0.17, 0.18, 0.19, 0.2, 0.22, 0.24, 0.26, 0.28, 0.3, 0.32, 0.34, 0.36, 0.38, 0.4, 0.42, 0.44, 0.46, 0.48, 0.5, 0.55, 0.6, 0.65, 0.7, 0.75, 0.8, 0.85, 0.9, 0.95, 1.0, 1.1, 1.2, 1.3, 1.4, 1.5, 1.6, 1.7, 1.8, 1.9, 2.0}
                Case 3
                    Nombre = "Garcia 2005" : NumParametros = 0 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "cm/s2"
                    lista = New Double() {0.01, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7, 0.8, 0.9, 1.0, 1.5, 2.0, 2.5, 3.0, 4.0, 5.0}
                Case Else
                    Nombre = "Youngs 1997" : NumParametros = 2 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "g"
                    lista = New Double() {0.01, 0.075, 0.1, 0.2, 0.3, 0.4, 0.5, 0.75, 1.0, 1.5, 2.0, 3.0}
            End Select
            NumPeriodos = lista.Length
            ReDim Periodos(NumPeriodos)
            Array.Copy(lista, 0, Periodos, 1, NumPeriodos)
        End Sub

        Public Function NombreParametroBuiltIn(ByVal p() As Double) As String()
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class Sigmas
        Public Valor() As Double
    End Class
End Namespace

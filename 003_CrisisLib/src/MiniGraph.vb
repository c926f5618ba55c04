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
Namespace WELTEZO.MiniGraph
    Public Class MiniGRAPH
        Public NumCurvas As Integer
        Public Sub New(ByVal tipo As Integer, ByVal c1 As Color, ByVal c2 As Color, ByVal fmtX As String, ByVal fmtY As String, ByVal tituloX As String, ByVal tituloY As String)
            Throw New NotImplementedException()
        End Sub
        Public Function Curve(ByVal i As Integer) As Curva
            Throw New NotImplementedException()
        End Function
        Public Sub AddCurva(ByVal c As Curva)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetRemark(ByVal s As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub setTitutloX(ByVal s As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub DibujaENPictureBox(ByVal p As PictureBox, ByVal a As Boolean, ByVal b As Boolean, ByVal logX As Boolean, ByVal logY As Boolean)
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Class Curva
        Public NumPuntos As Integer
        Public X() As Double
        Public Y() As Double
        Public Sub New(ByVal grosor As Integer, ByVal c As Color)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetValues(ByVal x() As Double, ByVal y() As Double, ByVal k As Integer)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

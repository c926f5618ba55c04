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
Namespace Crisis.Graph.Graficas
    Public Class GRAPH_MOS
        Public BM As Bitmap
        Public EscLogica As RectangleF
        Public EscPixels As Rectangle
        Public Function PixToLogX(ByVal x As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function PixToLogY(ByVal y As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LogToPixX(ByVal x As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LogToPixY(ByVal y As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LogToPix(ByVal x As Double, ByVal y As Double) As Point
            Throw New NotImplementedException()
        End Function
        Public Function TextHeight(ByVal s As String) As Double
            Throw New NotImplementedException()
        End Function
        Public Function TextWidth(ByVal s As String) As Double
            Throw New NotImplementedException()
        End Function
        Public Sub Print(ByVal s As String, ByVal x As Double, ByVal y As Double)
            Throw New NotImplementedException()
        End Sub
        Public Sub Muestra(ByVal p As PictureBox)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

Namespace ERN.MetadatosCAPRA
    Public Class MetaDatosCAPRA
        Public Title As String
        Public Abstract As String
        Public NumInt As Integer
        Public Intensidades() As MDIntensidades
        Public IndividualName As String
        Public Organization As String
        Public PositionName As String
        Public Phone As String
        Public Fax As String
        Public Address As String
        Public City As String
        Public AdministrativeArea As String
        Public ZipCode As String
        Public Country As String
        Public Email As String
        Public KeyWord As String
        Public AccessConstrains As String
        Public UseConstrains As String
        Public Language As String
        Public CharacterSet As String
        Public Url As String
        Public WestBound As Double
        Public EastBound As Double
        Public NorthBound As Double
        Public SouthBound As Double
        Public Sub New()
            Throw New NotImplementedException()
        End Sub
    End Class
    Public Structure MDIntensidades
        Public Descripcion As String
        Public Unidades As String
    End Structure
End Namespace

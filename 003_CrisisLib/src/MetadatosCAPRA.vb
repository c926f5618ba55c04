Namespace ERN.MetadatosCAPRA
    ''' <summary>
    ''' Descriptive data of an .AME file (title, abstract, contact, use, geographic box) and the
    ''' description and units of each of its intensities, Intensidades(1..NumInt).
    ''' </summary>
    Public Class MetaDatosCAPRA
        Public Title As String
        Public Abstract As String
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
        Private mNumInt As Integer
        Public Sub New()
            ReDim Intensidades(0)
        End Sub
        ''' <summary>Number of intensities; setting it sizes Intensidades(1..NumInt), keeping those set.</summary>
        Public Property NumInt() As Integer
            Get
                Return mNumInt
            End Get
            Set(ByVal value As Integer)
                mNumInt = value
                ReDim Preserve Intensidades(value)
            End Set
        End Property
    End Class
    Public Structure MDIntensidades
        Public Descripcion As String
        Public Unidades As String
    End Structure
End Namespace

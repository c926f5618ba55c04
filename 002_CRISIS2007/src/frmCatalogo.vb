Imports Crisis.GeneralClasses
Imports Crisis.Geometry
Imports Crisis.GeneralFunctions
Imports System.Collections
Imports System.Math
Imports System.Windows.Forms

Partial Public Class frmCatalogo

    Private EventSet() As Clases.ParamJB
    Private ModAt() As Integer

    Public Sub New()
        InitializeComponent()
        AddHandler cmdHazard.Click, AddressOf CalcularPeligro
    End Sub

    Private Sub txtCatalogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCatalogo.DoubleClick
        Dial1.CheckFileExists = True
        Dial1.FileName = "*.cat"
        ' Cancelling the picker leaves the current path unchanged.
        If Dial1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        txtCatalogo.Text = Dial1.FileName
    End Sub

    ''' <summary>
    ''' Slot 0 stays empty. The centre gets 0.4 of Base.Peso and four points offset by Pert on each
    ''' axis get 0.15 each, so weights sum to Base.Peso; Pert 0.1 at (10, 20) gives (10, 20.1),
    ''' (10.1, 20), (9.9, 20), (10, 19.9).
    ''' </summary>
    Private Function GetSubEvents(ByVal Base As Clases.ParamJB, ByVal Pert As Double) As Clases.ParamJB()
        Dim tVals() As Clases.ParamJB = New Clases.ParamJB(5) {}
        Dim xC As PointType
        Dim j As Integer
        xC = New PointType(Base.Centro)
        tVals(1) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.4)
        xC.x = Base.Centro.x : xC.y = Base.Centro.y + Pert
        tVals(2) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x + Pert : xC.y = Base.Centro.y
        tVals(3) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x - Pert : xC.y = Base.Centro.y
        tVals(4) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x : xC.y = Base.Centro.y - Pert
        tVals(5) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        For j = 1 To 5
            tVals(j).Magnitud = Base.Magnitud
        Next
        Return tVals
    End Function
    Private Function LeerCatalogo() As ArrayList
        Dim NSlip As Double, tPeso As Double

        Dim aMensaje As New ArrayList
        Dim FileN As Integer = FreeFile()

        Dim xC As PointType
        Try
            FileOpen(FileN, txtCatalogo.Text, OpenMode.Input, OpenAccess.Read)

            Dim NEvents As Integer


            ' The header holds the event count, then a divisor; each event weighs 1 / tPeso.
            Input(FileN, NEvents)
            Input(FileN, tPeso)

            ' Arrays are 1-based; slot 0 is unused.
            ReDim EventSet(NEvents)
            ReDim ModAt(NEvents)
            For nEvt As Integer = 1 To NEvents
                xC = New PointType
                Input(FileN, xC.x)
                Input(FileN, xC.y)
                Input(FileN, xC.z)
                If xC.z < 15 Then xC.z = 15
                Input(FileN, NSlip)
                Input(FileN, ModAt(nEvt))
                ' A bad model number is only reported; the event is still loaded.
                If ModAt(nEvt) > HM.Nmod Or ModAt(nEvt) <= 0 Then
                    aMensaje.Add("Attenuation model for event " & nEvt & " does not exist")
                End If
                Dim Triang As New Triangulo
                EventSet(nEvt) = New Clases.ParamJB(Triang, xC, 0, 0, 0, 1 / tPeso)
                EventSet(nEvt).Magnitud = NSlip
            Next

            FileClose(FileN)
            Return aMensaje
        Catch ex As Exception
            ' On a read error the file is closed and the message returned; events read so far stay
            ' in EventSet.
            FileClose(FileN)
            aMensaje.Add(ex.Message)
            Return aMensaje
        End Try
    End Function

    Private Sub CalcularPeligro(ByVal sender As Object, ByVal e As EventArgs)
        Throw New NotImplementedException()
    End Sub

End Class

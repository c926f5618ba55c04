Partial Public Class frmCuadrito
    Private Sub frmCuadrito_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' The drag's starting corner in screen coordinates, left in Tag by frmPeligro.
        Dim p1 As Point = Tag
        Dim P2 As Point = PointToScreen(e.Location)
        Dim p3 As New Point
        ' Taking the smaller of each coordinate puts the corner top-left for any cursor direction.
        p3.X = IIf(p1.X < P2.X, p1.X, P2.X)
        p3.Y = IIf(p1.Y < P2.Y, p1.Y, P2.Y)
        Location = p3
        Width = Math.Abs(p1.X - P2.X)
        Height = Math.Abs(p1.Y - P2.Y)
    End Sub
End Class

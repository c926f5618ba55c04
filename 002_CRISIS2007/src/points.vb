Friend Class points
    Inherits System.Windows.Forms.Form
End Class

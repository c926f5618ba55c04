Friend Class frmresume
    Inherits System.Windows.Forms.Form
End Class

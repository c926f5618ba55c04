Friend Class frmParGlob
    Inherits System.Windows.Forms.Form
End Class

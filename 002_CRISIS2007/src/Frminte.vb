Friend Class Frminte
    Inherits System.Windows.Forms.Form
End Class

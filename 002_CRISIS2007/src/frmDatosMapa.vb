Friend Class frmDatosMapa
    Inherits System.Windows.Forms.Form
End Class

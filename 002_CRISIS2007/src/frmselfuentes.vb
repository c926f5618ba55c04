Friend Class frmselfuentes
    Inherits System.Windows.Forms.Form
End Class

Friend Class frmRuptureArea
    Inherits System.Windows.Forms.Form

    Friend WithEvents optSKS As New RadioButton
    Friend WithEvents optBrune As New RadioButton
    Friend WithEvents optWC_SS As New RadioButton
    Friend WithEvents optWC_R As New RadioButton
    Friend WithEvents optWC_N As New RadioButton
    Friend WithEvents optWC_G As New RadioButton
End Class

''' <summary>
''' Help > About: the program's name and version, and an OK button.
''' </summary>
Friend Class frmabout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNombre As New Label
    Friend WithEvents lblVersion As New Label
    Friend WithEvents cmdOK As New Button

    ''' <summary>
    ''' VB calls the base-class constructor implicitly here.
    ''' </summary>
    Public Sub New()
        Me.Text = "About"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(320, 130)
        lblNombre.SetBounds(16, 16, 288, 24)
        lblNombre.Font = New Font(Me.Font.FontFamily, 11, FontStyle.Bold)
        lblVersion.SetBounds(16, 48, 288, 20)
        cmdOK.SetBounds(122, 88, 75, 28)
        cmdOK.Text = "OK"
        ' When the form is shown with ShowDialog, clicking this button sets the dialog's result
        ' and closes it, so no Click handler is needed.
        cmdOK.DialogResult = DialogResult.OK
        Me.AcceptButton = cmdOK
        Me.Controls.AddRange(New Control() {lblNombre, lblVersion, cmdOK})
    End Sub

    Private Sub frmabout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblNombre.Text = NOMBRE_VER
        ' Both values come from the assembly's metadata through My.Application.Info. NOMBRE_VER is
        ' the program-wide title prefix held in Declaraciones.
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
        Me.Text = "About " & My.Application.Info.AssemblyName
    End Sub
End Class

''' <summary>
''' Choice of the rupture-radius relation of a source, opened from frmGeom's Choose button. The
''' choice comes back in Tag: 1 SKS, 2 Brune, 3 to 6 Wells and Coppersmith strike-slip, reverse,
''' normal, generic; 0 if cancelled or nothing is checked. The options sit directly on the form,
''' since frmGeom unchecks every RadioButton in Controls before it shows the dialog.
''' </summary>
Friend Class frmRuptureArea
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' None of these buttons sits in a container, so all six form one radio group, and checking one
    ''' unchecks the rest.
    ''' </summary>
    Friend WithEvents optSKS As New RadioButton
    Friend WithEvents optBrune As New RadioButton
    Friend WithEvents optWC_SS As New RadioButton
    Friend WithEvents optWC_R As New RadioButton
    Friend WithEvents optWC_N As New RadioButton
    Friend WithEvents optWC_G As New RadioButton
    Friend WithEvents Button1 As New Button
    Friend WithEvents cmdCancel As New Button
    Friend hlp As New HelpProvider
    Private Label1 As New Label
    Private Label2 As New Label

    Public Sub New()
        MyBase.New()
        Label1.AutoSize = True
        Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Label1.Location = New System.Drawing.Point(30, 20)
        Label1.Text = "Rupture radius R = K1 exp(K2 M), km"
        Label2.AutoSize = True
        Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Label2.Location = New System.Drawing.Point(30, 100)
        Label2.Text = "From the rupture area (Wells and Coppersmith)"
        PonOpcion(optSKS, "SKS", 45)
        PonOpcion(optBrune, "Brune", 68)
        PonOpcion(optWC_SS, "Wells and Coppersmith, strike-slip", 125)
        PonOpcion(optWC_R, "Wells and Coppersmith, reverse", 148)
        PonOpcion(optWC_N, "Wells and Coppersmith, normal", 171)
        PonOpcion(optWC_G, "Wells and Coppersmith, generic", 194)
        Button1.Text = "Select"
        Button1.Location = New System.Drawing.Point(45, 235)
        cmdCancel.Text = "Cancel"
        cmdCancel.Location = New System.Drawing.Point(170, 235)
        Me.Controls.AddRange(New Control() {Label1, Label2, optSKS, optBrune, optWC_SS, optWC_R, optWC_N, optWC_G, Button1, cmdCancel})
        Me.ClientSize = New System.Drawing.Size(330, 275)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' With no close box in the title bar, the usual ways out are Select and Cancel (Esc
        ' triggers Cancel), and both set Tag.
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Rupture area"
        Me.AcceptButton = Button1
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' This only positions and labels the button. It is added to the form by the AddRange call in
    ''' New.
    ''' </summary>
    Private Sub PonOpcion(ByVal opt As RadioButton, ByVal texto As String, ByVal y As Integer)
        opt.AutoSize = True
        opt.Location = New System.Drawing.Point(45, y)
        opt.Text = texto
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Tag is reset first, so pressing Select with nothing checked returns 0, the same as
        ' Cancel. At most one option in the group can be checked, so at most one of the following
        ' lines changes Tag.
        Me.Tag = 0
        If optSKS.Checked = True Then Me.Tag = 1
        If optBrune.Checked = True Then Me.Tag = 2
        If optWC_SS.Checked = True Then Me.Tag = 3
        If optWC_R.Checked = True Then Me.Tag = 4
        If optWC_N.Checked = True Then Me.Tag = 5
        If optWC_G.Checked = True Then Me.Tag = 6
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Tag = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the help topic is set up here. The form's title is fixed in New.
    ''' </summary>
    Private Sub frmRuptureArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_rupture_arearupture_length.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)
    End Sub
End Class

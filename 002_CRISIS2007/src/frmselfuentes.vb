Imports Crisis.GeneralClasses

''' <summary>
''' Selection of the sources to draw, opened from frmGeom's "Selection" option: one checked item
''' per source; OK sets HM.Reg(i).Seleccionada for i = 1..Nreg.
''' </summary>
Friend Class frmselfuentes
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListFuentes As New CheckedListBox
    Friend WithEvents cmdOK As New Button
    Friend hlp As New HelpProvider

    Public Sub New()
        MyBase.New()
        ' A single click toggles the check mark, instead of the default where the first click only
        ' selects the item.
        ListFuentes.CheckOnClick = True
        ListFuentes.Location = New System.Drawing.Point(12, 12)
        ListFuentes.Size = New System.Drawing.Size(260, 290)
        cmdOK.Text = "OK"
        cmdOK.Location = New System.Drawing.Point(105, 312)
        Me.Controls.AddRange(New Control() {ListFuentes, cmdOK})
        Me.ClientSize = New System.Drawing.Size(284, 347)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' The form has no close box and no Cancel button, so it is left through OK, which always
        ' writes the checks back.
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = cmdOK
    End Sub

    Private Sub frmselfuentes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Me.Text = "Sources to draw - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_geometry_of_the_sources.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        ListFuentes.Items.Clear()
        ' Item i - 1 stands for source i. cmdOK_Click relies on this order, so the list must not
        ' be sorted and no item may be removed.
        For i = 1 To HM.Nreg
            ListFuentes.Items.Add(i & " " & HM.Reg(i).NombreReg, HM.Reg(i).Seleccionada)
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim i As Integer
        For i = 1 To HM.Nreg
            ' Every source is written, so an unchecked item clears Seleccionada. This assumes
            ' HM.Nreg has not changed since Load.
            HM.Reg(i).Seleccionada = ListFuentes.GetItemChecked(i - 1)
        Next
        Me.Close()
    End Sub
End Class

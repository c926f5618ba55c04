' Dialog that lets the user pick output options held as integer 0/1 flags under HM. Loading copies
' each flag into a check box, or into a choice between two option buttons, and the exit button
' writes the controls back as flags before closing.
Imports VB = Microsoft.VisualBasic
Imports Crisis.GeneralClasses

Friend Class frmoutput
	Inherits System.Windows.Forms.Form

    Private Sub Cmdexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdexit.Click
        ' Each flag becomes 1 when its box is ticked and 0 otherwise.
        HM.FILEEPS = VB.IIf(chkFileEps.Checked, 1, 0)
        HM.FILESMX = VB.IIf(chkFileSmx.Checked, 1, 0)
        HM.FILEGRA = VB.IIf(Checkfilegra.Checked, 1, 0)
        HM.FILEMAP = VB.IIf(Checkfilemap.Checked, 1, 0)
        HM.FILEFUE = VB.IIf(Checkfilefue.Checked, 1, 0)
        HM.FILEDES = VB.IIf(checkFileDes.Checked, 1, 0)
        ' FILERES records only whether Optcomplete is chosen; choosing Optinput stores 0.
        HM.FILERES = VB.IIf(Optcomplete.Checked, 1, 0)
        Me.Close()
    End Sub

    Private Sub frmoutput_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = "Output files - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_output_files.ToString())
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        ' Any flag value other than 1, such as 2, shows as unticked, so pressing exit then saves
        ' it as 0.
        chkFileEps.Checked = VB.IIf(HM.FILEEPS = 1, True, False)
        chkFileSmx.Checked = VB.IIf(HM.FILESMX = 1, True, False)
        Checkfilegra.Checked = VB.IIf(HM.FILEGRA = 1, True, False)
        Checkfilemap.Checked = VB.IIf(HM.FILEMAP = 1, True, False)
        Checkfilefue.Checked = VB.IIf(HM.FILEFUE = 1, True, False)
        checkFileDes.Checked = VB.IIf(HM.FILEDES = 1, True, False)
        ' Only 1 selects Optcomplete; every other value selects Optinput, so one of the two
        ' options is always set.
        If HM.FILERES = 1 Then Optcomplete.Checked = True Else Optinput.Checked = True
    End Sub

End Class

''' <summary>
''' A modal dialog where the user picks an output format and a file name for a map. Double-clicking
''' the name box opens a save dialog matching the chosen format. OK stores a format code in Tag and
''' closes, and Cancel stores "0", so after ShowDialog returns the caller can read Tag and
''' txtArchivo.
''' </summary>
Friend Class F_Salvar
	Inherits System.Windows.Forms.Form

    Public Sub Inicia(ByVal N As Integer, ByVal Archivo As String)
        Me.ShowDialog()
    End Sub

    Private Sub F_Salvar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Every load clears the name and selects BMP, so the dialog opens with a default format.
        txtArchivo.Text = ""
        optBMP.Checked = True


        ' Pressing F1 on the form opens the help topic whose id is IDH_save_hazard_map.
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(IDH_save_hazard_map))
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

    End Sub

    Private Sub txtArchivo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtArchivo.DoubleClick
        Dim Respuesta As System.Windows.Forms.DialogResult

        DialSave.CheckPathExists = True

        ' The name field gets a wildcard mask for the checked format, e.g. "*.grd" for Surfer, and
        ' DefaultExt adds "grd" to a typed name that has no extension.
        If optBMP.Checked Then
            DialSave.FileName = "*.bmp"
            DialSave.DefaultExt = "bmp"
        End If
        If optSurfer.Checked Then
            DialSave.FileName = "*.grd"
            DialSave.DefaultExt = "grd"
        End If
        If optXYZ.Checked Then
            DialSave.FileName = "*.xyz"
            DialSave.DefaultExt = "xyz"
        End If
        If optBing.Checked Then
            DialSave.FileName = "*.png"
            DialSave.DefaultExt = "png"
        End If

        Respuesta = DialSave.ShowDialog

        ' On cancel the box keeps its previous name.
        If Respuesta = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        txtArchivo.Text = DialSave.FileName

    End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' "0" tells the caller nothing is to be saved.
        Me.Tag = "0"
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim i As Byte

        i = 0

        ' Leaving without setting DialogResult keeps the modal dialog open for another try.
        If txtArchivo.Text = "" Then
            MsgBox("A file name must be given", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Saving map file")
            Exit Sub
        End If

        ' Tag codes are 1 BMP, 2 Surfer grid, 3 XYZ and 4 PNG; i stays 0 if no option is checked.
        If (optBMP.Checked) Then
            i = 1
        End If

        If (optSurfer.Checked) Then
            i = 2
        End If

        If (optXYZ.Checked) Then
            i = 3
        End If

        If (optBing.Checked) Then
            i = 4
        End If

        Me.Tag = CStr(i)

        ' Setting DialogResult ends the modal ShowDialog and hides the form, whose Tag stays
        ' readable; under Mono a form hidden with Hide() does not show again as a dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub


End Class

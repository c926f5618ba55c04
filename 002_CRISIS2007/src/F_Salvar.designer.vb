<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Salvar
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents optXYZ As System.Windows.Forms.RadioButton
	Public WithEvents optSurfer As System.Windows.Forms.RadioButton
	Public WithEvents optBMP As System.Windows.Forms.RadioButton
	Public WithEvents txtArchivo As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.optXYZ = New System.Windows.Forms.RadioButton
		Me.optSurfer = New System.Windows.Forms.RadioButton
		Me.optBMP = New System.Windows.Forms.RadioButton
		Me.txtArchivo = New System.Windows.Forms.TextBox
		Me.optBing = New System.Windows.Forms.RadioButton
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.DialSave = New System.Windows.Forms.SaveFileDialog
		Me.hlp = New System.Windows.Forms.HelpProvider
		Me.SuspendLayout()
		Me.optXYZ.AutoSize = True
		Me.optXYZ.BackColor = System.Drawing.SystemColors.Control
		Me.optXYZ.Cursor = System.Windows.Forms.Cursors.Default
		Me.optXYZ.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optXYZ.Location = New System.Drawing.Point(192, 85)
		Me.optXYZ.Margin = New System.Windows.Forms.Padding(2)
		Me.optXYZ.Name = "optXYZ"
		Me.optXYZ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optXYZ.Size = New System.Drawing.Size(78, 21)
		Me.optXYZ.TabIndex = 8
		Me.optXYZ.TabStop = True
		Me.optXYZ.Text = "XYZ file"
		Me.ToolTip1.SetToolTip(Me.optXYZ, "Press F1 to see details of this format")
		Me.optXYZ.UseVisualStyleBackColor = False
		Me.optSurfer.AutoSize = True
		Me.optSurfer.BackColor = System.Drawing.SystemColors.Control
		Me.optSurfer.Checked = True
		Me.optSurfer.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSurfer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSurfer.Location = New System.Drawing.Point(192, 62)
		Me.optSurfer.Margin = New System.Windows.Forms.Padding(2)
		Me.optSurfer.Name = "optSurfer"
		Me.optSurfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSurfer.Size = New System.Drawing.Size(109, 21)
		Me.optSurfer.TabIndex = 7
		Me.optSurfer.TabStop = True
		Me.optSurfer.Text = "Surfer DSAA"
		Me.ToolTip1.SetToolTip(Me.optSurfer, "Press F1 to see details of this format")
		Me.optSurfer.UseVisualStyleBackColor = False
		Me.optBMP.AutoSize = True
		Me.optBMP.BackColor = System.Drawing.SystemColors.Control
		Me.optBMP.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBMP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBMP.Location = New System.Drawing.Point(192, 39)
		Me.optBMP.Margin = New System.Windows.Forms.Padding(2)
		Me.optBMP.Name = "optBMP"
		Me.optBMP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBMP.Size = New System.Drawing.Size(72, 21)
		Me.optBMP.TabIndex = 6
		Me.optBMP.TabStop = True
		Me.optBMP.Text = "Bitmap"
		Me.ToolTip1.SetToolTip(Me.optBMP, "Press F1 to see details of this format")
		Me.optBMP.UseVisualStyleBackColor = False
		Me.txtArchivo.AcceptsReturn = True
		Me.txtArchivo.BackColor = System.Drawing.SystemColors.Window
		Me.txtArchivo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtArchivo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArchivo.Location = New System.Drawing.Point(42, 13)
		Me.txtArchivo.Margin = New System.Windows.Forms.Padding(2)
		Me.txtArchivo.MaxLength = 0
		Me.txtArchivo.Name = "txtArchivo"
		Me.txtArchivo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtArchivo.Size = New System.Drawing.Size(421, 22)
		Me.txtArchivo.TabIndex = 4
		Me.txtArchivo.Text = "Text1"
		Me.ToolTip1.SetToolTip(Me.txtArchivo, "Name of the file to which hazard map will be saved")
		'
		'optBing
		'
		Me.optBing.AutoSize = True
		Me.optBing.BackColor = System.Drawing.SystemColors.Control
		Me.optBing.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBing.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBing.Location = New System.Drawing.Point(192, 108)
		Me.optBing.Margin = New System.Windows.Forms.Padding(2)
		Me.optBing.Name = "optBing"
		Me.optBing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBing.Size = New System.Drawing.Size(95, 21)
		Me.optBing.TabIndex = 9
		Me.optBing.TabStop = True
		Me.optBing.Text = "Bing maps"
		Me.ToolTip1.SetToolTip(Me.optBing, "Press F1 to see details of this format")
		Me.optBing.UseVisualStyleBackColor = False
		Me.cmdCancel.AutoSize = True
		Me.cmdCancel.Location = New System.Drawing.Point(254, 146)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(78, 27)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "Cancel"
		Me.cmdOK.AutoSize = True
		Me.cmdOK.Location = New System.Drawing.Point(142, 146)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(78, 27)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "OK"
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Label1_0.Location = New System.Drawing.Point(10, 15)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(30, 17)
		Me._Label1_0.TabIndex = 0
		Me._Label1_0.Text = "File"
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(481, 196)
		Me.ControlBox = False
		Me.Controls.Add(Me.optBing)
		Me.Controls.Add(Me.optXYZ)
		Me.Controls.Add(Me.optSurfer)
		Me.Controls.Add(Me.optBMP)
		Me.Controls.Add(Me.txtArchivo)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(211, 120)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "F_Salvar"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Save map image"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Friend WithEvents DialSave As System.Windows.Forms.SaveFileDialog
	Friend WithEvents hlp As System.Windows.Forms.HelpProvider
	Public WithEvents optBing As System.Windows.Forms.RadioButton
#End Region 
End Class

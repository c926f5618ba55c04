<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Validar
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		AddHandler Me.Load, AddressOf Validate_Load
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
	Public WithEvents CmdRun As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdRun = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.GroupRun = New System.Windows.Forms.GroupBox
        Me.lblTimeRemaining = New System.Windows.Forms.Label
        Me.pbPeriods = New System.Windows.Forms.ProgressBar
        Me.pbsites = New System.Windows.Forms.ProgressBar
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblSite = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblDistances = New System.Windows.Forms.Label
        Me.txtnom = New System.Windows.Forms.Label
        Me.GroupSuccess = New System.Windows.Forms.GroupBox
        Me.lblEps = New System.Windows.Forms.Label
        Me.lblSMX = New System.Windows.Forms.Label
        Me.lblTimeFinal = New System.Windows.Forms.Label
        Me.lblFUE = New System.Windows.Forms.Label
        Me.lblDES = New System.Windows.Forms.Label
        Me.lblMAP = New System.Windows.Forms.Label
        Me.lblGRA = New System.Windows.Forms.Label
        Me.lblDAT = New System.Windows.Forms.Label
        Me.lblRES = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupErrores = New System.Windows.Forms.GroupBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.CMDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.GroupRun.SuspendLayout()
        Me.GroupSuccess.SuspendLayout()
        Me.GroupErrores.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdRun
        '
        Me.CmdRun.AutoSize = True
        Me.CmdRun.BackColor = System.Drawing.SystemColors.Control
        Me.CmdRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRun.Location = New System.Drawing.Point(156, 272)
        Me.CmdRun.Name = "CmdRun"
        Me.CmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRun.Size = New System.Drawing.Size(69, 33)
        Me.CmdRun.TabIndex = 3
        Me.CmdRun.Text = "Run"
        Me.ToolTip1.SetToolTip(Me.CmdRun, "Start execution")
        Me.CmdRun.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.AutoSize = True
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(254, 272)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(64, 33)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'GroupRun
        '
        Me.GroupRun.Controls.Add(Me.lblTimeRemaining)
        Me.GroupRun.Controls.Add(Me.pbPeriods)
        Me.GroupRun.Controls.Add(Me.pbsites)
        Me.GroupRun.Controls.Add(Me.cmdCancel)
        Me.GroupRun.Controls.Add(Me.lblSite)
        Me.GroupRun.Controls.Add(Me.lblTime)
        Me.GroupRun.Controls.Add(Me.lblDistances)
        Me.GroupRun.Controls.Add(Me.txtnom)
        Me.GroupRun.Location = New System.Drawing.Point(12, 13)
        Me.GroupRun.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupRun.Name = "GroupRun"
        Me.GroupRun.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupRun.Size = New System.Drawing.Size(355, 249)
        Me.GroupRun.TabIndex = 5
        Me.GroupRun.TabStop = False
        Me.GroupRun.Text = "Executing file:"
        '
        'lblTimeRemaining
        '
        Me.lblTimeRemaining.AutoSize = True
        Me.lblTimeRemaining.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeRemaining.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeRemaining.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeRemaining.Location = New System.Drawing.Point(15, 191)
        Me.lblTimeRemaining.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTimeRemaining.Name = "lblTimeRemaining"
        Me.lblTimeRemaining.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeRemaining.Size = New System.Drawing.Size(81, 13)
        Me.lblTimeRemaining.TabIndex = 20
        Me.lblTimeRemaining.Text = "Time remaining:"
        '
        'pbPeriods
        '
        Me.pbPeriods.BackColor = System.Drawing.SystemColors.Info
        Me.pbPeriods.Location = New System.Drawing.Point(15, 53)
        Me.pbPeriods.Margin = New System.Windows.Forms.Padding(2)
        Me.pbPeriods.Name = "pbPeriods"
        Me.pbPeriods.Size = New System.Drawing.Size(327, 11)
        Me.pbPeriods.Step = 1
        Me.pbPeriods.TabIndex = 19
        Me.pbPeriods.Value = 60
        '
        'pbsites
        '
        Me.pbsites.BackColor = System.Drawing.SystemColors.Info
        Me.pbsites.Location = New System.Drawing.Point(15, 78)
        Me.pbsites.Margin = New System.Windows.Forms.Padding(2)
        Me.pbsites.Name = "pbsites"
        Me.pbsites.Size = New System.Drawing.Size(327, 11)
        Me.pbsites.Step = 1
        Me.pbsites.TabIndex = 18
        Me.pbsites.Value = 60
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(275, 190)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(67, 46)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Press this button to cancel the present run")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblSite
        '
        Me.lblSite.AutoSize = True
        Me.lblSite.BackColor = System.Drawing.SystemColors.Control
        Me.lblSite.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSite.Location = New System.Drawing.Point(15, 110)
        Me.lblSite.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSite.Name = "lblSite"
        Me.lblSite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSite.Size = New System.Drawing.Size(28, 13)
        Me.lblSite.TabIndex = 17
        Me.lblSite.Text = "Site:"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime.Location = New System.Drawing.Point(15, 164)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(73, 13)
        Me.lblTime.TabIndex = 16
        Me.lblTime.Text = "Time elapsed:"
        '
        'lblDistances
        '
        Me.lblDistances.AutoSize = True
        Me.lblDistances.BackColor = System.Drawing.SystemColors.Control
        Me.lblDistances.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDistances.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistances.Location = New System.Drawing.Point(15, 137)
        Me.lblDistances.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDistances.Name = "lblDistances"
        Me.lblDistances.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDistances.Size = New System.Drawing.Size(57, 13)
        Me.lblDistances.TabIndex = 14
        Me.lblDistances.Text = "Distances:"
        '
        'txtnom
        '
        Me.txtnom.BackColor = System.Drawing.SystemColors.Info
        Me.txtnom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtnom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtnom.Location = New System.Drawing.Point(15, 22)
        Me.txtnom.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.txtnom.Name = "txtnom"
        Me.txtnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtnom.Size = New System.Drawing.Size(327, 18)
        Me.txtnom.TabIndex = 12
        Me.txtnom.Text = "C:/AAAAABBBB"
        Me.ToolTip1.SetToolTip(Me.txtnom, "Data file to be executed")
        '
        'GroupSuccess
        '
        Me.GroupSuccess.Controls.Add(Me.lblEps)
        Me.GroupSuccess.Controls.Add(Me.lblSMX)
        Me.GroupSuccess.Controls.Add(Me.lblTimeFinal)
        Me.GroupSuccess.Controls.Add(Me.lblFUE)
        Me.GroupSuccess.Controls.Add(Me.lblDES)
        Me.GroupSuccess.Controls.Add(Me.lblMAP)
        Me.GroupSuccess.Controls.Add(Me.lblGRA)
        Me.GroupSuccess.Controls.Add(Me.lblDAT)
        Me.GroupSuccess.Controls.Add(Me.lblRES)
        Me.GroupSuccess.Controls.Add(Me.Label9)
        Me.GroupSuccess.Location = New System.Drawing.Point(12, 13)
        Me.GroupSuccess.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupSuccess.Name = "GroupSuccess"
        Me.GroupSuccess.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupSuccess.Size = New System.Drawing.Size(355, 249)
        Me.GroupSuccess.TabIndex = 6
        Me.GroupSuccess.TabStop = False
        Me.GroupSuccess.Text = "Successful evaluation of file:"
        '
        'lblEps
        '
        Me.lblEps.AutoEllipsis = True
        Me.lblEps.BackColor = System.Drawing.SystemColors.Info
        Me.lblEps.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEps.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEps.Location = New System.Drawing.Point(14, 223)
        Me.lblEps.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblEps.Name = "lblEps"
        Me.lblEps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEps.Size = New System.Drawing.Size(327, 18)
        Me.lblEps.TabIndex = 21
        '
        'lblSMX
        '
        Me.lblSMX.AutoEllipsis = True
        Me.lblSMX.BackColor = System.Drawing.SystemColors.Info
        Me.lblSMX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSMX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSMX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSMX.Location = New System.Drawing.Point(14, 196)
        Me.lblSMX.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSMX.Name = "lblSMX"
        Me.lblSMX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSMX.Size = New System.Drawing.Size(327, 18)
        Me.lblSMX.TabIndex = 20
        '
        'lblTimeFinal
        '
        Me.lblTimeFinal.AutoSize = True
        Me.lblTimeFinal.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeFinal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeFinal.Location = New System.Drawing.Point(178, 42)
        Me.lblTimeFinal.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTimeFinal.Name = "lblTimeFinal"
        Me.lblTimeFinal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeFinal.Size = New System.Drawing.Size(146, 13)
        Me.lblTimeFinal.TabIndex = 19
        Me.lblTimeFinal.Text = "Time elapsed (min): 2230.650"
        Me.lblTimeFinal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFUE
        '
        Me.lblFUE.AutoEllipsis = True
        Me.lblFUE.BackColor = System.Drawing.SystemColors.Info
        Me.lblFUE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFUE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFUE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFUE.Location = New System.Drawing.Point(14, 170)
        Me.lblFUE.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFUE.Name = "lblFUE"
        Me.lblFUE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFUE.Size = New System.Drawing.Size(327, 18)
        Me.lblFUE.TabIndex = 18
        '
        'lblDES
        '
        Me.lblDES.AutoEllipsis = True
        Me.lblDES.BackColor = System.Drawing.SystemColors.Info
        Me.lblDES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDES.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDES.Location = New System.Drawing.Point(14, 144)
        Me.lblDES.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDES.Name = "lblDES"
        Me.lblDES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDES.Size = New System.Drawing.Size(327, 18)
        Me.lblDES.TabIndex = 17
        '
        'lblMAP
        '
        Me.lblMAP.AutoEllipsis = True
        Me.lblMAP.BackColor = System.Drawing.SystemColors.Info
        Me.lblMAP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMAP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMAP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMAP.Location = New System.Drawing.Point(14, 118)
        Me.lblMAP.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMAP.Name = "lblMAP"
        Me.lblMAP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMAP.Size = New System.Drawing.Size(327, 18)
        Me.lblMAP.TabIndex = 16
        '
        'lblGRA
        '
        Me.lblGRA.AutoEllipsis = True
        Me.lblGRA.BackColor = System.Drawing.SystemColors.Info
        Me.lblGRA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGRA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGRA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGRA.Location = New System.Drawing.Point(14, 92)
        Me.lblGRA.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblGRA.Name = "lblGRA"
        Me.lblGRA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGRA.Size = New System.Drawing.Size(327, 18)
        Me.lblGRA.TabIndex = 15
        '
        'lblDAT
        '
        Me.lblDAT.AutoEllipsis = True
        Me.lblDAT.BackColor = System.Drawing.SystemColors.Info
        Me.lblDAT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDAT.Location = New System.Drawing.Point(14, 18)
        Me.lblDAT.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDAT.Name = "lblDAT"
        Me.lblDAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDAT.Size = New System.Drawing.Size(327, 18)
        Me.lblDAT.TabIndex = 14
        '
        'lblRES
        '
        Me.lblRES.AutoEllipsis = True
        Me.lblRES.BackColor = System.Drawing.SystemColors.Info
        Me.lblRES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRES.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRES.Location = New System.Drawing.Point(14, 66)
        Me.lblRES.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRES.Name = "lblRES"
        Me.lblRES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRES.Size = New System.Drawing.Size(327, 18)
        Me.lblRES.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 42)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Files generated:"
        '
        'GroupErrores
        '
        Me.GroupErrores.Controls.Add(Me.List1)
        Me.GroupErrores.Location = New System.Drawing.Point(12, 13)
        Me.GroupErrores.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupErrores.Name = "GroupErrores"
        Me.GroupErrores.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupErrores.Size = New System.Drawing.Size(355, 249)
        Me.GroupErrores.TabIndex = 6
        Me.GroupErrores.TabStop = False
        Me.GroupErrores.Text = "Results of data validation"
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.HorizontalScrollbar = True
        Me.List1.Location = New System.Drawing.Point(7, 30)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(343, 208)
        Me.List1.TabIndex = 3
        '
        'cmdSave
        '
        Me.cmdSave.AutoSize = True
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(58, 272)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(72, 33)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save file"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save data file")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Validar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(376, 316)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupRun)
        Me.Controls.Add(Me.GroupErrores)
        Me.Controls.Add(Me.GroupSuccess)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.CmdRun)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 25)
        Me.Name = "Validar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validate"
        Me.GroupRun.ResumeLayout(False)
        Me.GroupRun.PerformLayout()
        Me.GroupSuccess.ResumeLayout(False)
        Me.GroupSuccess.PerformLayout()
        Me.GroupErrores.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Friend WithEvents GroupRun As System.Windows.Forms.GroupBox
	Friend WithEvents pbPeriods As System.Windows.Forms.ProgressBar
	Friend WithEvents pbsites As System.Windows.Forms.ProgressBar
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblSite As System.Windows.Forms.Label
	Public WithEvents lblTime As System.Windows.Forms.Label
	Public WithEvents lblDistances As System.Windows.Forms.Label
	Public WithEvents txtnom As System.Windows.Forms.Label
	Friend WithEvents GroupSuccess As System.Windows.Forms.GroupBox
	Public WithEvents lblTimeFinal As System.Windows.Forms.Label
	Public WithEvents lblFUE As System.Windows.Forms.Label
	Public WithEvents lblDES As System.Windows.Forms.Label
	Public WithEvents lblMAP As System.Windows.Forms.Label
	Public WithEvents lblGRA As System.Windows.Forms.Label
	Public WithEvents lblDAT As System.Windows.Forms.Label
	Public WithEvents lblRES As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents GroupErrores As System.Windows.Forms.GroupBox
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents lblTimeRemaining As System.Windows.Forms.Label
	Public WithEvents lblSMX As System.Windows.Forms.Label
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Friend WithEvents CMDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents lblEps As System.Windows.Forms.Label
	Friend WithEvents hlp As System.Windows.Forms.HelpProvider
#End Region
End Class

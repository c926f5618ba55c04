<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmBuiltIn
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
	Public WithEvents cmdCancelar As System.Windows.Forms.Button
	Public WithEvents txtNombre As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtTrunc = New System.Windows.Forms.TextBox
        Me.lblOriginalUnits = New System.Windows.Forms.Label
        Me.txtUnidades = New System.Windows.Forms.TextBox
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblTypeOfDistance = New System.Windows.Forms.Label
        Me.lblTmin = New System.Windows.Forms.Label
        Me.lblTmax = New System.Windows.Forms.Label
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.tabModelos = New System.Windows.Forms.TabControl
        Me.TP_AS = New System.Windows.Forms.TabPage
        Me.chkHW = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.optSoil_0 = New System.Windows.Forms.RadioButton
        Me.optSoil_1 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.optFaultType_0 = New System.Windows.Forms.RadioButton
        Me.optFaultType_1 = New System.Windows.Forms.RadioButton
        Me.optFaultType_2 = New System.Windows.Forms.RadioButton
        Me.TP_SEA99 = New System.Windows.Forms.TabPage
        Me.optSEASoil = New System.Windows.Forms.RadioButton
        Me.optSEARock = New System.Windows.Forms.RadioButton
        Me.TP_Garcia = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.tabYoungs = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optRockY = New System.Windows.Forms.RadioButton
        Me.optSoilY = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optInterface = New System.Windows.Forms.RadioButton
        Me.optIntraslab = New System.Windows.Forms.RadioButton
        Me.hlp = New System.Windows.Forms.HelpProvider
        Label2 = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        Label6 = New System.Windows.Forms.Label
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabModelos.SuspendLayout()
        Me.TP_AS.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TP_SEA99.SuspendLayout()
        Me.TP_Garcia.SuspendLayout()
        Me.tabYoungs.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.BackColor = System.Drawing.SystemColors.Control
        Label2.Cursor = System.Windows.Forms.Cursors.Default
        Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Label2.Location = New System.Drawing.Point(10, 86)
        Label2.Name = "Label2"
        Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label2.Size = New System.Drawing.Size(68, 13)
        Label2.TabIndex = 14
        Label2.Text = "Model name:"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.SystemColors.Control
        Label3.Cursor = System.Windows.Forms.Cursors.Default
        Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Label3.Location = New System.Drawing.Point(10, 54)
        Label3.Name = "Label3"
        Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label3.Size = New System.Drawing.Size(108, 13)
        Label3.TabIndex = 15
        Label3.Text = "Truncation parameter"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(10, 28)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(67, 13)
        Label6.TabIndex = 20
        Label6.Text = "1 User unit ="
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtTrunc)
        Me.GroupBox3.Controls.Add(Me.lblOriginalUnits)
        Me.GroupBox3.Controls.Add(Me.txtUnidades)
        Me.GroupBox3.Controls.Add(Label3)
        Me.GroupBox3.Controls.Add(Label6)
        Me.GroupBox3.Controls.Add(Me.txtNombre)
        Me.GroupBox3.Controls.Add(Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(209, 180)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(330, 115)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Model properties"
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Give a name, truncation parameter and units for the current attenuation model")
        '
        'txtTrunc
        '
        Me.txtTrunc.AcceptsReturn = True
        Me.txtTrunc.BackColor = System.Drawing.SystemColors.Info
        Me.txtTrunc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTrunc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTrunc.Location = New System.Drawing.Point(124, 53)
        Me.txtTrunc.MaxLength = 0
        Me.txtTrunc.Name = "txtTrunc"
        Me.txtTrunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTrunc.Size = New System.Drawing.Size(46, 20)
        Me.txtTrunc.TabIndex = 16
        Me.txtTrunc.Text = "0"
        Me.txtTrunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOriginalUnits
        '
        Me.lblOriginalUnits.AutoSize = True
        Me.lblOriginalUnits.Location = New System.Drawing.Point(173, 28)
        Me.lblOriginalUnits.Name = "lblOriginalUnits"
        Me.lblOriginalUnits.Size = New System.Drawing.Size(41, 13)
        Me.lblOriginalUnits.TabIndex = 22
        Me.lblOriginalUnits.Text = "cm/s/s"
        '
        'txtUnidades
        '
        Me.txtUnidades.AcceptsReturn = True
        Me.txtUnidades.BackColor = System.Drawing.SystemColors.Info
        Me.txtUnidades.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUnidades.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUnidades.Location = New System.Drawing.Point(124, 24)
        Me.txtUnidades.MaxLength = 0
        Me.txtUnidades.Name = "txtUnidades"
        Me.txtUnidades.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUnidades.Size = New System.Drawing.Size(46, 20)
        Me.txtUnidades.TabIndex = 21
        Me.txtUnidades.Text = "1"
        Me.txtUnidades.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNombre
        '
        Me.txtNombre.AcceptsReturn = True
        Me.txtNombre.BackColor = System.Drawing.SystemColors.Info
        Me.txtNombre.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNombre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNombre.Location = New System.Drawing.Point(124, 82)
        Me.txtNombre.MaxLength = 0
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNombre.Size = New System.Drawing.Size(195, 20)
        Me.txtNombre.TabIndex = 13
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblTypeOfDistance)
        Me.GroupBox4.Controls.Add(Me.lblTmin)
        Me.GroupBox4.Controls.Add(Me.lblTmax)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 180)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(177, 115)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Built-In properties"
        Me.ToolTip1.SetToolTip(Me.GroupBox4, "Period limits and type of distance used by the attenuation relation")
        '
        'lblTypeOfDistance
        '
        Me.lblTypeOfDistance.AutoSize = True
        Me.lblTypeOfDistance.Location = New System.Drawing.Point(9, 85)
        Me.lblTypeOfDistance.Name = "lblTypeOfDistance"
        Me.lblTypeOfDistance.Size = New System.Drawing.Size(135, 13)
        Me.lblTypeOfDistance.TabIndex = 2
        Me.lblTypeOfDistance.Text = "Joyner and Boore Distance"
        '
        'lblTmin
        '
        Me.lblTmin.AutoSize = True
        Me.lblTmin.Location = New System.Drawing.Point(10, 27)
        Me.lblTmin.Name = "lblTmin"
        Me.lblTmin.Size = New System.Drawing.Size(83, 13)
        Me.lblTmin.TabIndex = 0
        Me.lblTmin.Text = "Tmin=0.005 sec"
        '
        'lblTmax
        '
        Me.lblTmax.AutoSize = True
        Me.lblTmax.Location = New System.Drawing.Point(10, 56)
        Me.lblTmax.Name = "lblTmax"
        Me.lblTmax.Size = New System.Drawing.Size(86, 13)
        Me.lblTmax.TabIndex = 1
        Me.lblTmax.Text = "Tmax=3.000 sec"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(421, 301)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelar.Size = New System.Drawing.Size(57, 25)
        Me.cmdCancelar.TabIndex = 17
        Me.cmdCancelar.Text = "Cancel"
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(482, 301)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "Select"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'tabModelos
        '
        Me.tabModelos.Controls.Add(Me.TP_AS)
        Me.tabModelos.Controls.Add(Me.TP_SEA99)
        Me.tabModelos.Controls.Add(Me.TP_Garcia)
        Me.tabModelos.Controls.Add(Me.tabYoungs)
        Me.tabModelos.HotTrack = True
        Me.tabModelos.Location = New System.Drawing.Point(12, 21)
        Me.tabModelos.Name = "tabModelos"
        Me.tabModelos.SelectedIndex = 0
        Me.tabModelos.Size = New System.Drawing.Size(527, 153)
        Me.tabModelos.TabIndex = 19
        '
        'TP_AS
        '
        Me.TP_AS.BackColor = System.Drawing.SystemColors.Control
        Me.TP_AS.Controls.Add(Me.chkHW)
        Me.TP_AS.Controls.Add(Me.Frame2)
        Me.TP_AS.Controls.Add(Me.Frame1)
        Me.TP_AS.Location = New System.Drawing.Point(4, 22)
        Me.TP_AS.Name = "TP_AS"
        Me.TP_AS.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_AS.Size = New System.Drawing.Size(519, 127)
        Me.TP_AS.TabIndex = 0
        Me.TP_AS.Text = "Abrahamson & Silva (1997)"
        '
        'chkHW
        '
        Me.chkHW.BackColor = System.Drawing.SystemColors.Control
        Me.chkHW.Checked = True
        Me.chkHW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHW.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHW.Location = New System.Drawing.Point(19, 95)
        Me.chkHW.Name = "chkHW"
        Me.chkHW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHW.Size = New System.Drawing.Size(93, 25)
        Me.chkHW.TabIndex = 10
        Me.chkHW.Text = "Hanging Wall"
        Me.chkHW.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.optSoil_0)
        Me.Frame2.Controls.Add(Me.optSoil_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Frame2.Location = New System.Drawing.Point(160, 15)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(137, 73)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Soil type"
        '
        'optSoil_0
        '
        Me.optSoil_0.BackColor = System.Drawing.SystemColors.Control
        Me.optSoil_0.Checked = True
        Me.optSoil_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSoil_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSoil_0.Location = New System.Drawing.Point(8, 24)
        Me.optSoil_0.Name = "optSoil_0"
        Me.optSoil_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSoil_0.Size = New System.Drawing.Size(121, 17)
        Me.optSoil_0.TabIndex = 9
        Me.optSoil_0.TabStop = True
        Me.optSoil_0.Text = "Rock or shallow soil"
        Me.optSoil_0.UseVisualStyleBackColor = False
        '
        'optSoil_1
        '
        Me.optSoil_1.BackColor = System.Drawing.SystemColors.Control
        Me.optSoil_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSoil_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSoil_1.Location = New System.Drawing.Point(8, 48)
        Me.optSoil_1.Name = "optSoil_1"
        Me.optSoil_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSoil_1.Size = New System.Drawing.Size(121, 17)
        Me.optSoil_1.TabIndex = 8
        Me.optSoil_1.TabStop = True
        Me.optSoil_1.Text = "Deep soil"
        Me.optSoil_1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optFaultType_0)
        Me.Frame1.Controls.Add(Me.optFaultType_1)
        Me.Frame1.Controls.Add(Me.optFaultType_2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Frame1.Location = New System.Drawing.Point(11, 15)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(129, 73)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Fault type"
        '
        'optFaultType_0
        '
        Me.optFaultType_0.BackColor = System.Drawing.SystemColors.Control
        Me.optFaultType_0.Checked = True
        Me.optFaultType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFaultType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFaultType_0.Location = New System.Drawing.Point(8, 16)
        Me.optFaultType_0.Name = "optFaultType_0"
        Me.optFaultType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFaultType_0.Size = New System.Drawing.Size(105, 17)
        Me.optFaultType_0.TabIndex = 6
        Me.optFaultType_0.TabStop = True
        Me.optFaultType_0.Text = "Reverse"
        Me.optFaultType_0.UseVisualStyleBackColor = False
        '
        'optFaultType_1
        '
        Me.optFaultType_1.BackColor = System.Drawing.SystemColors.Control
        Me.optFaultType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFaultType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFaultType_1.Location = New System.Drawing.Point(8, 32)
        Me.optFaultType_1.Name = "optFaultType_1"
        Me.optFaultType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFaultType_1.Size = New System.Drawing.Size(105, 17)
        Me.optFaultType_1.TabIndex = 5
        Me.optFaultType_1.TabStop = True
        Me.optFaultType_1.Text = "Reverse/oblique"
        Me.optFaultType_1.UseVisualStyleBackColor = False
        '
        'optFaultType_2
        '
        Me.optFaultType_2.BackColor = System.Drawing.SystemColors.Control
        Me.optFaultType_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFaultType_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFaultType_2.Location = New System.Drawing.Point(8, 48)
        Me.optFaultType_2.Name = "optFaultType_2"
        Me.optFaultType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFaultType_2.Size = New System.Drawing.Size(105, 17)
        Me.optFaultType_2.TabIndex = 4
        Me.optFaultType_2.TabStop = True
        Me.optFaultType_2.Text = "Other"
        Me.optFaultType_2.UseVisualStyleBackColor = False
        '
        'TP_SEA99
        '
        Me.TP_SEA99.BackColor = System.Drawing.SystemColors.Control
        Me.TP_SEA99.Controls.Add(Me.optSEASoil)
        Me.TP_SEA99.Controls.Add(Me.optSEARock)
        Me.TP_SEA99.Location = New System.Drawing.Point(4, 22)
        Me.TP_SEA99.Name = "TP_SEA99"
        Me.TP_SEA99.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_SEA99.Size = New System.Drawing.Size(519, 127)
        Me.TP_SEA99.TabIndex = 1
        Me.TP_SEA99.Text = "SEA99 (1997)"
        '
        'optSEASoil
        '
        Me.optSEASoil.AutoSize = True
        Me.optSEASoil.Location = New System.Drawing.Point(232, 66)
        Me.optSEASoil.Name = "optSEASoil"
        Me.optSEASoil.Size = New System.Drawing.Size(42, 17)
        Me.optSEASoil.TabIndex = 14
        Me.optSEASoil.Text = "Soil"
        Me.optSEASoil.UseVisualStyleBackColor = True
        '
        'optSEARock
        '
        Me.optSEARock.AutoSize = True
        Me.optSEARock.Checked = True
        Me.optSEARock.Location = New System.Drawing.Point(232, 39)
        Me.optSEARock.Name = "optSEARock"
        Me.optSEARock.Size = New System.Drawing.Size(51, 17)
        Me.optSEARock.TabIndex = 13
        Me.optSEARock.TabStop = True
        Me.optSEARock.Text = "Rock"
        Me.optSEARock.UseVisualStyleBackColor = True
        '
        'TP_Garcia
        '
        Me.TP_Garcia.BackColor = System.Drawing.SystemColors.Control
        Me.TP_Garcia.Controls.Add(Me.Label5)
        Me.TP_Garcia.Location = New System.Drawing.Point(4, 22)
        Me.TP_Garcia.Name = "TP_Garcia"
        Me.TP_Garcia.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Garcia.Size = New System.Drawing.Size(519, 127)
        Me.TP_Garcia.TabIndex = 2
        Me.TP_Garcia.Text = "García et al. (2005)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(146, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "No extra parameters are required for this model"
        '
        'tabYoungs
        '
        Me.tabYoungs.BackColor = System.Drawing.SystemColors.Control
        Me.tabYoungs.Controls.Add(Me.GroupBox2)
        Me.tabYoungs.Controls.Add(Me.GroupBox1)
        Me.tabYoungs.Location = New System.Drawing.Point(4, 22)
        Me.tabYoungs.Name = "tabYoungs"
        Me.tabYoungs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabYoungs.Size = New System.Drawing.Size(519, 127)
        Me.tabYoungs.TabIndex = 3
        Me.tabYoungs.Text = "Youngs et al (1997)"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.optRockY)
        Me.GroupBox2.Controls.Add(Me.optSoilY)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.GroupBox2.Location = New System.Drawing.Point(160, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(137, 73)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Soil type"
        '
        'optRockY
        '
        Me.optRockY.AutoSize = True
        Me.optRockY.BackColor = System.Drawing.SystemColors.Control
        Me.optRockY.Checked = True
        Me.optRockY.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRockY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRockY.Location = New System.Drawing.Point(19, 22)
        Me.optRockY.Name = "optRockY"
        Me.optRockY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRockY.Size = New System.Drawing.Size(51, 17)
        Me.optRockY.TabIndex = 9
        Me.optRockY.TabStop = True
        Me.optRockY.Text = "Rock"
        Me.optRockY.UseVisualStyleBackColor = True
        '
        'optSoilY
        '
        Me.optSoilY.AutoSize = True
        Me.optSoilY.BackColor = System.Drawing.SystemColors.Control
        Me.optSoilY.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSoilY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSoilY.Location = New System.Drawing.Point(19, 46)
        Me.optSoilY.Name = "optSoilY"
        Me.optSoilY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSoilY.Size = New System.Drawing.Size(42, 17)
        Me.optSoilY.TabIndex = 8
        Me.optSoilY.TabStop = True
        Me.optSoilY.Text = "Soil"
        Me.optSoilY.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.optInterface)
        Me.GroupBox1.Controls.Add(Me.optIntraslab)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.GroupBox1.Location = New System.Drawing.Point(11, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(129, 73)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fault location"
        '
        'optInterface
        '
        Me.optInterface.AutoSize = True
        Me.optInterface.BackColor = System.Drawing.SystemColors.Control
        Me.optInterface.Checked = True
        Me.optInterface.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInterface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInterface.Location = New System.Drawing.Point(14, 22)
        Me.optInterface.Name = "optInterface"
        Me.optInterface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInterface.Size = New System.Drawing.Size(67, 17)
        Me.optInterface.TabIndex = 6
        Me.optInterface.TabStop = True
        Me.optInterface.Text = "Interface"
        Me.optInterface.UseVisualStyleBackColor = True
        '
        'optIntraslab
        '
        Me.optIntraslab.AutoSize = True
        Me.optIntraslab.BackColor = System.Drawing.SystemColors.Control
        Me.optIntraslab.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntraslab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntraslab.Location = New System.Drawing.Point(14, 46)
        Me.optIntraslab.Name = "optIntraslab"
        Me.optIntraslab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntraslab.Size = New System.Drawing.Size(65, 17)
        Me.optIntraslab.TabIndex = 5
        Me.optIntraslab.TabStop = True
        Me.optIntraslab.Text = "Intraslab"
        Me.optIntraslab.UseVisualStyleBackColor = True
        '
        'frmBuiltIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(551, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.tabModelos)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmBuiltIn"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Built-in attenuation models"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabModelos.ResumeLayout(False)
        Me.TP_AS.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.TP_SEA99.ResumeLayout(False)
        Me.TP_SEA99.PerformLayout()
        Me.TP_Garcia.ResumeLayout(False)
        Me.TP_Garcia.PerformLayout()
        Me.tabYoungs.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabModelos As System.Windows.Forms.TabControl
	Friend WithEvents TP_AS As System.Windows.Forms.TabPage
	Friend WithEvents TP_SEA99 As System.Windows.Forms.TabPage
	Public WithEvents txtTrunc As System.Windows.Forms.TextBox
	Public WithEvents chkHW As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents optSoil_0 As System.Windows.Forms.RadioButton
	Public WithEvents optSoil_1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents optFaultType_0 As System.Windows.Forms.RadioButton
	Public WithEvents optFaultType_1 As System.Windows.Forms.RadioButton
	Public WithEvents optFaultType_2 As System.Windows.Forms.RadioButton
	Friend WithEvents optSEASoil As System.Windows.Forms.RadioButton
	Friend WithEvents optSEARock As System.Windows.Forms.RadioButton
    Friend WithEvents TP_Garcia As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtUnidades As System.Windows.Forms.TextBox
    Friend WithEvents lblOriginalUnits As System.Windows.Forms.Label
    Friend WithEvents tabYoungs As System.Windows.Forms.TabPage
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents optRockY As System.Windows.Forms.RadioButton
    Public WithEvents optSoilY As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents optInterface As System.Windows.Forms.RadioButton
    Public WithEvents optIntraslab As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTmax As System.Windows.Forms.Label
    Friend WithEvents lblTmin As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTypeOfDistance As System.Windows.Forms.Label
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
#End Region 
End Class

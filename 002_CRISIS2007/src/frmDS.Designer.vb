<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDS
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		AddHandler cmdDraw.Click, AddressOf Dibuja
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
	Public WithEvents vSCROLL1 As System.Windows.Forms.HScrollBar
	Public WithEvents PicPois As System.Windows.Forms.PictureBox
	Public WithEvents cmdView As System.Windows.Forms.Button
	Public WithEvents cmdDraw As System.Windows.Forms.Button
	Public WithEvents Checkmap As System.Windows.Forms.CheckBox
	Public WithEvents Optall As System.Windows.Forms.RadioButton
	Public WithEvents Optactual As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents Optcarac As System.Windows.Forms.RadioButton
	Public WithEvents Optpois As System.Windows.Forms.RadioButton
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _txtParsis_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_6 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtParsis_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label8_1 As System.Windows.Forms.Label
	Public WithEvents _Label7_1 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label4_1 As System.Windows.Forms.Label
	Public WithEvents _Label6_1 As System.Windows.Forms.Label
	Public WithEvents _Label9_1 As System.Windows.Forms.Label
	Public WithEvents _Label10_1 As System.Windows.Forms.Label
	Public WithEvents _Label11_1 As System.Windows.Forms.Label
	Public WithEvents _Line2_1 As System.Windows.Forms.Label
	Public WithEvents _TxtParsisp_6 As System.Windows.Forms.TextBox
	Public WithEvents _TxtParsisp_5 As System.Windows.Forms.TextBox
	Public WithEvents _TxtParsisp_4 As System.Windows.Forms.TextBox
	Public WithEvents _TxtParsisp_3 As System.Windows.Forms.TextBox
	Public WithEvents _TxtParsisp_2 As System.Windows.Forms.TextBox
	Public WithEvents txtEbeta As System.Windows.Forms.TextBox
	Public WithEvents _TxtParsisp_0 As System.Windows.Forms.TextBox
	Public WithEvents lbllat As System.Windows.Forms.Label
	Public WithEvents lbllong As System.Windows.Forms.Label
	Public WithEvents lblym As System.Windows.Forms.Label
	Public WithEvents lblxm As System.Windows.Forms.Label
	Public WithEvents Txtname As System.Windows.Forms.Label
	Public WithEvents Txtregactiva As System.Windows.Forms.Label
	Public WithEvents lbltotal As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Optcarac = New System.Windows.Forms.RadioButton()
        Me.Optpois = New System.Windows.Forms.RadioButton()
        Me.vSCROLL1 = New System.Windows.Forms.HScrollBar()
        Me.PicPois = New System.Windows.Forms.PictureBox()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cmdDraw = New System.Windows.Forms.Button()
        Me.Checkmap = New System.Windows.Forms.CheckBox()
        Me.Optall = New System.Windows.Forms.RadioButton()
        Me.Optactual = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me._txtParsis_1 = New System.Windows.Forms.TextBox()
        Me._txtParsis_6 = New System.Windows.Forms.TextBox()
        Me._txtParsis_5 = New System.Windows.Forms.TextBox()
        Me._txtParsis_4 = New System.Windows.Forms.TextBox()
        Me._txtParsis_3 = New System.Windows.Forms.TextBox()
        Me._txtParsis_2 = New System.Windows.Forms.TextBox()
        Me._txtParsis_0 = New System.Windows.Forms.TextBox()
        Me._Label8_1 = New System.Windows.Forms.Label()
        Me._Label7_1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me._Label4_1 = New System.Windows.Forms.Label()
        Me._Label6_1 = New System.Windows.Forms.Label()
        Me._Label10_1 = New System.Windows.Forms.Label()
        Me._Label11_1 = New System.Windows.Forms.Label()
        Me._Line2_1 = New System.Windows.Forms.Label()
        Me._Label9_1 = New System.Windows.Forms.Label()
        Me._TxtParsisp_7 = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_6 = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_5 = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_4 = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_3 = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_2 = New System.Windows.Forms.TextBox()
        Me.txtEbeta = New System.Windows.Forms.TextBox()
        Me._TxtParsisp_0 = New System.Windows.Forms.TextBox()
        Me.lbllat = New System.Windows.Forms.Label()
        Me.lbllong = New System.Windows.Forms.Label()
        Me.lblym = New System.Windows.Forms.Label()
        Me.lblxm = New System.Windows.Forms.Label()
        Me.Txtname = New System.Windows.Forms.Label()
        Me.Txtregactiva = New System.Windows.Forms.Label()
        Me.lbltotal = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.hlp = New System.Windows.Forms.HelpProvider()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabGR = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.tabCE = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.lblxx = New System.Windows.Forms.Label()
        Me.Lbly = New System.Windows.Forms.Label()
        Me.Lblx = New System.Windows.Forms.Label()
        Me.lblSlipRate = New System.Windows.Forms.Label()
        Me.lblMomRate = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Dim Label17 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label16 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label5 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label6 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label7 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label8 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label11 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label2 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim Label4 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        CType(Me.PicPois, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabGR.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.tabCE.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.BackColor = System.Drawing.Color.Transparent
        Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Label17.Location = New System.Drawing.Point(31, 89)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(153, 17)
        Label17.TabIndex = 47
        Label17.Text = "Expected value of Beta"
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.BackColor = System.Drawing.Color.Transparent
        Label16.Cursor = System.Windows.Forms.Cursors.Default
        Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Label16.Location = New System.Drawing.Point(31, 58)
        Label16.Name = "Label16"
        Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label16.Size = New System.Drawing.Size(88, 17)
        Label16.TabIndex = 46
        Label16.Text = "Lambda(M0)"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.Cursor = System.Windows.Forms.Cursors.Default
        Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Label5.Location = New System.Drawing.Point(31, 120)
        Label5.Name = "_Label6_0"
        Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label5.Size = New System.Drawing.Size(197, 17)
        Label5.TabIndex = 32
        Label5.Text = "Coefficient of variation of Beta"
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.BackColor = System.Drawing.Color.Transparent
        Label6.Cursor = System.Windows.Forms.Cursors.Default
        Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Label6.Location = New System.Drawing.Point(31, 183)
        Label6.Name = "_Label8_0"
        Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label6.Size = New System.Drawing.Size(185, 17)
        Label6.TabIndex = 33
        Label6.Text = "Untruncated expected value"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.BackColor = System.Drawing.Color.Transparent
        Label7.Cursor = System.Windows.Forms.Cursors.Default
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.Location = New System.Drawing.Point(31, 215)
        Label7.Name = "_Label9_0"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New System.Drawing.Size(207, 17)
        Label7.TabIndex = 34
        Label7.Text = "Untruncated standard deviation"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.BackColor = System.Drawing.Color.Transparent
        Label8.Cursor = System.Windows.Forms.Cursors.Default
        Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Label8.Location = New System.Drawing.Point(31, 247)
        Label8.Name = "_Label10_0"
        Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label8.Size = New System.Drawing.Size(107, 17)
        Label8.TabIndex = 35
        Label8.Text = "Lower limit (M1)"
        '
        'Label11
        '
        Label11.BackColor = System.Drawing.Color.Transparent
        Label11.Cursor = System.Windows.Forms.Cursors.Default
        Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Label11.Location = New System.Drawing.Point(31, 25)
        Label11.Name = "_Label11_0"
        Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label11.Size = New System.Drawing.Size(138, 17)
        Label11.TabIndex = 36
        Label11.Text = "Threshold magnitude (M0)"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Label2.Location = New System.Drawing.Point(31, 151)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(162, 17)
        Label2.TabIndex = 48
        Label2.Text = "Parameters defining Mu:"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.Cursor = System.Windows.Forms.Cursors.Default
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(31, 279)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New System.Drawing.Size(108, 17)
        Label4.TabIndex = 50
        Label4.Text = "Upper limit (M2)"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Optcarac)
        Me.Frame3.Controls.Add(Me.Optpois)
        Me.Frame3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame3.Location = New System.Drawing.Point(412, 16)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(145, 90)
        Me.Frame3.TabIndex = 37
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Occurrence model"
        Me.ToolTip1.SetToolTip(Me.Frame3, "Select the type of occurrence model desired")
        '
        'Optcarac
        '
        Me.Optcarac.AutoSize = True
        Me.Optcarac.BackColor = System.Drawing.SystemColors.Control
        Me.Optcarac.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optcarac.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optcarac.Location = New System.Drawing.Point(18, 55)
        Me.Optcarac.Name = "Optcarac"
        Me.Optcarac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optcarac.Size = New System.Drawing.Size(115, 21)
        Me.Optcarac.TabIndex = 3
        Me.Optcarac.TabStop = True
        Me.Optcarac.Text = "Characteristic"
        Me.Optcarac.UseVisualStyleBackColor = False
        '
        'Optpois
        '
        Me.Optpois.AutoSize = True
        Me.Optpois.BackColor = System.Drawing.SystemColors.Control
        Me.Optpois.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optpois.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optpois.Location = New System.Drawing.Point(18, 28)
        Me.Optpois.Name = "Optpois"
        Me.Optpois.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optpois.Size = New System.Drawing.Size(55, 21)
        Me.Optpois.TabIndex = 2
        Me.Optpois.TabStop = True
        Me.Optpois.Text = "G-R"
        Me.Optpois.UseVisualStyleBackColor = False
        '
        'vSCROLL1
        '
        Me.vSCROLL1.Cursor = System.Windows.Forms.Cursors.Default
        Me.vSCROLL1.LargeChange = 1
        Me.vSCROLL1.Location = New System.Drawing.Point(163, 16)
        Me.vSCROLL1.Maximum = 32771
        Me.vSCROLL1.Name = "vSCROLL1"
        Me.vSCROLL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vSCROLL1.Size = New System.Drawing.Size(61, 17)
        Me.vSCROLL1.TabIndex = 1
        Me.vSCROLL1.TabStop = True
        '
        'PicPois
        '
        Me.PicPois.BackColor = System.Drawing.SystemColors.Info
        Me.PicPois.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicPois.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicPois.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicPois.Location = New System.Drawing.Point(409, 138)
        Me.PicPois.Name = "PicPois"
        Me.PicPois.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicPois.Size = New System.Drawing.Size(361, 346)
        Me.PicPois.TabIndex = 51
        Me.PicPois.TabStop = False
        '
        'cmdView
        '
        Me.cmdView.BackColor = System.Drawing.SystemColors.Control
        Me.cmdView.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdView.Location = New System.Drawing.Point(682, 490)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdView.Size = New System.Drawing.Size(86, 25)
        Me.cmdView.TabIndex = 22
        Me.cmdView.Text = "View summary"
        Me.cmdView.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.cmdDraw)
        Me.Frame4.Controls.Add(Me.Checkmap)
        Me.Frame4.Controls.Add(Me.Optall)
        Me.Frame4.Controls.Add(Me.Optactual)
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(584, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(184, 90)
        Me.Frame4.TabIndex = 45
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Draw options"
        '
        'cmdDraw
        '
        Me.cmdDraw.AutoSize = True
        Me.cmdDraw.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDraw.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDraw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDraw.Location = New System.Drawing.Point(113, 52)
        Me.cmdDraw.Name = "cmdDraw"
        Me.cmdDraw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDraw.Size = New System.Drawing.Size(52, 27)
        Me.cmdDraw.TabIndex = 21
        Me.cmdDraw.Text = "Draw"
        Me.cmdDraw.UseVisualStyleBackColor = False
        '
        'Checkmap
        '
        Me.Checkmap.AutoSize = True
        Me.Checkmap.BackColor = System.Drawing.SystemColors.Control
        Me.Checkmap.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkmap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkmap.Location = New System.Drawing.Point(113, 22)
        Me.Checkmap.Name = "Checkmap"
        Me.Checkmap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkmap.Size = New System.Drawing.Size(57, 21)
        Me.Checkmap.TabIndex = 20
        Me.Checkmap.Text = "Map"
        Me.Checkmap.UseVisualStyleBackColor = False
        '
        'Optall
        '
        Me.Optall.AutoSize = True
        Me.Optall.BackColor = System.Drawing.SystemColors.Control
        Me.Optall.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optall.Location = New System.Drawing.Point(25, 55)
        Me.Optall.Name = "Optall"
        Me.Optall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optall.Size = New System.Drawing.Size(44, 21)
        Me.Optall.TabIndex = 19
        Me.Optall.TabStop = True
        Me.Optall.Text = "All"
        Me.Optall.UseVisualStyleBackColor = False
        '
        'Optactual
        '
        Me.Optactual.AutoSize = True
        Me.Optactual.BackColor = System.Drawing.SystemColors.Control
        Me.Optactual.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optactual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optactual.Location = New System.Drawing.Point(25, 22)
        Me.Optactual.Name = "Optactual"
        Me.Optactual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optactual.Size = New System.Drawing.Size(67, 21)
        Me.Optactual.TabIndex = 18
        Me.Optactual.TabStop = True
        Me.Optactual.Text = "Active"
        Me.Optactual.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(682, 529)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(86, 25)
        Me.cmdExit.TabIndex = 23
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        '_txtParsis_1
        '
        Me._txtParsis_1.AcceptsReturn = True
        Me._txtParsis_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_1.Location = New System.Drawing.Point(266, 295)
        Me._txtParsis_1.MaxLength = 0
        Me._txtParsis_1.Name = "_txtParsis_1"
        Me._txtParsis_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_1.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_1.TabIndex = 17
        Me._txtParsis_1.Text = "Text2"
        '
        '_txtParsis_6
        '
        Me._txtParsis_6.AcceptsReturn = True
        Me._txtParsis_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_6.Location = New System.Drawing.Point(295, 149)
        Me._txtParsis_6.MaxLength = 0
        Me._txtParsis_6.Name = "_txtParsis_6"
        Me._txtParsis_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_6.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_6.TabIndex = 14
        Me._txtParsis_6.Text = "Text2"
        '
        '_txtParsis_5
        '
        Me._txtParsis_5.AcceptsReturn = True
        Me._txtParsis_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_5.Location = New System.Drawing.Point(295, 111)
        Me._txtParsis_5.MaxLength = 0
        Me._txtParsis_5.Name = "_txtParsis_5"
        Me._txtParsis_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_5.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_5.TabIndex = 13
        Me._txtParsis_5.Text = "Text2"
        '
        '_txtParsis_4
        '
        Me._txtParsis_4.AcceptsReturn = True
        Me._txtParsis_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_4.Location = New System.Drawing.Point(295, 72)
        Me._txtParsis_4.MaxLength = 0
        Me._txtParsis_4.Name = "_txtParsis_4"
        Me._txtParsis_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_4.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_4.TabIndex = 12
        Me._txtParsis_4.Text = "Text2"
        '
        '_txtParsis_3
        '
        Me._txtParsis_3.AcceptsReturn = True
        Me._txtParsis_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_3.Location = New System.Drawing.Point(155, 295)
        Me._txtParsis_3.MaxLength = 0
        Me._txtParsis_3.Name = "_txtParsis_3"
        Me._txtParsis_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_3.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_3.TabIndex = 16
        Me._txtParsis_3.Text = "Text2"
        '
        '_txtParsis_2
        '
        Me._txtParsis_2.AcceptsReturn = True
        Me._txtParsis_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_2.Location = New System.Drawing.Point(61, 295)
        Me._txtParsis_2.MaxLength = 0
        Me._txtParsis_2.Name = "_txtParsis_2"
        Me._txtParsis_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_2.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_2.TabIndex = 15
        Me._txtParsis_2.Text = "Text2"
        '
        '_txtParsis_0
        '
        Me._txtParsis_0.AcceptsReturn = True
        Me._txtParsis_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtParsis_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtParsis_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtParsis_0.Location = New System.Drawing.Point(295, 28)
        Me._txtParsis_0.MaxLength = 0
        Me._txtParsis_0.Name = "_txtParsis_0"
        Me._txtParsis_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtParsis_0.Size = New System.Drawing.Size(61, 22)
        Me._txtParsis_0.TabIndex = 11
        Me._txtParsis_0.Text = "Text2"
        '
        '_Label8_1
        '
        Me._Label8_1.AutoSize = True
        Me._Label8_1.BackColor = System.Drawing.Color.Transparent
        Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label8_1.Location = New System.Drawing.Point(138, 298)
        Me._Label8_1.Name = "_Label8_1"
        Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_1.Size = New System.Drawing.Size(16, 17)
        Me._Label8_1.TabIndex = 59
        Me._Label8_1.Text = "F"
        '
        '_Label7_1
        '
        Me._Label7_1.AutoSize = True
        Me._Label7_1.BackColor = System.Drawing.Color.Transparent
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label7_1.Location = New System.Drawing.Point(40, 297)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(18, 17)
        Me._Label7_1.TabIndex = 58
        Me._Label7_1.Text = "D"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(232, 298)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(33, 17)
        Me.Label15.TabIndex = 57
        Me.Label15.Text = "T00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(49, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(252, 17)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "E(M|T00) = max ( M0 , D + F*LN(T00) )"
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.Transparent
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label2_1.Location = New System.Drawing.Point(11, 19)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(278, 41)
        Me._Label2_1.TabIndex = 24
        Me._Label2_1.Text = "Median value of the time between characteristic earthquakes"
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.Color.Transparent
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label4_1.Location = New System.Drawing.Point(49, 233)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(274, 42)
        Me._Label4_1.TabIndex = 25
        Me._Label4_1.Text = "T00=Time elapsed since the last occurrence of a characteristic earthquake"
        '
        '_Label6_1
        '
        Me._Label6_1.BackColor = System.Drawing.Color.Transparent
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.ForeColor = System.Drawing.Color.RoyalBlue
        Me._Label6_1.Location = New System.Drawing.Point(22, 192)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(328, 38)
        Me._Label6_1.TabIndex = 26
        Me._Label6_1.Text = "Parameters defining the expected magnitude as a function of time."
        '
        '_Label10_1
        '
        Me._Label10_1.BackColor = System.Drawing.Color.Transparent
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label10_1.Location = New System.Drawing.Point(11, 104)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(278, 42)
        Me._Label10_1.TabIndex = 28
        Me._Label10_1.Text = "Minimum possible magnitude of a characteristic earthquake (M0)"
        '
        '_Label11_1
        '
        Me._Label11_1.BackColor = System.Drawing.Color.Transparent
        Me._Label11_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label11_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label11_1.Location = New System.Drawing.Point(11, 146)
        Me._Label11_1.Name = "_Label11_1"
        Me._Label11_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label11_1.Size = New System.Drawing.Size(240, 40)
        Me._Label11_1.TabIndex = 29
        Me._Label11_1.Text = "Maximum magnitude of the characteristic earthquake to be used in the integration " & _
            "process"
        '
        '_Line2_1
        '
        Me._Line2_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line2_1.Location = New System.Drawing.Point(11, 183)
        Me._Line2_1.Name = "_Line2_1"
        Me._Line2_1.Size = New System.Drawing.Size(346, 1)
        Me._Line2_1.TabIndex = 60
        '
        '_Label9_1
        '
        Me._Label9_1.BackColor = System.Drawing.Color.Transparent
        Me._Label9_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label9_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label9_1.Location = New System.Drawing.Point(11, 60)
        Me._Label9_1.Name = "_Label9_1"
        Me._Label9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label9_1.Size = New System.Drawing.Size(278, 44)
        Me._Label9_1.TabIndex = 27
        Me._Label9_1.Text = "Standard deviation of the magnitude of the characteristic earthquakes"
        '
        '_TxtParsisp_7
        '
        Me._TxtParsisp_7.AcceptsReturn = True
        Me._TxtParsisp_7.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_7.Location = New System.Drawing.Point(269, 277)
        Me._TxtParsisp_7.MaxLength = 0
        Me._TxtParsisp_7.Name = "_TxtParsisp_7"
        Me._TxtParsisp_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_7.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_7.TabIndex = 49
        Me._TxtParsisp_7.Text = "Text1"
        '
        '_TxtParsisp_6
        '
        Me._TxtParsisp_6.AcceptsReturn = True
        Me._TxtParsisp_6.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_6.Location = New System.Drawing.Point(269, 23)
        Me._TxtParsisp_6.MaxLength = 0
        Me._TxtParsisp_6.Name = "_TxtParsisp_6"
        Me._TxtParsisp_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_6.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_6.TabIndex = 10
        Me._TxtParsisp_6.Text = "Text1"
        '
        '_TxtParsisp_5
        '
        Me._TxtParsisp_5.AcceptsReturn = True
        Me._TxtParsisp_5.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_5.Location = New System.Drawing.Point(269, 245)
        Me._TxtParsisp_5.MaxLength = 0
        Me._TxtParsisp_5.Name = "_TxtParsisp_5"
        Me._TxtParsisp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_5.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_5.TabIndex = 9
        Me._TxtParsisp_5.Text = "Text1"
        '
        '_TxtParsisp_4
        '
        Me._TxtParsisp_4.AcceptsReturn = True
        Me._TxtParsisp_4.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_4.Location = New System.Drawing.Point(269, 213)
        Me._TxtParsisp_4.MaxLength = 0
        Me._TxtParsisp_4.Name = "_TxtParsisp_4"
        Me._TxtParsisp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_4.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_4.TabIndex = 8
        Me._TxtParsisp_4.Text = "Text1"
        '
        '_TxtParsisp_3
        '
        Me._TxtParsisp_3.AcceptsReturn = True
        Me._TxtParsisp_3.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_3.Location = New System.Drawing.Point(269, 181)
        Me._TxtParsisp_3.MaxLength = 0
        Me._TxtParsisp_3.Name = "_TxtParsisp_3"
        Me._TxtParsisp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_3.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_3.TabIndex = 7
        Me._TxtParsisp_3.Text = "Text1"
        '
        '_TxtParsisp_2
        '
        Me._TxtParsisp_2.AcceptsReturn = True
        Me._TxtParsisp_2.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_2.Location = New System.Drawing.Point(269, 116)
        Me._TxtParsisp_2.MaxLength = 0
        Me._TxtParsisp_2.Name = "_TxtParsisp_2"
        Me._TxtParsisp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_2.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_2.TabIndex = 6
        Me._TxtParsisp_2.Text = "Text1"
        '
        'txtEbeta
        '
        Me.txtEbeta.AcceptsReturn = True
        Me.txtEbeta.BackColor = System.Drawing.SystemColors.Window
        Me.txtEbeta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEbeta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEbeta.Location = New System.Drawing.Point(269, 85)
        Me.txtEbeta.MaxLength = 0
        Me.txtEbeta.Name = "txtEbeta"
        Me.txtEbeta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEbeta.Size = New System.Drawing.Size(61, 22)
        Me.txtEbeta.TabIndex = 5
        Me.txtEbeta.Text = "Text1"
        '
        '_TxtParsisp_0
        '
        Me._TxtParsisp_0.AcceptsReturn = True
        Me._TxtParsisp_0.BackColor = System.Drawing.SystemColors.Window
        Me._TxtParsisp_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtParsisp_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtParsisp_0.Location = New System.Drawing.Point(269, 54)
        Me._TxtParsisp_0.MaxLength = 0
        Me._TxtParsisp_0.Name = "_TxtParsisp_0"
        Me._TxtParsisp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtParsisp_0.Size = New System.Drawing.Size(61, 22)
        Me._TxtParsisp_0.TabIndex = 4
        Me._TxtParsisp_0.Text = "Text1"
        '
        'lbllat
        '
        Me.lbllat.AutoSize = True
        Me.lbllat.BackColor = System.Drawing.SystemColors.Control
        Me.lbllat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbllat.Location = New System.Drawing.Point(580, 118)
        Me.lbllat.Name = "lbllat"
        Me.lbllat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllat.Size = New System.Drawing.Size(59, 17)
        Me.lbllat.TabIndex = 55
        Me.lbllat.Text = "Latitude"
        '
        'lbllong
        '
        Me.lbllong.AutoSize = True
        Me.lbllong.BackColor = System.Drawing.SystemColors.Control
        Me.lbllong.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllong.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbllong.Location = New System.Drawing.Point(409, 118)
        Me.lbllong.Name = "lbllong"
        Me.lbllong.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllong.Size = New System.Drawing.Size(71, 17)
        Me.lbllong.TabIndex = 54
        Me.lbllong.Text = "Longitude"
        '
        'lblym
        '
        Me.lblym.BackColor = System.Drawing.SystemColors.Control
        Me.lblym.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblym.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblym.Location = New System.Drawing.Point(640, 118)
        Me.lblym.Name = "lblym"
        Me.lblym.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblym.Size = New System.Drawing.Size(61, 17)
        Me.lblym.TabIndex = 53
        '
        'lblxm
        '
        Me.lblxm.BackColor = System.Drawing.SystemColors.Control
        Me.lblxm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblxm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblxm.Location = New System.Drawing.Point(480, 118)
        Me.lblxm.Name = "lblxm"
        Me.lblxm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblxm.Size = New System.Drawing.Size(52, 17)
        Me.lblxm.TabIndex = 52
        '
        'Txtname
        '
        Me.Txtname.BackColor = System.Drawing.SystemColors.Info
        Me.Txtname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txtname.Cursor = System.Windows.Forms.Cursors.Default
        Me.Txtname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Txtname.Location = New System.Drawing.Point(100, 60)
        Me.Txtname.Name = "Txtname"
        Me.Txtname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtname.Size = New System.Drawing.Size(289, 17)
        Me.Txtname.TabIndex = 44
        '
        'Txtregactiva
        '
        Me.Txtregactiva.BackColor = System.Drawing.SystemColors.Info
        Me.Txtregactiva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txtregactiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.Txtregactiva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Txtregactiva.Location = New System.Drawing.Point(123, 16)
        Me.Txtregactiva.Name = "Txtregactiva"
        Me.Txtregactiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtregactiva.Size = New System.Drawing.Size(35, 17)
        Me.Txtregactiva.TabIndex = 43
        Me.Txtregactiva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbltotal
        '
        Me.lbltotal.BackColor = System.Drawing.SystemColors.Info
        Me.lbltotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbltotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltotal.Location = New System.Drawing.Point(254, 16)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltotal.Size = New System.Drawing.Size(35, 17)
        Me.lbltotal.TabIndex = 42
        Me.lbltotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label14.Location = New System.Drawing.Point(294, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(89, 17)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "total sources"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label13.Location = New System.Drawing.Point(229, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(20, 17)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "of"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(23, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(78, 17)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Source name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(17, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Source number"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGR)
        Me.TabControl1.Controls.Add(Me.tabCE)
        Me.TabControl1.Location = New System.Drawing.Point(12, 114)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(386, 370)
        Me.TabControl1.TabIndex = 56
        '
        'tabGR
        '
        Me.tabGR.Controls.Add(Me.Frame1)
        Me.tabGR.Location = New System.Drawing.Point(4, 25)
        Me.tabGR.Name = "tabGR"
        Me.tabGR.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGR.Size = New System.Drawing.Size(378, 341)
        Me.tabGR.TabIndex = 0
        Me.tabGR.Text = "G-R"
        Me.tabGR.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me._TxtParsisp_7)
        Me.Frame1.Controls.Add(Label5)
        Me.Frame1.Controls.Add(Me._TxtParsisp_2)
        Me.Frame1.Controls.Add(Label4)
        Me.Frame1.Controls.Add(Me.txtEbeta)
        Me.Frame1.Controls.Add(Label11)
        Me.Frame1.Controls.Add(Me._TxtParsisp_3)
        Me.Frame1.Controls.Add(Label2)
        Me.Frame1.Controls.Add(Me._TxtParsisp_0)
        Me.Frame1.Controls.Add(Label8)
        Me.Frame1.Controls.Add(Me._TxtParsisp_4)
        Me.Frame1.Controls.Add(Label17)
        Me.Frame1.Controls.Add(Label16)
        Me.Frame1.Controls.Add(Label7)
        Me.Frame1.Controls.Add(Me._TxtParsisp_5)
        Me.Frame1.Controls.Add(Me._TxtParsisp_6)
        Me.Frame1.Controls.Add(Label6)
        Me.Frame1.Location = New System.Drawing.Point(10, 11)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(358, 320)
        Me.Frame1.TabIndex = 57
        Me.Frame1.TabStop = False
        '
        'tabCE
        '
        Me.tabCE.Controls.Add(Me.Frame2)
        Me.tabCE.Location = New System.Drawing.Point(4, 25)
        Me.tabCE.Name = "tabCE"
        Me.tabCE.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCE.Size = New System.Drawing.Size(378, 341)
        Me.tabCE.TabIndex = 1
        Me.tabCE.Text = "Characteristic"
        Me.tabCE.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me._Line2_1)
        Me.Frame2.Controls.Add(Me._Label7_1)
        Me.Frame2.Controls.Add(Me.lblxx)
        Me.Frame2.Controls.Add(Me._txtParsis_1)
        Me.Frame2.Controls.Add(Me.Lbly)
        Me.Frame2.Controls.Add(Me._Label2_1)
        Me.Frame2.Controls.Add(Me.Lblx)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me._Label8_1)
        Me.Frame2.Controls.Add(Me._txtParsis_6)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me._Label9_1)
        Me.Frame2.Controls.Add(Me._txtParsis_0)
        Me.Frame2.Controls.Add(Me._txtParsis_5)
        Me.Frame2.Controls.Add(Me._Label4_1)
        Me.Frame2.Controls.Add(Me._Label11_1)
        Me.Frame2.Controls.Add(Me._txtParsis_2)
        Me.Frame2.Controls.Add(Me._txtParsis_4)
        Me.Frame2.Controls.Add(Me._Label6_1)
        Me.Frame2.Controls.Add(Me._Label10_1)
        Me.Frame2.Controls.Add(Me._txtParsis_3)
        Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame2.Location = New System.Drawing.Point(6, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(369, 328)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'lblxx
        '
        Me.lblxx.BackColor = System.Drawing.SystemColors.Control
        Me.lblxx.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblxx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblxx.Location = New System.Drawing.Point(478, 24)
        Me.lblxx.Name = "lblxx"
        Me.lblxx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblxx.Size = New System.Drawing.Size(70, 17)
        Me.lblxx.TabIndex = 50
        Me.lblxx.Text = "Label15"
        '
        'Lbly
        '
        Me.Lbly.BackColor = System.Drawing.SystemColors.Control
        Me.Lbly.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbly.Location = New System.Drawing.Point(572, 39)
        Me.Lbly.Name = "Lbly"
        Me.Lbly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbly.Size = New System.Drawing.Size(52, 17)
        Me.Lbly.TabIndex = 48
        '
        'Lblx
        '
        Me.Lblx.BackColor = System.Drawing.SystemColors.Control
        Me.Lblx.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblx.Location = New System.Drawing.Point(418, 39)
        Me.Lblx.Name = "Lblx"
        Me.Lblx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblx.Size = New System.Drawing.Size(61, 17)
        Me.Lblx.TabIndex = 47
        '
        'lblSlipRate
        '
        Me.lblSlipRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSlipRate.Location = New System.Drawing.Point(130, 42)
        Me.lblSlipRate.Name = "lblSlipRate"
        Me.lblSlipRate.Size = New System.Drawing.Size(243, 21)
        Me.lblSlipRate.TabIndex = 52
        Me.lblSlipRate.Text = "Mr=3.24E+15 dyne-cm"
        Me.lblSlipRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMomRate
        '
        Me.lblMomRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMomRate.Location = New System.Drawing.Point(130, 18)
        Me.lblMomRate.Name = "lblMomRate"
        Me.lblMomRate.Size = New System.Drawing.Size(243, 21)
        Me.lblMomRate.TabIndex = 51
        Me.lblMomRate.Text = "Mr=3.24E+15 dyne-cm"
        Me.lblMomRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(16, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 27)
        Me.Button1.TabIndex = 57
        Me.Button1.Text = "Recompute"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblSlipRate)
        Me.GroupBox1.Controls.Add(Me.lblMomRate)
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 490)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(382, 71)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Moment and slip rates"
        '
        'frmDS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(780, 569)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.vSCROLL1)
        Me.Controls.Add(Me.PicPois)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.lbllat)
        Me.Controls.Add(Me.lbllong)
        Me.Controls.Add(Me.lblym)
        Me.Controls.Add(Me.lblxm)
        Me.Controls.Add(Me.Txtname)
        Me.Controls.Add(Me.Txtregactiva)
        Me.Controls.Add(Me.lbltotal)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(79, 33)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SEISMICITY                                                                                                                   CRISIS 98.1"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.PicPois, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabGR.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.tabCE.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _TxtParsisp_7 As System.Windows.Forms.TextBox
	Friend WithEvents hlp As System.Windows.Forms.HelpProvider
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents tabGR As System.Windows.Forms.TabPage
	Friend WithEvents tabCE As System.Windows.Forms.TabPage
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblxx As System.Windows.Forms.Label
    Public WithEvents Lbly As System.Windows.Forms.Label
	Public WithEvents Lblx As System.Windows.Forms.Label
    Friend WithEvents lblMomRate As System.Windows.Forms.Label
    Friend WithEvents lblSlipRate As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
#End Region
End Class

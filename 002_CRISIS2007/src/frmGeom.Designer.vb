<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeom
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		AddHandler Me.Load, AddressOf frmGeom_Load
		AddHandler cmdExit.Click, AddressOf cmdExit_Click
		AddHandler Newdraw.Click, AddressOf Newdraw_Click
		AddHandler PicFuente.MouseMove, AddressOf Picfuente_MouseMove
		AddHandler Picactual.MouseMove, AddressOf Picactual_MouseMove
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
	Public WithEvents chkViva As System.Windows.Forms.CheckBox
	Public WithEvents Optselection As System.Windows.Forms.RadioButton
	Public WithEvents Optrange As System.Windows.Forms.RadioButton
	Public WithEvents Optregactiva As System.Windows.Forms.RadioButton
	Public WithEvents TxtNRF As System.Windows.Forms.TextBox
	Public WithEvents TxtNRI As System.Windows.Forms.TextBox
	Public WithEvents Rangeframe As System.Windows.Forms.GroupBox
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdDel As System.Windows.Forms.Button
	Public WithEvents Checkcity As System.Windows.Forms.CheckBox
	Public WithEvents Checkmap As System.Windows.Forms.CheckBox
	Public WithEvents Checkgrid As System.Windows.Forms.CheckBox
	Public WithEvents checkTrian As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Comnewname As System.Windows.Forms.Button
	Public WithEvents Combonom As System.Windows.Forms.ComboBox
	Public WithEvents Newdraw As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option3 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents TxtNreg As System.Windows.Forms.Label
	Public WithEvents txtNV As System.Windows.Forms.Label
	Public WithEvents Txtregactiva As System.Windows.Forms.Label
    Friend WithEvents mnuEditar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents Longitude As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Latitude As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Depth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabPlanes As System.Windows.Forms.TabControl
    Friend WithEvents tpLonLat As System.Windows.Forms.TabPage
    Public WithEvents Txtxs As System.Windows.Forms.Label
    Public WithEvents Txtxi As System.Windows.Forms.Label
    Public WithEvents txtyi As System.Windows.Forms.Label
    Public WithEvents txtys As System.Windows.Forms.Label
    Public WithEvents PicFuente As System.Windows.Forms.PictureBox
    Friend WithEvents tpSeveral As System.Windows.Forms.TabPage
    Public WithEvents Pichy As System.Windows.Forms.PictureBox
    Public WithEvents Picglobal As System.Windows.Forms.PictureBox
    Public WithEvents Picactual As System.Windows.Forms.PictureBox
    Public WithEvents Pichx As System.Windows.Forms.PictureBox
    Public WithEvents lblciudad As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents frameArea As System.Windows.Forms.GroupBox
    Public WithEvents txtK2 As System.Windows.Forms.TextBox
    Public WithEvents txtK1 As System.Windows.Forms.TextBox
    Public WithEvents _Label12_2 As System.Windows.Forms.Label
    Public WithEvents _Label12_1 As System.Windows.Forms.Label
    Public WithEvents _Label12_0 As System.Windows.Forms.Label
    Public WithEvents frameLinea As System.Windows.Forms.GroupBox
    Public WithEvents txtK3 As System.Windows.Forms.TextBox
    Public WithEvents txtK4 As System.Windows.Forms.TextBox
    Public WithEvents cmdChooseRL As System.Windows.Forms.Button
    Public WithEvents _Label12_5 As System.Windows.Forms.Label
    Public WithEvents _Label12_4 As System.Windows.Forms.Label
    Public WithEvents _Label12_3 As System.Windows.Forms.Label
    Friend WithEvents cmdChooseRA As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdSHP As System.Windows.Forms.Button
    Friend WithEvents cmdExpSHP As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim Label8 As System.Windows.Forms.Label
		Dim Label1 As System.Windows.Forms.Label
		Dim lblpgx As System.Windows.Forms.Label
		Dim lblpax As System.Windows.Forms.Label
		Dim lblyt As System.Windows.Forms.Label
		Dim lblxt As System.Windows.Forms.Label
		Dim lblzp2t As System.Windows.Forms.Label
		Dim lblzp1t As System.Windows.Forms.Label
		Dim lblpgy As System.Windows.Forms.Label
		Dim lblpay As System.Windows.Forms.Label
		Dim Label6 As System.Windows.Forms.Label
		Dim lblend As System.Windows.Forms.Label
		Dim Label5 As System.Windows.Forms.Label
		Dim Label3 As System.Windows.Forms.Label
		Dim Label4 As System.Windows.Forms.Label
		Dim lblstart As System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Optselection = New System.Windows.Forms.RadioButton()
		Me.Optrange = New System.Windows.Forms.RadioButton()
		Me.Optregactiva = New System.Windows.Forms.RadioButton()
		Me.TxtNRF = New System.Windows.Forms.TextBox()
		Me.TxtNRI = New System.Windows.Forms.TextBox()
		Me.cmdAdd = New System.Windows.Forms.Button()
		Me.cmdDel = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Checkcity = New System.Windows.Forms.CheckBox()
		Me.Checkmap = New System.Windows.Forms.CheckBox()
		Me.Checkgrid = New System.Windows.Forms.CheckBox()
		Me.checkTrian = New System.Windows.Forms.CheckBox()
		Me.Comnewname = New System.Windows.Forms.Button()
		Me.Combonom = New System.Windows.Forms.ComboBox()
		Me.Option2 = New System.Windows.Forms.RadioButton()
		Me.Option3 = New System.Windows.Forms.RadioButton()
		Me.Option1 = New System.Windows.Forms.RadioButton()
		Me.Pichy = New System.Windows.Forms.PictureBox()
		Me.Picactual = New System.Windows.Forms.PictureBox()
		Me.Pichx = New System.Windows.Forms.PictureBox()
		Me.lblciudad = New System.Windows.Forms.Label()
		Me.chkViva = New System.Windows.Forms.CheckBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Grid = New System.Windows.Forms.DataGridView()
		Me.Longitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Latitude = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Depth = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.frameArea = New System.Windows.Forms.GroupBox()
		Me.cmdChooseRA = New System.Windows.Forms.Button()
		Me.txtK2 = New System.Windows.Forms.TextBox()
		Me.txtK1 = New System.Windows.Forms.TextBox()
		Me._Label12_2 = New System.Windows.Forms.Label()
		Me._Label12_1 = New System.Windows.Forms.Label()
		Me._Label12_0 = New System.Windows.Forms.Label()
		Me.frameLinea = New System.Windows.Forms.GroupBox()
		Me.txtK3 = New System.Windows.Forms.TextBox()
		Me.txtK4 = New System.Windows.Forms.TextBox()
		Me.cmdChooseRL = New System.Windows.Forms.Button()
		Me._Label12_5 = New System.Windows.Forms.Label()
		Me._Label12_4 = New System.Windows.Forms.Label()
		Me._Label12_3 = New System.Windows.Forms.Label()
		Me.Rangeframe = New System.Windows.Forms.GroupBox()
		Me.Newdraw = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.TxtNreg = New System.Windows.Forms.Label()
		Me.txtNV = New System.Windows.Forms.Label()
		Me.Txtregactiva = New System.Windows.Forms.Label()
		Me.mnuEditar = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.InsertRow = New System.Windows.Forms.ToolStripMenuItem()
		Me.DeleteRow = New System.Windows.Forms.ToolStripMenuItem()
		Me.tabPlanes = New System.Windows.Forms.TabControl()
		Me.tpLonLat = New System.Windows.Forms.TabPage()
		Me.Txtxs = New System.Windows.Forms.Label()
		Me.Txtxi = New System.Windows.Forms.Label()
		Me.txtyi = New System.Windows.Forms.Label()
		Me.txtys = New System.Windows.Forms.Label()
		Me.PicFuente = New System.Windows.Forms.PictureBox()
		Me.tpSeveral = New System.Windows.Forms.TabPage()
		Me.Picglobal = New System.Windows.Forms.PictureBox()
		Me.hlp = New System.Windows.Forms.HelpProvider()
		Me.cmdSHP = New System.Windows.Forms.Button()
		Me.cmdExpSHP = New System.Windows.Forms.Button()
		Label8 = New System.Windows.Forms.Label()
		Label1 = New System.Windows.Forms.Label()
		lblpgx = New System.Windows.Forms.Label()
		lblpax = New System.Windows.Forms.Label()
		lblyt = New System.Windows.Forms.Label()
		lblxt = New System.Windows.Forms.Label()
		lblzp2t = New System.Windows.Forms.Label()
		lblzp1t = New System.Windows.Forms.Label()
		lblpgy = New System.Windows.Forms.Label()
		lblpay = New System.Windows.Forms.Label()
		Label6 = New System.Windows.Forms.Label()
		lblend = New System.Windows.Forms.Label()
		Label5 = New System.Windows.Forms.Label()
		Label3 = New System.Windows.Forms.Label()
		Label4 = New System.Windows.Forms.Label()
		lblstart = New System.Windows.Forms.Label()
		Me.Frame2.SuspendLayout()
		CType(Me.Pichy, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picactual, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Pichx, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frameArea.SuspendLayout()
		Me.frameLinea.SuspendLayout()
		Me.Rangeframe.SuspendLayout()
		Me.mnuEditar.SuspendLayout()
		Me.tabPlanes.SuspendLayout()
		Me.tpLonLat.SuspendLayout()
		CType(Me.PicFuente, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tpSeveral.SuspendLayout()
		CType(Me.Picglobal, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label8
		'
		Label8.AutoSize = True
		Label8.BackColor = System.Drawing.Color.Transparent
		Label8.Cursor = System.Windows.Forms.Cursors.Default
		Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Label8.Location = New System.Drawing.Point(261, 402)
		Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label8.Name = "Label8"
		Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label8.Size = New System.Drawing.Size(71, 17)
		Label8.TabIndex = 71
		Label8.Text = "Longitude"
		'
		'Label1
		'
		Label1.AutoSize = True
		Label1.BackColor = System.Drawing.Color.Transparent
		Label1.Cursor = System.Windows.Forms.Cursors.Default
		Label1.ForeColor = System.Drawing.SystemColors.WindowText
		Label1.Location = New System.Drawing.Point(9, 198)
		Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label1.Name = "Label1"
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label1.Size = New System.Drawing.Size(59, 17)
		Label1.TabIndex = 72
		Label1.Text = "Latitude"
		'
		'lblpgx
		'
		lblpgx.AutoSize = True
		lblpgx.BackColor = System.Drawing.Color.Transparent
		lblpgx.Cursor = System.Windows.Forms.Cursors.Default
		lblpgx.ForeColor = System.Drawing.SystemColors.WindowText
		lblpgx.Location = New System.Drawing.Point(109, 4)
		lblpgx.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblpgx.Name = "lblpgx"
		lblpgx.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblpgx.Size = New System.Drawing.Size(87, 17)
		lblpgx.TabIndex = 70
		lblpgx.Text = "Longitude(°)"
		'
		'lblpax
		'
		lblpax.AutoSize = True
		lblpax.BackColor = System.Drawing.Color.Transparent
		lblpax.Cursor = System.Windows.Forms.Cursors.Default
		lblpax.ForeColor = System.Drawing.SystemColors.WindowText
		lblpax.Location = New System.Drawing.Point(107, 214)
		lblpax.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblpax.Name = "lblpax"
		lblpax.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblpax.Size = New System.Drawing.Size(91, 17)
		lblpax.TabIndex = 69
		lblpax.Text = "Longitude (°)"
		'
		'lblyt
		'
		lblyt.AutoSize = True
		lblyt.BackColor = System.Drawing.Color.Transparent
		lblyt.Cursor = System.Windows.Forms.Cursors.Default
		lblyt.ForeColor = System.Drawing.SystemColors.ControlText
		lblyt.Location = New System.Drawing.Point(368, 212)
		lblyt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblyt.Name = "lblyt"
		lblyt.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblyt.Size = New System.Drawing.Size(79, 17)
		lblyt.TabIndex = 68
		lblyt.Text = "Latitude (°)"
		'
		'lblxt
		'
		lblxt.AutoSize = True
		lblxt.BackColor = System.Drawing.Color.Transparent
		lblxt.Cursor = System.Windows.Forms.Cursors.Default
		lblxt.ForeColor = System.Drawing.SystemColors.WindowText
		lblxt.Location = New System.Drawing.Point(362, 3)
		lblxt.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblxt.Name = "lblxt"
		lblxt.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblxt.Size = New System.Drawing.Size(91, 17)
		lblxt.TabIndex = 67
		lblxt.Text = "Longitude (°)"
		'
		'lblzp2t
		'
		lblzp2t.BackColor = System.Drawing.Color.Transparent
		lblzp2t.Cursor = System.Windows.Forms.Cursors.Default
		lblzp2t.ForeColor = System.Drawing.SystemColors.ControlText
		lblzp2t.Location = New System.Drawing.Point(260, 297)
		lblzp2t.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblzp2t.Name = "lblzp2t"
		lblzp2t.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblzp2t.Size = New System.Drawing.Size(47, 53)
		lblzp2t.TabIndex = 72
		lblzp2t.Text = "Depth (km)"
		lblzp2t.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblzp1t
		'
		lblzp1t.BackColor = System.Drawing.Color.Transparent
		lblzp1t.Cursor = System.Windows.Forms.Cursors.Default
		lblzp1t.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		lblzp1t.ForeColor = System.Drawing.SystemColors.ControlText
		lblzp1t.Location = New System.Drawing.Point(260, 90)
		lblzp1t.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblzp1t.Name = "lblzp1t"
		lblzp1t.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblzp1t.Size = New System.Drawing.Size(47, 53)
		lblzp1t.TabIndex = 71
		lblzp1t.Text = "Depth (km)"
		lblzp1t.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblpgy
		'
		lblpgy.AutoSize = True
		lblpgy.BackColor = System.Drawing.Color.Transparent
		lblpgy.Cursor = System.Windows.Forms.Cursors.Default
		lblpgy.ForeColor = System.Drawing.SystemColors.WindowText
		lblpgy.Location = New System.Drawing.Point(8, 317)
		lblpgy.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblpgy.Name = "lblpgy"
		lblpgy.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblpgy.Size = New System.Drawing.Size(44, 17)
		lblpgy.TabIndex = 74
		lblpgy.Text = "Lat(°)"
		'
		'lblpay
		'
		lblpay.AutoSize = True
		lblpay.BackColor = System.Drawing.Color.Transparent
		lblpay.Cursor = System.Windows.Forms.Cursors.Default
		lblpay.ForeColor = System.Drawing.SystemColors.WindowText
		lblpay.Location = New System.Drawing.Point(8, 112)
		lblpay.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblpay.Name = "lblpay"
		lblpay.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblpay.Size = New System.Drawing.Size(44, 17)
		lblpay.TabIndex = 73
		lblpay.Text = "Lat(°)"
		'
		'Label6
		'
		Label6.AutoSize = True
		Label6.BackColor = System.Drawing.SystemColors.Control
		Label6.Cursor = System.Windows.Forms.Cursors.Default
		Label6.ForeColor = System.Drawing.Color.Red
		Label6.Location = New System.Drawing.Point(18, 95)
		Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label6.Name = "Label6"
		Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label6.Size = New System.Drawing.Size(307, 17)
		Label6.TabIndex = 57
		Label6.Text = "Vertex in counter-clockwise order (area source)"
		Me.ToolTip1.SetToolTip(Label6, "Red circle = first vertex. Blue circle = second vertex.")
		'
		'lblend
		'
		lblend.AutoSize = True
		lblend.BackColor = System.Drawing.SystemColors.Control
		lblend.Cursor = System.Windows.Forms.Cursors.Default
		lblend.ForeColor = System.Drawing.SystemColors.ControlText
		lblend.Location = New System.Drawing.Point(153, 46)
		lblend.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblend.Name = "lblend"
		lblend.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblend.Size = New System.Drawing.Size(33, 17)
		lblend.TabIndex = 55
		lblend.Text = "End"
		'
		'Label5
		'
		Label5.AutoSize = True
		Label5.BackColor = System.Drawing.SystemColors.Control
		Label5.Cursor = System.Windows.Forms.Cursors.Default
		Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Label5.Location = New System.Drawing.Point(319, 9)
		Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label5.Name = "Label5"
		Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label5.Size = New System.Drawing.Size(94, 17)
		Label5.TabIndex = 52
		Label5.Text = "Total sources"
		'
		'Label3
		'
		Label3.AutoSize = True
		Label3.BackColor = System.Drawing.SystemColors.Control
		Label3.Cursor = System.Windows.Forms.Cursors.Default
		Label3.ForeColor = System.Drawing.SystemColors.WindowText
		Label3.Location = New System.Drawing.Point(6, 35)
		Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label3.Name = "Label3"
		Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label3.Size = New System.Drawing.Size(45, 17)
		Label3.TabIndex = 25
		Label3.Text = "Name"
		'
		'Label4
		'
		Label4.AutoSize = True
		Label4.BackColor = System.Drawing.SystemColors.Control
		Label4.Cursor = System.Windows.Forms.Cursors.Default
		Label4.ForeColor = System.Drawing.SystemColors.WindowText
		Label4.Location = New System.Drawing.Point(319, 35)
		Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Label4.Name = "Label4"
		Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label4.Size = New System.Drawing.Size(93, 17)
		Label4.TabIndex = 23
		Label4.Text = "Active source"
		'
		'lblstart
		'
		lblstart.AutoSize = True
		lblstart.BackColor = System.Drawing.SystemColors.Control
		lblstart.Cursor = System.Windows.Forms.Cursors.Default
		lblstart.ForeColor = System.Drawing.SystemColors.ControlText
		lblstart.Location = New System.Drawing.Point(78, 46)
		lblstart.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		lblstart.Name = "lblstart"
		lblstart.RightToLeft = System.Windows.Forms.RightToLeft.No
		lblstart.Size = New System.Drawing.Size(38, 17)
		lblstart.TabIndex = 54
		lblstart.Text = "Start"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label2.Location = New System.Drawing.Point(20, 116)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(48, 17)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Vertex"
		'
		'Optselection
		'
		Me.Optselection.AutoSize = True
		Me.Optselection.BackColor = System.Drawing.SystemColors.Control
		Me.Optselection.Cursor = System.Windows.Forms.Cursors.Default
		Me.Optselection.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Optselection.Location = New System.Drawing.Point(92, 18)
		Me.Optselection.Margin = New System.Windows.Forms.Padding(2)
		Me.Optselection.Name = "Optselection"
		Me.Optselection.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Optselection.Size = New System.Drawing.Size(87, 21)
		Me.Optselection.TabIndex = 18
		Me.Optselection.Text = "Selection"
		Me.ToolTip1.SetToolTip(Me.Optselection, "Only the selected sources will be drawn")
		Me.Optselection.UseVisualStyleBackColor = False
		'
		'Optrange
		'
		Me.Optrange.AutoSize = True
		Me.Optrange.BackColor = System.Drawing.SystemColors.Control
		Me.Optrange.Cursor = System.Windows.Forms.Cursors.Default
		Me.Optrange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Optrange.Location = New System.Drawing.Point(4, 44)
		Me.Optrange.Margin = New System.Windows.Forms.Padding(2)
		Me.Optrange.Name = "Optrange"
		Me.Optrange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Optrange.Size = New System.Drawing.Size(71, 21)
		Me.Optrange.TabIndex = 19
		Me.Optrange.Text = "Range"
		Me.ToolTip1.SetToolTip(Me.Optrange, "Only the written range will be drawn")
		Me.Optrange.UseVisualStyleBackColor = False
		'
		'Optregactiva
		'
		Me.Optregactiva.AutoSize = True
		Me.Optregactiva.BackColor = System.Drawing.SystemColors.Control
		Me.Optregactiva.Checked = True
		Me.Optregactiva.Cursor = System.Windows.Forms.Cursors.Default
		Me.Optregactiva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Optregactiva.Location = New System.Drawing.Point(4, 18)
		Me.Optregactiva.Margin = New System.Windows.Forms.Padding(2)
		Me.Optregactiva.Name = "Optregactiva"
		Me.Optregactiva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Optregactiva.Size = New System.Drawing.Size(67, 21)
		Me.Optregactiva.TabIndex = 17
		Me.Optregactiva.TabStop = True
		Me.Optregactiva.Text = "Active"
		Me.ToolTip1.SetToolTip(Me.Optregactiva, "Only the active source will be drawn")
		Me.Optregactiva.UseVisualStyleBackColor = False
		'
		'TxtNRF
		'
		Me.TxtNRF.AcceptsReturn = True
		Me.TxtNRF.BackColor = System.Drawing.SystemColors.Window
		Me.TxtNRF.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtNRF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtNRF.Location = New System.Drawing.Point(185, 43)
		Me.TxtNRF.Margin = New System.Windows.Forms.Padding(2)
		Me.TxtNRF.MaxLength = 0
		Me.TxtNRF.Name = "TxtNRF"
		Me.TxtNRF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNRF.Size = New System.Drawing.Size(29, 22)
		Me.TxtNRF.TabIndex = 21
		Me.ToolTip1.SetToolTip(Me.TxtNRF, "Last source of the range to draw")
		'
		'TxtNRI
		'
		Me.TxtNRI.AcceptsReturn = True
		Me.TxtNRI.BackColor = System.Drawing.SystemColors.Window
		Me.TxtNRI.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtNRI.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtNRI.Location = New System.Drawing.Point(116, 43)
		Me.TxtNRI.Margin = New System.Windows.Forms.Padding(2)
		Me.TxtNRI.MaxLength = 0
		Me.TxtNRI.Name = "TxtNRI"
		Me.TxtNRI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNRI.Size = New System.Drawing.Size(28, 22)
		Me.TxtNRI.TabIndex = 20
		Me.ToolTip1.SetToolTip(Me.TxtNRI, "First source of the range to draw")
		'
		'cmdAdd
		'
		Me.cmdAdd.AutoSize = True
		Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Location = New System.Drawing.Point(53, 2)
		Me.cmdAdd.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(77, 27)
		Me.cmdAdd.TabIndex = 2
		Me.cmdAdd.Text = "Add"
		Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add new source")
		Me.cmdAdd.UseVisualStyleBackColor = True
		'
		'cmdDel
		'
		Me.cmdDel.AutoSize = True
		Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDel.Location = New System.Drawing.Point(137, 2)
		Me.cmdDel.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdDel.Name = "cmdDel"
		Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDel.Size = New System.Drawing.Size(84, 27)
		Me.cmdDel.TabIndex = 3
		Me.cmdDel.Text = "Delete"
		Me.ToolTip1.SetToolTip(Me.cmdDel, "Delete active source")
		Me.cmdDel.UseVisualStyleBackColor = True
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Checkcity)
		Me.Frame2.Controls.Add(Me.Checkmap)
		Me.Frame2.Controls.Add(Me.Checkgrid)
		Me.Frame2.Controls.Add(Me.checkTrian)
		Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Frame2.Location = New System.Drawing.Point(449, 3)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(2)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(151, 70)
		Me.Frame2.TabIndex = 51
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Draw options"
		Me.ToolTip1.SetToolTip(Me.Frame2, "Item will be drawn if checked")
		'
		'Checkcity
		'
		Me.Checkcity.AutoSize = True
		Me.Checkcity.BackColor = System.Drawing.SystemColors.Control
		Me.Checkcity.Cursor = System.Windows.Forms.Cursors.Default
		Me.Checkcity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Checkcity.Location = New System.Drawing.Point(6, 41)
		Me.Checkcity.Margin = New System.Windows.Forms.Padding(2)
		Me.Checkcity.Name = "Checkcity"
		Me.Checkcity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Checkcity.Size = New System.Drawing.Size(64, 21)
		Me.Checkcity.TabIndex = 14
		Me.Checkcity.Text = "Cities"
		Me.Checkcity.UseVisualStyleBackColor = False
		'
		'Checkmap
		'
		Me.Checkmap.AutoSize = True
		Me.Checkmap.BackColor = System.Drawing.SystemColors.Control
		Me.Checkmap.Cursor = System.Windows.Forms.Cursors.Default
		Me.Checkmap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Checkmap.Location = New System.Drawing.Point(75, 41)
		Me.Checkmap.Margin = New System.Windows.Forms.Padding(2)
		Me.Checkmap.Name = "Checkmap"
		Me.Checkmap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Checkmap.Size = New System.Drawing.Size(57, 21)
		Me.Checkmap.TabIndex = 13
		Me.Checkmap.Text = "Map"
		Me.Checkmap.UseVisualStyleBackColor = False
		'
		'Checkgrid
		'
		Me.Checkgrid.AutoSize = True
		Me.Checkgrid.BackColor = System.Drawing.SystemColors.Control
		Me.Checkgrid.Cursor = System.Windows.Forms.Cursors.Default
		Me.Checkgrid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Checkgrid.Location = New System.Drawing.Point(75, 19)
		Me.Checkgrid.Margin = New System.Windows.Forms.Padding(2)
		Me.Checkgrid.Name = "Checkgrid"
		Me.Checkgrid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Checkgrid.Size = New System.Drawing.Size(57, 21)
		Me.Checkgrid.TabIndex = 12
		Me.Checkgrid.Text = "Grid"
		Me.ToolTip1.SetToolTip(Me.Checkgrid, "Grid of points")
		Me.Checkgrid.UseVisualStyleBackColor = False
		'
		'checkTrian
		'
		Me.checkTrian.AutoSize = True
		Me.checkTrian.BackColor = System.Drawing.SystemColors.Control
		Me.checkTrian.Cursor = System.Windows.Forms.Cursors.Default
		Me.checkTrian.ForeColor = System.Drawing.SystemColors.ControlText
		Me.checkTrian.Location = New System.Drawing.Point(6, 19)
		Me.checkTrian.Margin = New System.Windows.Forms.Padding(2)
		Me.checkTrian.Name = "checkTrian"
		Me.checkTrian.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.checkTrian.Size = New System.Drawing.Size(63, 21)
		Me.checkTrian.TabIndex = 11
		Me.checkTrian.Text = "Trian"
		Me.ToolTip1.SetToolTip(Me.checkTrian, "Triangulation (only area sources)")
		Me.checkTrian.UseVisualStyleBackColor = False
		'
		'Comnewname
		'
		Me.Comnewname.AutoSize = True
		Me.Comnewname.BackColor = System.Drawing.SystemColors.Control
		Me.Comnewname.Cursor = System.Windows.Forms.Cursors.Default
		Me.Comnewname.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Comnewname.Location = New System.Drawing.Point(228, 2)
		Me.Comnewname.Margin = New System.Windows.Forms.Padding(2)
		Me.Comnewname.Name = "Comnewname"
		Me.Comnewname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Comnewname.Size = New System.Drawing.Size(84, 27)
		Me.Comnewname.TabIndex = 4
		Me.Comnewname.Text = "Rename"
		Me.ToolTip1.SetToolTip(Me.Comnewname, "Rename active source. The comma sign is not allowed")
		Me.Comnewname.UseVisualStyleBackColor = True
		'
		'Combonom
		'
		Me.Combonom.BackColor = System.Drawing.SystemColors.Window
		Me.Combonom.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combonom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combonom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combonom.Location = New System.Drawing.Point(53, 31)
		Me.Combonom.Margin = New System.Windows.Forms.Padding(2)
		Me.Combonom.Name = "Combonom"
		Me.Combonom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combonom.Size = New System.Drawing.Size(259, 24)
		Me.Combonom.TabIndex = 5
		Me.ToolTip1.SetToolTip(Me.Combonom, "Select active source")
		'
		'Option2
		'
		Me.Option2.AutoSize = True
		Me.Option2.BackColor = System.Drawing.SystemColors.Control
		Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option2.Location = New System.Drawing.Point(76, 15)
		Me.Option2.Margin = New System.Windows.Forms.Padding(2)
		Me.Option2.Name = "Option2"
		Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option2.Size = New System.Drawing.Size(60, 21)
		Me.Option2.TabIndex = 7
		Me.Option2.TabStop = True
		Me.Option2.Text = "Fault"
		Me.ToolTip1.SetToolTip(Me.Option2, "A line or a polyline must be defined")
		Me.Option2.UseVisualStyleBackColor = False
		'
		'Option3
		'
		Me.Option3.AutoSize = True
		Me.Option3.BackColor = System.Drawing.SystemColors.Control
		Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option3.Location = New System.Drawing.Point(136, 15)
		Me.Option3.Margin = New System.Windows.Forms.Padding(2)
		Me.Option3.Name = "Option3"
		Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option3.Size = New System.Drawing.Size(61, 21)
		Me.Option3.TabIndex = 8
		Me.Option3.TabStop = True
		Me.Option3.Text = "Point"
		Me.ToolTip1.SetToolTip(Me.Option3, "Point or points must be defined")
		Me.Option3.UseVisualStyleBackColor = False
		'
		'Option1
		'
		Me.Option1.AutoSize = True
		Me.Option1.BackColor = System.Drawing.SystemColors.Control
		Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option1.Location = New System.Drawing.Point(15, 15)
		Me.Option1.Margin = New System.Windows.Forms.Padding(2)
		Me.Option1.Name = "Option1"
		Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1.Size = New System.Drawing.Size(59, 20)
		Me.Option1.TabIndex = 6
		Me.Option1.TabStop = True
		Me.Option1.Text = "Area"
		Me.ToolTip1.SetToolTip(Me.Option1, "A polygon must be defined")
		Me.Option1.UseVisualStyleBackColor = False
		'
		'Pichy
		'
		Me.Pichy.BackColor = System.Drawing.SystemColors.Info
		Me.Pichy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Pichy.Cursor = System.Windows.Forms.Cursors.Default
		Me.Pichy.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Pichy.Location = New System.Drawing.Point(311, 232)
		Me.Pichy.Margin = New System.Windows.Forms.Padding(2)
		Me.Pichy.Name = "Pichy"
		Me.Pichy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Pichy.Size = New System.Drawing.Size(192, 192)
		Me.Pichy.TabIndex = 66
		Me.Pichy.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Pichy, "Latitude-depth plane")
		'
		'Picactual
		'
		Me.Picactual.BackColor = System.Drawing.SystemColors.Info
		Me.Picactual.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picactual.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picactual.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picactual.Location = New System.Drawing.Point(56, 22)
		Me.Picactual.Margin = New System.Windows.Forms.Padding(2)
		Me.Picactual.Name = "Picactual"
		Me.Picactual.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picactual.Size = New System.Drawing.Size(192, 192)
		Me.Picactual.TabIndex = 64
		Me.Picactual.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Picactual, "Active source")
		'
		'Pichx
		'
		Me.Pichx.BackColor = System.Drawing.SystemColors.Info
		Me.Pichx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Pichx.Cursor = System.Windows.Forms.Cursors.Default
		Me.Pichx.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Pichx.Location = New System.Drawing.Point(311, 21)
		Me.Pichx.Margin = New System.Windows.Forms.Padding(2)
		Me.Pichx.Name = "Pichx"
		Me.Pichx.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Pichx.Size = New System.Drawing.Size(192, 192)
		Me.Pichx.TabIndex = 63
		Me.Pichx.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Pichx, "Longitude-depth plane")
		'
		'lblciudad
		'
		Me.lblciudad.BackColor = System.Drawing.SystemColors.Info
		Me.lblciudad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblciudad.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblciudad.ForeColor = System.Drawing.Color.FromArgb(128, 0, 128)
		Me.lblciudad.Location = New System.Drawing.Point(631, 539)
		Me.lblciudad.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblciudad.Name = "lblciudad"
		Me.lblciudad.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblciudad.Size = New System.Drawing.Size(254, 18)
		Me.lblciudad.TabIndex = 73
		Me.ToolTip1.SetToolTip(Me.lblciudad, "Selected city")
		'
		'chkViva
		'
		Me.chkViva.AutoSize = True
		Me.chkViva.BackColor = System.Drawing.SystemColors.Control
		Me.chkViva.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkViva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkViva.Location = New System.Drawing.Point(197, 15)
		Me.chkViva.Margin = New System.Windows.Forms.Padding(2)
		Me.chkViva.Name = "chkViva"
		Me.chkViva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkViva.Size = New System.Drawing.Size(122, 21)
		Me.chkViva.TabIndex = 68
		Me.chkViva.Text = "Source is alive"
		Me.ToolTip1.SetToolTip(Me.chkViva, "If source is not alive, it will be ignored in the hazard computations")
		Me.chkViva.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Option2)
		Me.Frame1.Controls.Add(Me.Option3)
		Me.Frame1.Controls.Add(Me.Option1)
		Me.Frame1.Controls.Add(Me.chkViva)
		Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Frame1.Location = New System.Drawing.Point(14, 54)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(2)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(298, 39)
		Me.Frame1.TabIndex = 24
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Source type"
		Me.ToolTip1.SetToolTip(Me.Frame1, "Select source type")
		'
		'Grid
		'
		Me.Grid.AllowUserToAddRows = False
		Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.Grid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Longitude, Me.Latitude, Me.Depth})
		Me.Grid.Location = New System.Drawing.Point(14, 137)
		Me.Grid.Margin = New System.Windows.Forms.Padding(2)
		Me.Grid.Name = "Grid"
		Me.Grid.RowHeadersVisible = False
		Me.Grid.RowTemplate.Height = 24
		Me.Grid.Size = New System.Drawing.Size(298, 277)
		Me.Grid.TabIndex = 70
		Me.ToolTip1.SetToolTip(Me.Grid, "Click with the right button to insert and delete columns")
		'
		'Longitude
		'
		Me.Longitude.HeaderText = "Longitude"
		Me.Longitude.Name = "Longitude"
		'
		'Latitude
		'
		Me.Latitude.HeaderText = "Latitude"
		Me.Latitude.Name = "Latitude"
		'
		'Depth
		'
		Me.Depth.HeaderText = "Depth"
		Me.Depth.Name = "Depth"
		'
		'frameArea
		'
		Me.frameArea.BackColor = System.Drawing.SystemColors.Control
		Me.frameArea.Controls.Add(Me.cmdChooseRA)
		Me.frameArea.Controls.Add(Me.txtK2)
		Me.frameArea.Controls.Add(Me.txtK1)
		Me.frameArea.Controls.Add(Me._Label12_2)
		Me.frameArea.Controls.Add(Me._Label12_1)
		Me.frameArea.Controls.Add(Me._Label12_0)
		Me.frameArea.ForeColor = System.Drawing.Color.RoyalBlue
		Me.frameArea.Location = New System.Drawing.Point(14, 427)
		Me.frameArea.Margin = New System.Windows.Forms.Padding(2)
		Me.frameArea.Name = "frameArea"
		Me.frameArea.Padding = New System.Windows.Forms.Padding(2)
		Me.frameArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameArea.Size = New System.Drawing.Size(298, 128)
		Me.frameArea.TabIndex = 74
		Me.frameArea.TabStop = False
		Me.frameArea.Text = "Rupture radius (km)"
		Me.ToolTip1.SetToolTip(Me.frameArea, "Give parameters that relate magnitude with fault radius")
		'
		'cmdChooseRA
		'
		Me.cmdChooseRA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdChooseRA.Location = New System.Drawing.Point(214, 82)
		Me.cmdChooseRA.Name = "cmdChooseRA"
		Me.cmdChooseRA.Size = New System.Drawing.Size(65, 27)
		Me.cmdChooseRA.TabIndex = 32
		Me.cmdChooseRA.Text = "Choose"
		Me.cmdChooseRA.UseVisualStyleBackColor = True
		'
		'txtK2
		'
		Me.txtK2.AcceptsReturn = True
		Me.txtK2.BackColor = System.Drawing.SystemColors.Window
		Me.txtK2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtK2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtK2.Location = New System.Drawing.Point(104, 87)
		Me.txtK2.Margin = New System.Windows.Forms.Padding(2)
		Me.txtK2.MaxLength = 0
		Me.txtK2.Name = "txtK2"
		Me.txtK2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtK2.Size = New System.Drawing.Size(56, 22)
		Me.txtK2.TabIndex = 30
		Me.txtK2.Text = "0"
		'
		'txtK1
		'
		Me.txtK1.AcceptsReturn = True
		Me.txtK1.BackColor = System.Drawing.SystemColors.Window
		Me.txtK1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtK1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtK1.Location = New System.Drawing.Point(104, 62)
		Me.txtK1.Margin = New System.Windows.Forms.Padding(2)
		Me.txtK1.MaxLength = 0
		Me.txtK1.Name = "txtK1"
		Me.txtK1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtK1.Size = New System.Drawing.Size(56, 22)
		Me.txtK1.TabIndex = 28
		Me.txtK1.Text = "0"
		'
		'_Label12_2
		'
		Me._Label12_2.AutoSize = True
		Me._Label12_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_2.Location = New System.Drawing.Point(79, 90)
		Me._Label12_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_2.Name = "_Label12_2"
		Me._Label12_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_2.Size = New System.Drawing.Size(25, 17)
		Me._Label12_2.TabIndex = 31
		Me._Label12_2.Text = "K2"
		'
		'_Label12_1
		'
		Me._Label12_1.AutoSize = True
		Me._Label12_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_1.Location = New System.Drawing.Point(79, 64)
		Me._Label12_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_1.Name = "_Label12_1"
		Me._Label12_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_1.Size = New System.Drawing.Size(25, 17)
		Me._Label12_1.TabIndex = 29
		Me._Label12_1.Text = "K1"
		'
		'_Label12_0
		'
		Me._Label12_0.AutoSize = True
		Me._Label12_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_0.Location = New System.Drawing.Point(80, 33)
		Me._Label12_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_0.Name = "_Label12_0"
		Me._Label12_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_0.Size = New System.Drawing.Size(149, 17)
		Me._Label12_0.TabIndex = 27
		Me._Label12_0.Text = "R = K1 * exp ( K2 * M )"
		'
		'frameLinea
		'
		Me.frameLinea.BackColor = System.Drawing.SystemColors.Control
		Me.frameLinea.Controls.Add(Me.txtK3)
		Me.frameLinea.Controls.Add(Me.txtK4)
		Me.frameLinea.Controls.Add(Me.cmdChooseRL)
		Me.frameLinea.Controls.Add(Me._Label12_5)
		Me.frameLinea.Controls.Add(Me._Label12_4)
		Me.frameLinea.Controls.Add(Me._Label12_3)
		Me.frameLinea.ForeColor = System.Drawing.Color.RoyalBlue
		Me.frameLinea.Location = New System.Drawing.Point(14, 251)
		Me.frameLinea.Margin = New System.Windows.Forms.Padding(2)
		Me.frameLinea.Name = "frameLinea"
		Me.frameLinea.Padding = New System.Windows.Forms.Padding(2)
		Me.frameLinea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameLinea.Size = New System.Drawing.Size(298, 128)
		Me.frameLinea.TabIndex = 75
		Me.frameLinea.TabStop = False
		Me.frameLinea.Text = "Fault length (km)"
		Me.ToolTip1.SetToolTip(Me.frameLinea, "Give parameters that relate magnitude with fault length ")
		'
		'txtK3
		'
		Me.txtK3.AcceptsReturn = True
		Me.txtK3.BackColor = System.Drawing.SystemColors.Window
		Me.txtK3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtK3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtK3.Location = New System.Drawing.Point(101, 58)
		Me.txtK3.Margin = New System.Windows.Forms.Padding(2)
		Me.txtK3.MaxLength = 0
		Me.txtK3.Name = "txtK3"
		Me.txtK3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtK3.Size = New System.Drawing.Size(56, 22)
		Me.txtK3.TabIndex = 37
		Me.txtK3.Text = "0"
		'
		'txtK4
		'
		Me.txtK4.AcceptsReturn = True
		Me.txtK4.BackColor = System.Drawing.SystemColors.Window
		Me.txtK4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtK4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtK4.Location = New System.Drawing.Point(101, 86)
		Me.txtK4.Margin = New System.Windows.Forms.Padding(2)
		Me.txtK4.MaxLength = 0
		Me.txtK4.Name = "txtK4"
		Me.txtK4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtK4.Size = New System.Drawing.Size(56, 22)
		Me.txtK4.TabIndex = 36
		Me.txtK4.Text = "0"
		'
		'cmdChooseRL
		'
		Me.cmdChooseRL.AutoSize = True
		Me.cmdChooseRL.BackColor = System.Drawing.SystemColors.Control
		Me.cmdChooseRL.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdChooseRL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdChooseRL.Location = New System.Drawing.Point(214, 82)
		Me.cmdChooseRL.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdChooseRL.Name = "cmdChooseRL"
		Me.cmdChooseRL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdChooseRL.Size = New System.Drawing.Size(66, 27)
		Me.cmdChooseRL.TabIndex = 35
		Me.cmdChooseRL.Text = "Choose"
		Me.cmdChooseRL.UseVisualStyleBackColor = True
		'
		'_Label12_5
		'
		Me._Label12_5.AutoSize = True
		Me._Label12_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_5.Location = New System.Drawing.Point(80, 29)
		Me._Label12_5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_5.Name = "_Label12_5"
		Me._Label12_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_5.Size = New System.Drawing.Size(147, 17)
		Me._Label12_5.TabIndex = 40
		Me._Label12_5.Text = "L = K3 * exp ( K4 * M )"
		'
		'_Label12_4
		'
		Me._Label12_4.AutoSize = True
		Me._Label12_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_4.Location = New System.Drawing.Point(76, 60)
		Me._Label12_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_4.Name = "_Label12_4"
		Me._Label12_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_4.Size = New System.Drawing.Size(25, 17)
		Me._Label12_4.TabIndex = 39
		Me._Label12_4.Text = "K3"
		'
		'_Label12_3
		'
		Me._Label12_3.AutoSize = True
		Me._Label12_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label12_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label12_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label12_3.Location = New System.Drawing.Point(76, 86)
		Me._Label12_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label12_3.Name = "_Label12_3"
		Me._Label12_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label12_3.Size = New System.Drawing.Size(25, 17)
		Me._Label12_3.TabIndex = 38
		Me._Label12_3.Text = "K4"
		'
		'Rangeframe
		'
		Me.Rangeframe.BackColor = System.Drawing.SystemColors.Control
		Me.Rangeframe.Controls.Add(Me.Optselection)
		Me.Rangeframe.Controls.Add(Me.Optrange)
		Me.Rangeframe.Controls.Add(Me.Optregactiva)
		Me.Rangeframe.Controls.Add(Me.TxtNRF)
		Me.Rangeframe.Controls.Add(Me.TxtNRI)
		Me.Rangeframe.Controls.Add(lblend)
		Me.Rangeframe.Controls.Add(lblstart)
		Me.Rangeframe.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Rangeframe.Location = New System.Drawing.Point(605, 3)
		Me.Rangeframe.Margin = New System.Windows.Forms.Padding(2)
		Me.Rangeframe.Name = "Rangeframe"
		Me.Rangeframe.Padding = New System.Windows.Forms.Padding(2)
		Me.Rangeframe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rangeframe.Size = New System.Drawing.Size(220, 70)
		Me.Rangeframe.TabIndex = 53
		Me.Rangeframe.TabStop = False
		Me.Rangeframe.Text = "Sources to draw"
		'
		'Newdraw
		'
		Me.Newdraw.AutoSize = True
		Me.Newdraw.BackColor = System.Drawing.SystemColors.Control
		Me.Newdraw.Cursor = System.Windows.Forms.Cursors.Default
		Me.Newdraw.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Newdraw.Location = New System.Drawing.Point(844, 41)
		Me.Newdraw.Margin = New System.Windows.Forms.Padding(2)
		Me.Newdraw.Name = "Newdraw"
		Me.Newdraw.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Newdraw.Size = New System.Drawing.Size(50, 27)
		Me.Newdraw.TabIndex = 15
		Me.Newdraw.Text = "Draw"
		Me.Newdraw.UseVisualStyleBackColor = True
		'
		'cmdExit
		'
		Me.cmdExit.AutoSize = True
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Location = New System.Drawing.Point(844, 6)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(52, 27)
		Me.cmdExit.TabIndex = 16
		Me.cmdExit.Text = "Done"
		Me.cmdExit.UseVisualStyleBackColor = True
		'
		'TxtNreg
		'
		Me.TxtNreg.BackColor = System.Drawing.SystemColors.Info
		Me.TxtNreg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TxtNreg.Cursor = System.Windows.Forms.Cursors.Default
		Me.TxtNreg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TxtNreg.Location = New System.Drawing.Point(415, 6)
		Me.TxtNreg.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.TxtNreg.Name = "TxtNreg"
		Me.TxtNreg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNreg.Size = New System.Drawing.Size(28, 22)
		Me.TxtNreg.TabIndex = 56
		Me.TxtNreg.Text = "46"
		Me.TxtNreg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtNV
		'
		Me.txtNV.BackColor = System.Drawing.SystemColors.Info
		Me.txtNV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtNV.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtNV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtNV.Location = New System.Drawing.Point(72, 115)
		Me.txtNV.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.txtNV.Name = "txtNV"
		Me.txtNV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNV.Size = New System.Drawing.Size(31, 18)
		Me.txtNV.TabIndex = 31
		Me.txtNV.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Txtregactiva
		'
		Me.Txtregactiva.BackColor = System.Drawing.SystemColors.Info
		Me.Txtregactiva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Txtregactiva.Cursor = System.Windows.Forms.Cursors.Default
		Me.Txtregactiva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Txtregactiva.Location = New System.Drawing.Point(415, 32)
		Me.Txtregactiva.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Txtregactiva.Name = "Txtregactiva"
		Me.Txtregactiva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txtregactiva.Size = New System.Drawing.Size(28, 22)
		Me.Txtregactiva.TabIndex = 30
		Me.Txtregactiva.Text = "4"
		Me.Txtregactiva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'mnuEditar
		'
		Me.mnuEditar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRow, Me.DeleteRow})
		Me.mnuEditar.Name = "ContextMenuStrip1"
		Me.mnuEditar.Size = New System.Drawing.Size(156, 52)
		'
		'InsertRow
		'
		Me.InsertRow.Name = "InsertRow"
		Me.InsertRow.Size = New System.Drawing.Size(155, 24)
		Me.InsertRow.Text = "Insert Row"
		'
		'DeleteRow
		'
		Me.DeleteRow.Name = "DeleteRow"
		Me.DeleteRow.Size = New System.Drawing.Size(155, 24)
		Me.DeleteRow.Text = "Delete Row"
		'
		'tabPlanes
		'
		Me.tabPlanes.Controls.Add(Me.tpLonLat)
		Me.tabPlanes.Controls.Add(Me.tpSeveral)
		Me.tabPlanes.Location = New System.Drawing.Point(342, 79)
		Me.tabPlanes.Name = "tabPlanes"
		Me.tabPlanes.SelectedIndex = 0
		Me.tabPlanes.Size = New System.Drawing.Size(543, 460)
		Me.tabPlanes.TabIndex = 72
		'
		'tpLonLat
		'
		Me.tpLonLat.BackColor = System.Drawing.Color.Transparent
		Me.tpLonLat.Controls.Add(Label1)
		Me.tpLonLat.Controls.Add(Label8)
		Me.tpLonLat.Controls.Add(Me.Txtxs)
		Me.tpLonLat.Controls.Add(Me.Txtxi)
		Me.tpLonLat.Controls.Add(Me.txtyi)
		Me.tpLonLat.Controls.Add(Me.txtys)
		Me.tpLonLat.Controls.Add(Me.PicFuente)
		Me.tpLonLat.Location = New System.Drawing.Point(4, 25)
		Me.tpLonLat.Name = "tpLonLat"
		Me.tpLonLat.Padding = New System.Windows.Forms.Padding(3)
		Me.tpLonLat.Size = New System.Drawing.Size(535, 431)
		Me.tpLonLat.TabIndex = 0
		Me.tpLonLat.Text = "Long-Lat plane"
		Me.tpLonLat.UseVisualStyleBackColor = True
		'
		'Txtxs
		'
		Me.Txtxs.AutoSize = True
		Me.Txtxs.BackColor = System.Drawing.Color.Transparent
		Me.Txtxs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Txtxs.Cursor = System.Windows.Forms.Cursors.Default
		Me.Txtxs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Txtxs.Location = New System.Drawing.Point(447, 401)
		Me.Txtxs.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Txtxs.Name = "Txtxs"
		Me.Txtxs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txtxs.Size = New System.Drawing.Size(67, 19)
		Me.Txtxs.TabIndex = 70
		Me.Txtxs.Text = "-103.998"
		Me.Txtxs.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Txtxi
		'
		Me.Txtxi.AutoSize = True
		Me.Txtxi.BackColor = System.Drawing.Color.Transparent
		Me.Txtxi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Txtxi.Cursor = System.Windows.Forms.Cursors.Default
		Me.Txtxi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Txtxi.Location = New System.Drawing.Point(77, 401)
		Me.Txtxi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Txtxi.Name = "Txtxi"
		Me.Txtxi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txtxi.Size = New System.Drawing.Size(67, 19)
		Me.Txtxi.TabIndex = 69
		Me.Txtxi.Text = "-103.998"
		Me.Txtxi.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtyi
		'
		Me.txtyi.AutoSize = True
		Me.txtyi.BackColor = System.Drawing.Color.Transparent
		Me.txtyi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtyi.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtyi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtyi.Location = New System.Drawing.Point(5, 378)
		Me.txtyi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.txtyi.Name = "txtyi"
		Me.txtyi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtyi.Size = New System.Drawing.Size(67, 19)
		Me.txtyi.TabIndex = 68
		Me.txtyi.Text = "-103.998"
		Me.txtyi.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtys
		'
		Me.txtys.AutoSize = True
		Me.txtys.BackColor = System.Drawing.Color.Transparent
		Me.txtys.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtys.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtys.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtys.Location = New System.Drawing.Point(5, 7)
		Me.txtys.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.txtys.Name = "txtys"
		Me.txtys.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtys.Size = New System.Drawing.Size(67, 19)
		Me.txtys.TabIndex = 67
		Me.txtys.Text = "-103.998"
		Me.txtys.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'PicFuente
		'
		Me.PicFuente.BackColor = System.Drawing.SystemColors.Info
		Me.PicFuente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PicFuente.Cursor = System.Windows.Forms.Cursors.Default
		Me.PicFuente.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PicFuente.Location = New System.Drawing.Point(77, 7)
		Me.PicFuente.Margin = New System.Windows.Forms.Padding(2)
		Me.PicFuente.Name = "PicFuente"
		Me.PicFuente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PicFuente.Size = New System.Drawing.Size(439, 390)
		Me.PicFuente.TabIndex = 65
		Me.PicFuente.TabStop = False
		'
		'tpSeveral
		'
		Me.tpSeveral.BackColor = System.Drawing.Color.Transparent
		Me.tpSeveral.Controls.Add(lblpgy)
		Me.tpSeveral.Controls.Add(lblpay)
		Me.tpSeveral.Controls.Add(lblzp2t)
		Me.tpSeveral.Controls.Add(lblzp1t)
		Me.tpSeveral.Controls.Add(lblpgx)
		Me.tpSeveral.Controls.Add(lblpax)
		Me.tpSeveral.Controls.Add(lblyt)
		Me.tpSeveral.Controls.Add(lblxt)
		Me.tpSeveral.Controls.Add(Me.Pichy)
		Me.tpSeveral.Controls.Add(Me.Picglobal)
		Me.tpSeveral.Controls.Add(Me.Picactual)
		Me.tpSeveral.Controls.Add(Me.Pichx)
		Me.tpSeveral.Location = New System.Drawing.Point(4, 25)
		Me.tpSeveral.Name = "tpSeveral"
		Me.tpSeveral.Padding = New System.Windows.Forms.Padding(3)
		Me.tpSeveral.Size = New System.Drawing.Size(535, 431)
		Me.tpSeveral.TabIndex = 1
		Me.tpSeveral.Text = "Several planes"
		Me.tpSeveral.UseVisualStyleBackColor = True
		'
		'Picglobal
		'
		Me.Picglobal.BackColor = System.Drawing.SystemColors.Info
		Me.Picglobal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picglobal.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picglobal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picglobal.Location = New System.Drawing.Point(56, 233)
		Me.Picglobal.Margin = New System.Windows.Forms.Padding(2)
		Me.Picglobal.Name = "Picglobal"
		Me.Picglobal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picglobal.Size = New System.Drawing.Size(192, 192)
		Me.Picglobal.TabIndex = 65
		Me.Picglobal.TabStop = False
		'
		'cmdSHP
		'
		Me.cmdSHP.ForeColor = System.Drawing.Color.Black
		Me.cmdSHP.Location = New System.Drawing.Point(213, 112)
		Me.cmdSHP.Name = "cmdSHP"
		Me.cmdSHP.Size = New System.Drawing.Size(98, 22)
		Me.cmdSHP.TabIndex = 76
		Me.cmdSHP.Text = "Import SHP"
		Me.cmdSHP.UseVisualStyleBackColor = True
		'
		'cmdExpSHP
		'
		Me.cmdExpSHP.ForeColor = System.Drawing.Color.Black
		Me.cmdExpSHP.Location = New System.Drawing.Point(110, 112)
		Me.cmdExpSHP.Name = "cmdExpSHP"
		Me.cmdExpSHP.Size = New System.Drawing.Size(98, 22)
		Me.cmdExpSHP.TabIndex = 77
		Me.cmdExpSHP.Text = "Export SHP"
		Me.cmdExpSHP.UseVisualStyleBackColor = True
		'
		'frmGeom
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(905, 566)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdExpSHP)
		Me.Controls.Add(Me.cmdSHP)
		Me.Controls.Add(Me.lblciudad)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.frameArea)
		Me.Controls.Add(Me.frameLinea)
		Me.Controls.Add(Me.tabPlanes)
		Me.Controls.Add(Me.Grid)
		Me.Controls.Add(Me.cmdAdd)
		Me.Controls.Add(Me.Rangeframe)
		Me.Controls.Add(Me.Comnewname)
		Me.Controls.Add(Me.cmdDel)
		Me.Controls.Add(Me.Combonom)
		Me.Controls.Add(Label6)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Newdraw)
		Me.Controls.Add(Me.TxtNreg)
		Me.Controls.Add(Label5)
		Me.Controls.Add(Me.txtNV)
		Me.Controls.Add(Me.Txtregactiva)
		Me.Controls.Add(Label3)
		Me.Controls.Add(Label4)
		Me.Controls.Add(Me.Label2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.FromArgb(128, 128, 128)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(66, 51)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.Name = "frmGeom"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "GEOMETRY OF THE SEISMIC SOURCES -  CRISIS98.1"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		CType(Me.Pichy, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picactual, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Pichx, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frameArea.ResumeLayout(False)
		Me.frameArea.PerformLayout()
		Me.frameLinea.ResumeLayout(False)
		Me.frameLinea.PerformLayout()
		Me.Rangeframe.ResumeLayout(False)
		Me.Rangeframe.PerformLayout()
		Me.mnuEditar.ResumeLayout(False)
		Me.tabPlanes.ResumeLayout(False)
		Me.tpLonLat.ResumeLayout(False)
		Me.tpLonLat.PerformLayout()
		CType(Me.PicFuente, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tpSeveral.ResumeLayout(False)
		Me.tpSeveral.PerformLayout()
		CType(Me.Picglobal, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

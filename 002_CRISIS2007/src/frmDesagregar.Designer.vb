<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesagregar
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
	Public WithEvents txtInt As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdDraw As System.Windows.Forms.Button
	Public WithEvents picEscY As System.Windows.Forms.PictureBox
	Public WithEvents picEscX As System.Windows.Forms.PictureBox
	Public WithEvents picGra As System.Windows.Forms.PictureBox
	Public WithEvents txtPeriodo As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtCiudad As System.Windows.Forms.TextBox
	Public WithEvents txtY As System.Windows.Forms.TextBox
	Public WithEvents txtX As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents frameSite As System.Windows.Forms.GroupBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label8 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Me.lblDist = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtRP = New System.Windows.Forms.TextBox()
        Me.optRP = New System.Windows.Forms.RadioButton()
        Me.optIntensity = New System.Windows.Forms.RadioButton()
        Me.txtInt = New System.Windows.Forms.TextBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdDraw = New System.Windows.Forms.Button()
        Me.picEscY = New System.Windows.Forms.PictureBox()
        Me.picEscX = New System.Windows.Forms.PictureBox()
        Me.picGra = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.numIt = New System.Windows.Forms.NumericUpDown()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.frameSite = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCiudad = New System.Windows.Forms.TextBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.picMap = New System.Windows.Forms.PictureBox()
        Me.grpMap = New System.Windows.Forms.GroupBox()
        Me.chkSources = New System.Windows.Forms.CheckBox()
        Me.chkCities = New System.Windows.Forms.CheckBox()
        Me.chkMap = New System.Windows.Forms.CheckBox()
        Me.lblYmax = New System.Windows.Forms.Label()
        Me.lblYmin = New System.Windows.Forms.Label()
        Me.lblXmin = New System.Windows.Forms.Label()
        Me.lblXmax = New System.Windows.Forms.Label()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.DialSave = New System.Windows.Forms.SaveFileDialog()
        Me.cmdSaveAll = New System.Windows.Forms.Button()
        Me.hlp = New System.Windows.Forms.HelpProvider()
        Label8 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        CType(Me.picEscY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEscX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.numIt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameSite.SuspendLayout()
        CType(Me.picMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMap.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.BackColor = System.Drawing.SystemColors.Control
        Label8.Cursor = System.Windows.Forms.Cursors.Default
        Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Label8.Location = New System.Drawing.Point(16, 20)
        Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label8.Size = New System.Drawing.Size(21, 13)
        Label8.TabIndex = 16
        Label8.Text = "No"
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.BackColor = System.Drawing.SystemColors.Control
        Label7.Cursor = System.Windows.Forms.Cursors.Default
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.Location = New System.Drawing.Point(73, 20)
        Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New System.Drawing.Size(37, 13)
        Label7.TabIndex = 15
        Label7.Text = "Period"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.SystemColors.Control
        Label3.Cursor = System.Windows.Forms.Cursors.Default
        Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Label3.Location = New System.Drawing.Point(719, 450)
        Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label3.Size = New System.Drawing.Size(54, 13)
        Label3.TabIndex = 31
        Label3.Text = "Longitude"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.BackColor = System.Drawing.SystemColors.Control
        Label11.Cursor = System.Windows.Forms.Cursors.Default
        Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Label11.Location = New System.Drawing.Point(533, 274)
        Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label11.Size = New System.Drawing.Size(45, 13)
        Label11.TabIndex = 32
        Label11.Text = "Latitude"
        '
        'lblDist
        '
        Me.lblDist.AutoSize = True
        Me.lblDist.BackColor = System.Drawing.SystemColors.Control
        Me.lblDist.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDist.Location = New System.Drawing.Point(253, 465)
        Me.lblDist.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDist.Name = "lblDist"
        Me.lblDist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDist.Size = New System.Drawing.Size(73, 13)
        Me.lblDist.TabIndex = 22
        Me.lblDist.Text = "Distance (Km)"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtRP)
        Me.Frame2.Controls.Add(Me.optRP)
        Me.Frame2.Controls.Add(Me.optIntensity)
        Me.Frame2.Controls.Add(Me.txtInt)
        Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame2.Location = New System.Drawing.Point(356, 6)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(2)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(170, 85)
        Me.Frame2.TabIndex = 24
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Intensity/Retrun period"
        Me.ToolTip1.SetToolTip(Me.Frame2, "Give the desired intensity or return period for which disaggregation will be made" &
        "")
        '
        'txtRP
        '
        Me.txtRP.AcceptsReturn = True
        Me.txtRP.BackColor = System.Drawing.SystemColors.Window
        Me.txtRP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRP.Location = New System.Drawing.Point(73, 55)
        Me.txtRP.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRP.MaxLength = 0
        Me.txtRP.Name = "txtRP"
        Me.txtRP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRP.Size = New System.Drawing.Size(88, 20)
        Me.txtRP.TabIndex = 30
        Me.txtRP.Text = "100"
        Me.txtRP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optRP
        '
        Me.optRP.Checked = True
        Me.optRP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRP.Location = New System.Drawing.Point(7, 45)
        Me.optRP.Name = "optRP"
        Me.optRP.Size = New System.Drawing.Size(61, 37)
        Me.optRP.TabIndex = 29
        Me.optRP.TabStop = True
        Me.optRP.Text = "Return Period"
        Me.optRP.UseVisualStyleBackColor = True
        '
        'optIntensity
        '
        Me.optIntensity.AutoSize = True
        Me.optIntensity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntensity.Location = New System.Drawing.Point(7, 24)
        Me.optIntensity.Name = "optIntensity"
        Me.optIntensity.Size = New System.Drawing.Size(64, 17)
        Me.optIntensity.TabIndex = 28
        Me.optIntensity.Text = "Intensity"
        Me.optIntensity.UseVisualStyleBackColor = True
        '
        'txtInt
        '
        Me.txtInt.AcceptsReturn = True
        Me.txtInt.BackColor = System.Drawing.SystemColors.Window
        Me.txtInt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInt.Enabled = False
        Me.txtInt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInt.Location = New System.Drawing.Point(73, 23)
        Me.txtInt.Margin = New System.Windows.Forms.Padding(2)
        Me.txtInt.MaxLength = 0
        Me.txtInt.Name = "txtInt"
        Me.txtInt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInt.Size = New System.Drawing.Size(88, 20)
        Me.txtInt.TabIndex = 27
        Me.txtInt.Text = "100"
        Me.txtInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdExit
        '
        Me.cmdExit.AutoSize = True
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(860, 11)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 23)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdDraw
        '
        Me.cmdDraw.AutoSize = True
        Me.cmdDraw.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDraw.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDraw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDraw.Location = New System.Drawing.Point(536, 11)
        Me.cmdDraw.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdDraw.Name = "cmdDraw"
        Me.cmdDraw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDraw.Size = New System.Drawing.Size(56, 23)
        Me.cmdDraw.TabIndex = 20
        Me.cmdDraw.Text = "Draw"
        Me.ToolTip1.SetToolTip(Me.cmdDraw, "Draw disaggregation chart with the given parameters")
        Me.cmdDraw.UseVisualStyleBackColor = True
        '
        'picEscY
        '
        Me.picEscY.BackColor = System.Drawing.SystemColors.Control
        Me.picEscY.Cursor = System.Windows.Forms.Cursors.Default
        Me.picEscY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picEscY.Location = New System.Drawing.Point(4, 118)
        Me.picEscY.Margin = New System.Windows.Forms.Padding(2)
        Me.picEscY.Name = "picEscY"
        Me.picEscY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picEscY.Size = New System.Drawing.Size(44, 326)
        Me.picEscY.TabIndex = 19
        Me.picEscY.TabStop = False
        '
        'picEscX
        '
        Me.picEscX.BackColor = System.Drawing.SystemColors.Control
        Me.picEscX.Cursor = System.Windows.Forms.Cursors.Default
        Me.picEscX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picEscX.Location = New System.Drawing.Point(52, 448)
        Me.picEscX.Margin = New System.Windows.Forms.Padding(2)
        Me.picEscX.Name = "picEscX"
        Me.picEscX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picEscX.Size = New System.Drawing.Size(474, 15)
        Me.picEscX.TabIndex = 18
        Me.picEscX.TabStop = False
        '
        'picGra
        '
        Me.picGra.BackColor = System.Drawing.SystemColors.Window
        Me.picGra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picGra.Cursor = System.Windows.Forms.Cursors.Default
        Me.picGra.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picGra.Location = New System.Drawing.Point(52, 118)
        Me.picGra.Margin = New System.Windows.Forms.Padding(2)
        Me.picGra.Name = "picGra"
        Me.picGra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picGra.Size = New System.Drawing.Size(474, 326)
        Me.picGra.TabIndex = 17
        Me.picGra.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picGra, "Disaggregation chart")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.numIt)
        Me.Frame1.Controls.Add(Me.txtPeriodo)
        Me.Frame1.Controls.Add(Label8)
        Me.Frame1.Controls.Add(Label7)
        Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame1.Location = New System.Drawing.Point(219, 6)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(2)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(133, 85)
        Me.Frame1.TabIndex = 11
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Period"
        Me.ToolTip1.SetToolTip(Me.Frame1, "Select an intensity measure")
        '
        'numIt
        '
        Me.numIt.Location = New System.Drawing.Point(7, 38)
        Me.numIt.Name = "numIt"
        Me.numIt.Size = New System.Drawing.Size(38, 20)
        Me.numIt.TabIndex = 17
        Me.numIt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPeriodo
        '
        Me.txtPeriodo.AcceptsReturn = True
        Me.txtPeriodo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPeriodo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeriodo.Enabled = False
        Me.txtPeriodo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPeriodo.Location = New System.Drawing.Point(53, 38)
        Me.txtPeriodo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPeriodo.MaxLength = 0
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeriodo.Size = New System.Drawing.Size(76, 20)
        Me.txtPeriodo.TabIndex = 12
        Me.txtPeriodo.Text = "Text1"
        Me.txtPeriodo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frameSite
        '
        Me.frameSite.BackColor = System.Drawing.SystemColors.Control
        Me.frameSite.Controls.Add(Me.Label1)
        Me.frameSite.Controls.Add(Me.txtCiudad)
        Me.frameSite.Controls.Add(Me.txtY)
        Me.frameSite.Controls.Add(Me.txtX)
        Me.frameSite.Controls.Add(Me.Label4)
        Me.frameSite.Controls.Add(Me.Label2)
        Me.frameSite.ForeColor = System.Drawing.Color.RoyalBlue
        Me.frameSite.Location = New System.Drawing.Point(21, 6)
        Me.frameSite.Margin = New System.Windows.Forms.Padding(2)
        Me.frameSite.Name = "frameSite"
        Me.frameSite.Padding = New System.Windows.Forms.Padding(2)
        Me.frameSite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSite.Size = New System.Drawing.Size(188, 85)
        Me.frameSite.TabIndex = 0
        Me.frameSite.TabStop = False
        Me.frameSite.Text = "Site location"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Site"
        '
        'txtCiudad
        '
        Me.txtCiudad.AcceptsReturn = True
        Me.txtCiudad.BackColor = System.Drawing.SystemColors.Window
        Me.txtCiudad.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCiudad.Enabled = False
        Me.txtCiudad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCiudad.Location = New System.Drawing.Point(38, 59)
        Me.txtCiudad.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCiudad.MaxLength = 0
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCiudad.Size = New System.Drawing.Size(143, 20)
        Me.txtCiudad.TabIndex = 30
        Me.txtCiudad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtY
        '
        Me.txtY.AcceptsReturn = True
        Me.txtY.BackColor = System.Drawing.SystemColors.Window
        Me.txtY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtY.Enabled = False
        Me.txtY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtY.Location = New System.Drawing.Point(104, 35)
        Me.txtY.Margin = New System.Windows.Forms.Padding(2)
        Me.txtY.MaxLength = 0
        Me.txtY.Name = "txtY"
        Me.txtY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtY.Size = New System.Drawing.Size(77, 20)
        Me.txtY.TabIndex = 9
        Me.txtY.Text = "Text1"
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtX
        '
        Me.txtX.AcceptsReturn = True
        Me.txtX.BackColor = System.Drawing.SystemColors.Window
        Me.txtX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtX.Enabled = False
        Me.txtX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtX.Location = New System.Drawing.Point(8, 35)
        Me.txtX.Margin = New System.Windows.Forms.Padding(2)
        Me.txtX.MaxLength = 0
        Me.txtX.Name = "txtX"
        Me.txtX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtX.Size = New System.Drawing.Size(77, 20)
        Me.txtX.TabIndex = 4
        Me.txtX.Text = "Text1"
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(123, 19)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Latitude"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(22, 17)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Longitude"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(20, 103)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Mag"
        '
        'picMap
        '
        Me.picMap.BackColor = System.Drawing.SystemColors.Info
        Me.picMap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picMap.Location = New System.Drawing.Point(584, 118)
        Me.picMap.Name = "picMap"
        Me.picMap.Size = New System.Drawing.Size(325, 326)
        Me.picMap.TabIndex = 25
        Me.picMap.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picMap, "Select a site by pointing with the mouse")
        '
        'grpMap
        '
        Me.grpMap.Controls.Add(Me.chkSources)
        Me.grpMap.Controls.Add(Me.chkCities)
        Me.grpMap.Controls.Add(Me.chkMap)
        Me.grpMap.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpMap.Location = New System.Drawing.Point(674, 6)
        Me.grpMap.Name = "grpMap"
        Me.grpMap.Size = New System.Drawing.Size(159, 85)
        Me.grpMap.TabIndex = 26
        Me.grpMap.TabStop = False
        Me.grpMap.Text = "Map options"
        '
        'chkSources
        '
        Me.chkSources.AutoSize = True
        Me.chkSources.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSources.Location = New System.Drawing.Point(80, 23)
        Me.chkSources.Name = "chkSources"
        Me.chkSources.Size = New System.Drawing.Size(65, 17)
        Me.chkSources.TabIndex = 2
        Me.chkSources.Text = "Sources"
        Me.chkSources.UseVisualStyleBackColor = True
        '
        'chkCities
        '
        Me.chkCities.AutoSize = True
        Me.chkCities.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCities.Location = New System.Drawing.Point(15, 54)
        Me.chkCities.Name = "chkCities"
        Me.chkCities.Size = New System.Drawing.Size(51, 17)
        Me.chkCities.TabIndex = 1
        Me.chkCities.Text = "Cities"
        Me.chkCities.UseVisualStyleBackColor = True
        '
        'chkMap
        '
        Me.chkMap.AutoSize = True
        Me.chkMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMap.Location = New System.Drawing.Point(15, 23)
        Me.chkMap.Name = "chkMap"
        Me.chkMap.Size = New System.Drawing.Size(47, 17)
        Me.chkMap.TabIndex = 0
        Me.chkMap.Text = "Map"
        Me.chkMap.UseVisualStyleBackColor = True
        '
        'lblYmax
        '
        Me.lblYmax.BackColor = System.Drawing.SystemColors.Control
        Me.lblYmax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYmax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYmax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYmax.Location = New System.Drawing.Point(531, 118)
        Me.lblYmax.Name = "lblYmax"
        Me.lblYmax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYmax.Size = New System.Drawing.Size(49, 17)
        Me.lblYmax.TabIndex = 27
        Me.lblYmax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblYmin
        '
        Me.lblYmin.BackColor = System.Drawing.SystemColors.Control
        Me.lblYmin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYmin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYmin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYmin.Location = New System.Drawing.Point(531, 426)
        Me.lblYmin.Name = "lblYmin"
        Me.lblYmin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYmin.Size = New System.Drawing.Size(49, 17)
        Me.lblYmin.TabIndex = 28
        Me.lblYmin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXmin
        '
        Me.lblXmin.BackColor = System.Drawing.SystemColors.Control
        Me.lblXmin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXmin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXmin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXmin.Location = New System.Drawing.Point(584, 448)
        Me.lblXmin.Name = "lblXmin"
        Me.lblXmin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXmin.Size = New System.Drawing.Size(49, 17)
        Me.lblXmin.TabIndex = 29
        Me.lblXmin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXmax
        '
        Me.lblXmax.BackColor = System.Drawing.SystemColors.Control
        Me.lblXmax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXmax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXmax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXmax.Location = New System.Drawing.Point(859, 448)
        Me.lblXmax.Name = "lblXmax"
        Me.lblXmax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXmax.Size = New System.Drawing.Size(49, 17)
        Me.lblXmax.TabIndex = 30
        Me.lblXmax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(71, 98)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(39, 13)
        Me.lblMensaje.TabIndex = 33
        Me.lblMensaje.Text = "Label9"
        '
        'cmdSave
        '
        Me.cmdSave.AutoSize = True
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(536, 39)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(56, 23)
        Me.cmdSave.TabIndex = 34
        Me.cmdSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save currently displayed chart")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdSaveAll
        '
        Me.cmdSaveAll.AutoSize = True
        Me.cmdSaveAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSaveAll.Location = New System.Drawing.Point(536, 68)
        Me.cmdSaveAll.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSaveAll.Name = "cmdSaveAll"
        Me.cmdSaveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveAll.Size = New System.Drawing.Size(56, 23)
        Me.cmdSaveAll.TabIndex = 35
        Me.cmdSaveAll.Text = "Save All"
        Me.ToolTip1.SetToolTip(Me.cmdSaveAll, "For fixed site and return period, save the corresponding charts for all the inten" &
        "sity measures")
        Me.cmdSaveAll.UseVisualStyleBackColor = True
        '
        'frmDesagregar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(917, 486)
        Me.Controls.Add(Me.cmdSaveAll)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Label11)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Me.lblXmax)
        Me.Controls.Add(Me.lblXmin)
        Me.Controls.Add(Me.lblYmin)
        Me.Controls.Add(Me.lblYmax)
        Me.Controls.Add(Me.grpMap)
        Me.Controls.Add(Me.picMap)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdDraw)
        Me.Controls.Add(Me.picEscY)
        Me.Controls.Add(Me.picEscX)
        Me.Controls.Add(Me.picGra)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.frameSite)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDist)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDesagregar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disaggregation Tables"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.picEscY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEscX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.numIt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameSite.ResumeLayout(False)
        Me.frameSite.PerformLayout()
        CType(Me.picMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMap.ResumeLayout(False)
        Me.grpMap.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picMap As System.Windows.Forms.PictureBox
    Friend WithEvents grpMap As System.Windows.Forms.GroupBox
    Friend WithEvents chkSources As System.Windows.Forms.CheckBox
    Friend WithEvents chkCities As System.Windows.Forms.CheckBox
    Friend WithEvents chkMap As System.Windows.Forms.CheckBox
    Friend WithEvents numIt As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblYmax As System.Windows.Forms.Label
    Public WithEvents lblYmin As System.Windows.Forms.Label
    Public WithEvents lblXmin As System.Windows.Forms.Label
    Public WithEvents lblXmax As System.Windows.Forms.Label
    Friend WithEvents optRP As System.Windows.Forms.RadioButton
    Friend WithEvents optIntensity As System.Windows.Forms.RadioButton
    Public WithEvents txtRP As System.Windows.Forms.TextBox
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents DialSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdSaveAll As System.Windows.Forms.Button
    Friend WithEvents lblDist As System.Windows.Forms.Label
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
#End Region
End Class

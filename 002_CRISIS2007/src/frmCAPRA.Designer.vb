<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCAPRA
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Label3 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDy = New System.Windows.Forms.TextBox
        Me.txtDX = New System.Windows.Forms.TextBox
        Me.txtMmin = New System.Windows.Forms.TextBox
        Me.cmdCompute = New System.Windows.Forms.Button
        Me.List1 = New System.Windows.Forms.ListBox
        Me.txtNM = New System.Windows.Forms.TextBox
        Me.txtTamMin = New System.Windows.Forms.TextBox
        Me.optSismoNormal = New System.Windows.Forms.RadioButton
        Me.optSismoParametrico = New System.Windows.Forms.RadioButton
        Me.optTsunami = New System.Windows.Forms.RadioButton
        Me.lblTsunamiList = New System.Windows.Forms.Label
        Me.txtTsunamiList = New System.Windows.Forms.TextBox
        Me.chkHypocenters = New System.Windows.Forms.CheckBox
        Me.grpTsunamiData = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtNPPS = New System.Windows.Forms.TextBox
        Me.txtBatimetry = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTopography = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.dial1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Multi = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtCAPRADataFile = New System.Windows.Forms.TextBox
        Me.cmdSaveFile = New System.Windows.Forms.Button
        Me.Uni = New System.Windows.Forms.TabPage
        Me.listSources = New System.Windows.Forms.ListBox
        Me.txtMag = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblMinMax = New System.Windows.Forms.Label
        Me.cmdGenerate = New System.Windows.Forms.Button
        Me.cmdLocate = New System.Windows.Forms.Button
        Me.txtLat = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtLong = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.picMapa = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtAME = New System.Windows.Forms.TextBox
        Me.hlp = New System.Windows.Forms.HelpProvider
        Label3 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label4 = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        Label5 = New System.Windows.Forms.Label
        Label11 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.grpTsunamiData.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Multi.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Uni.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(36, 117)
        Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(108, 17)
        Label3.TabIndex = 3
        Label3.Text = "D Lat (degrees)"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(35, 80)
        Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(120, 17)
        Label2.TabIndex = 1
        Label2.Text = "D Long (degrees)"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(380, 47)
        Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(133, 17)
        Label4.TabIndex = 4
        Label4.Text = "Minimum magnitude"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(380, 80)
        Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(151, 17)
        Label1.TabIndex = 8
        Label1.Text = "Number of magnitudes"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(380, 112)
        Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(142, 17)
        Label5.TabIndex = 10
        Label5.Text = "Sub-source size (km)"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(29, 558)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(152, 17)
        Label11.TabIndex = 19
        Label11.Text = "Name of resulting AME"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Label3)
        Me.GroupBox1.Controls.Add(Me.txtDy)
        Me.GroupBox1.Controls.Add(Label2)
        Me.GroupBox1.Controls.Add(Me.txtDX)
        Me.GroupBox1.Location = New System.Drawing.Point(33, 150)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(275, 225)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hazard grid properties"
        '
        'txtDy
        '
        Me.txtDy.Location = New System.Drawing.Point(163, 113)
        Me.txtDy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDy.Name = "txtDy"
        Me.txtDy.Size = New System.Drawing.Size(81, 22)
        Me.txtDy.TabIndex = 2
        Me.txtDy.Text = "0.1"
        '
        'txtDX
        '
        Me.txtDX.Location = New System.Drawing.Point(161, 76)
        Me.txtDX.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDX.Name = "txtDX"
        Me.txtDX.Size = New System.Drawing.Size(81, 22)
        Me.txtDX.TabIndex = 0
        Me.txtDX.Text = "0.1"
        '
        'txtMmin
        '
        Me.txtMmin.Location = New System.Drawing.Point(529, 44)
        Me.txtMmin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMmin.Name = "txtMmin"
        Me.txtMmin.Size = New System.Drawing.Size(51, 22)
        Me.txtMmin.TabIndex = 3
        Me.txtMmin.Text = "5"
        '
        'cmdCompute
        '
        Me.cmdCompute.Location = New System.Drawing.Point(643, 450)
        Me.cmdCompute.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdCompute.Name = "cmdCompute"
        Me.cmdCompute.Size = New System.Drawing.Size(91, 26)
        Me.cmdCompute.TabIndex = 5
        Me.cmdCompute.Text = "Compute"
        Me.cmdCompute.UseVisualStyleBackColor = True
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(800, 46)
        Me.List1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(379, 500)
        Me.List1.TabIndex = 6
        '
        'txtNM
        '
        Me.txtNM.Location = New System.Drawing.Point(531, 78)
        Me.txtNM.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNM.Name = "txtNM"
        Me.txtNM.Size = New System.Drawing.Size(51, 22)
        Me.txtNM.TabIndex = 7
        Me.txtNM.Text = "6"
        '
        'txtTamMin
        '
        Me.txtTamMin.Location = New System.Drawing.Point(531, 110)
        Me.txtTamMin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTamMin.Name = "txtTamMin"
        Me.txtTamMin.Size = New System.Drawing.Size(51, 22)
        Me.txtTamMin.TabIndex = 9
        Me.txtTamMin.Text = "30"
        '
        'optSismoNormal
        '
        Me.optSismoNormal.AutoSize = True
        Me.optSismoNormal.Location = New System.Drawing.Point(88, 42)
        Me.optSismoNormal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optSismoNormal.Name = "optSismoNormal"
        Me.optSismoNormal.Size = New System.Drawing.Size(192, 21)
        Me.optSismoNormal.TabIndex = 11
        Me.optSismoNormal.Text = "Earthquake (normal AME)"
        Me.optSismoNormal.UseVisualStyleBackColor = True
        '
        'optSismoParametrico
        '
        Me.optSismoParametrico.AutoSize = True
        Me.optSismoParametrico.Checked = True
        Me.optSismoParametrico.Location = New System.Drawing.Point(88, 75)
        Me.optSismoParametrico.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optSismoParametrico.Name = "optSismoParametrico"
        Me.optSismoParametrico.Size = New System.Drawing.Size(217, 21)
        Me.optSismoParametrico.TabIndex = 12
        Me.optSismoParametrico.TabStop = True
        Me.optSismoParametrico.Text = "Earthquake (Parametric AME)"
        Me.optSismoParametrico.UseVisualStyleBackColor = True
        '
        'optTsunami
        '
        Me.optTsunami.AutoSize = True
        Me.optTsunami.Location = New System.Drawing.Point(88, 108)
        Me.optTsunami.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optTsunami.Name = "optTsunami"
        Me.optTsunami.Size = New System.Drawing.Size(83, 21)
        Me.optTsunami.TabIndex = 13
        Me.optTsunami.Text = "Tsunami"
        Me.optTsunami.UseVisualStyleBackColor = True
        '
        'lblTsunamiList
        '
        Me.lblTsunamiList.AutoSize = True
        Me.lblTsunamiList.Location = New System.Drawing.Point(84, 55)
        Me.lblTsunamiList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTsunamiList.Name = "lblTsunamiList"
        Me.lblTsunamiList.Size = New System.Drawing.Size(109, 17)
        Me.lblTsunamiList.TabIndex = 14
        Me.lblTsunamiList.Text = "Tsunami site list"
        '
        'txtTsunamiList
        '
        Me.txtTsunamiList.Location = New System.Drawing.Point(15, 79)
        Me.txtTsunamiList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTsunamiList.Name = "txtTsunamiList"
        Me.txtTsunamiList.Size = New System.Drawing.Size(248, 22)
        Me.txtTsunamiList.TabIndex = 15
        '
        'chkHypocenters
        '
        Me.chkHypocenters.AutoSize = True
        Me.chkHypocenters.Checked = True
        Me.chkHypocenters.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHypocenters.Location = New System.Drawing.Point(16, 23)
        Me.chkHypocenters.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkHypocenters.Name = "chkHypocenters"
        Me.chkHypocenters.Size = New System.Drawing.Size(177, 26)
        Me.chkHypocenters.TabIndex = 16
        Me.chkHypocenters.Text = "Only hyp. at sea"
        Me.chkHypocenters.UseVisualStyleBackColor = True
        '
        'grpTsunamiData
        '
        Me.grpTsunamiData.Controls.Add(Me.Label12)
        Me.grpTsunamiData.Controls.Add(Me.txtNPPS)
        Me.grpTsunamiData.Controls.Add(Me.txtBatimetry)
        Me.grpTsunamiData.Controls.Add(Me.Label7)
        Me.grpTsunamiData.Controls.Add(Me.txtTopography)
        Me.grpTsunamiData.Controls.Add(Me.Label6)
        Me.grpTsunamiData.Controls.Add(Me.chkHypocenters)
        Me.grpTsunamiData.Controls.Add(Me.txtTsunamiList)
        Me.grpTsunamiData.Controls.Add(Me.lblTsunamiList)
        Me.grpTsunamiData.Location = New System.Drawing.Point(340, 150)
        Me.grpTsunamiData.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTsunamiData.Name = "grpTsunamiData"
        Me.grpTsunamiData.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpTsunamiData.Size = New System.Drawing.Size(277, 225)
        Me.grpTsunamiData.TabIndex = 17
        Me.grpTsunamiData.TabStop = False
        Me.grpTsunamiData.Text = "Tsunami data"
        Me.grpTsunamiData.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(169, 26)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 17)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "NPPS"
        '
        'txtNPPS
        '
        Me.txtNPPS.Location = New System.Drawing.Point(224, 21)
        Me.txtNPPS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNPPS.Name = "txtNPPS"
        Me.txtNPPS.Size = New System.Drawing.Size(39, 22)
        Me.txtNPPS.TabIndex = 21
        Me.txtNPPS.Text = "11"
        '
        'txtBatimetry
        '
        Me.txtBatimetry.Location = New System.Drawing.Point(15, 193)
        Me.txtBatimetry.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBatimetry.Name = "txtBatimetry"
        Me.txtBatimetry.Size = New System.Drawing.Size(248, 22)
        Me.txtBatimetry.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(83, 172)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 17)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "General batimetry"
        '
        'txtTopography
        '
        Me.txtTopography.Location = New System.Drawing.Point(15, 135)
        Me.txtTopography.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTopography.Name = "txtTopography"
        Me.txtTopography.Size = New System.Drawing.Size(248, 22)
        Me.txtTopography.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(83, 113)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Detailed topography"
        '
        'dial1
        '
        Me.dial1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Multi)
        Me.TabControl1.Controls.Add(Me.Uni)
        Me.TabControl1.Location = New System.Drawing.Point(13, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(764, 530)
        Me.TabControl1.TabIndex = 18
        '
        'Multi
        '
        Me.Multi.Controls.Add(Me.GroupBox2)
        Me.Multi.Controls.Add(Label5)
        Me.Multi.Controls.Add(Me.grpTsunamiData)
        Me.Multi.Controls.Add(Me.cmdCompute)
        Me.Multi.Controls.Add(Me.txtMmin)
        Me.Multi.Controls.Add(Me.GroupBox1)
        Me.Multi.Controls.Add(Me.optTsunami)
        Me.Multi.Controls.Add(Label4)
        Me.Multi.Controls.Add(Me.optSismoParametrico)
        Me.Multi.Controls.Add(Me.txtNM)
        Me.Multi.Controls.Add(Me.optSismoNormal)
        Me.Multi.Controls.Add(Label1)
        Me.Multi.Controls.Add(Me.txtTamMin)
        Me.Multi.Location = New System.Drawing.Point(4, 25)
        Me.Multi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Multi.Name = "Multi"
        Me.Multi.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Multi.Size = New System.Drawing.Size(756, 501)
        Me.Multi.TabIndex = 0
        Me.Multi.Text = "Multiple scenarios"
        Me.Multi.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCAPRADataFile)
        Me.GroupBox2.Controls.Add(Me.cmdSaveFile)
        Me.GroupBox2.Location = New System.Drawing.Point(33, 402)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(579, 74)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "CAPRA extra data"
        '
        'txtCAPRADataFile
        '
        Me.txtCAPRADataFile.Location = New System.Drawing.Point(8, 32)
        Me.txtCAPRADataFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCAPRADataFile.Name = "txtCAPRADataFile"
        Me.txtCAPRADataFile.Size = New System.Drawing.Size(488, 22)
        Me.txtCAPRADataFile.TabIndex = 19
        '
        'cmdSaveFile
        '
        Me.cmdSaveFile.Location = New System.Drawing.Point(505, 32)
        Me.cmdSaveFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdSaveFile.Name = "cmdSaveFile"
        Me.cmdSaveFile.Size = New System.Drawing.Size(65, 26)
        Me.cmdSaveFile.TabIndex = 18
        Me.cmdSaveFile.Text = "Save"
        Me.cmdSaveFile.UseVisualStyleBackColor = True
        '
        'Uni
        '
        Me.Uni.Controls.Add(Me.listSources)
        Me.Uni.Controls.Add(Me.txtMag)
        Me.Uni.Controls.Add(Me.Label10)
        Me.Uni.Controls.Add(Me.lblMinMax)
        Me.Uni.Controls.Add(Me.cmdGenerate)
        Me.Uni.Controls.Add(Me.cmdLocate)
        Me.Uni.Controls.Add(Me.txtLat)
        Me.Uni.Controls.Add(Me.Label9)
        Me.Uni.Controls.Add(Me.txtLong)
        Me.Uni.Controls.Add(Me.Label8)
        Me.Uni.Controls.Add(Me.picMapa)
        Me.Uni.Location = New System.Drawing.Point(4, 25)
        Me.Uni.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Uni.Name = "Uni"
        Me.Uni.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Uni.Size = New System.Drawing.Size(756, 501)
        Me.Uni.TabIndex = 1
        Me.Uni.Text = "Single EQ scenario"
        Me.Uni.UseVisualStyleBackColor = True
        '
        'listSources
        '
        Me.listSources.FormattingEnabled = True
        Me.listSources.ItemHeight = 16
        Me.listSources.Location = New System.Drawing.Point(23, 33)
        Me.listSources.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.listSources.Name = "listSources"
        Me.listSources.Size = New System.Drawing.Size(280, 20)
        Me.listSources.TabIndex = 11
        '
        'txtMag
        '
        Me.txtMag.Location = New System.Drawing.Point(159, 182)
        Me.txtMag.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMag.Name = "txtMag"
        Me.txtMag.Size = New System.Drawing.Size(144, 22)
        Me.txtMag.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(45, 187)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 17)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Magnitude"
        '
        'lblMinMax
        '
        Me.lblMinMax.AutoSize = True
        Me.lblMinMax.Location = New System.Drawing.Point(45, 228)
        Me.lblMinMax.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMinMax.Name = "lblMinMax"
        Me.lblMinMax.Size = New System.Drawing.Size(81, 17)
        Me.lblMinMax.TabIndex = 8
        Me.lblMinMax.Text = "Mmin,Mmax"
        '
        'cmdGenerate
        '
        Me.cmdGenerate.Enabled = False
        Me.cmdGenerate.Location = New System.Drawing.Point(185, 279)
        Me.cmdGenerate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdGenerate.Name = "cmdGenerate"
        Me.cmdGenerate.Size = New System.Drawing.Size(119, 28)
        Me.cmdGenerate.TabIndex = 7
        Me.cmdGenerate.Text = "Generate AME"
        Me.cmdGenerate.UseVisualStyleBackColor = True
        '
        'cmdLocate
        '
        Me.cmdLocate.Location = New System.Drawing.Point(49, 279)
        Me.cmdLocate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdLocate.Name = "cmdLocate"
        Me.cmdLocate.Size = New System.Drawing.Size(119, 28)
        Me.cmdLocate.TabIndex = 6
        Me.cmdLocate.Text = "Locate"
        Me.cmdLocate.UseVisualStyleBackColor = True
        '
        'txtLat
        '
        Me.txtLat.Location = New System.Drawing.Point(159, 135)
        Me.txtLat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLat.Name = "txtLat"
        Me.txtLat.Size = New System.Drawing.Size(144, 22)
        Me.txtLat.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(45, 140)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Latitude"
        '
        'txtLong
        '
        Me.txtLong.Location = New System.Drawing.Point(159, 87)
        Me.txtLong.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLong.Name = "txtLong"
        Me.txtLong.Size = New System.Drawing.Size(144, 22)
        Me.txtLong.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(45, 92)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 17)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Longitude"
        '
        'picMapa
        '
        Me.picMapa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMapa.Location = New System.Drawing.Point(349, 37)
        Me.picMapa.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.picMapa.Name = "picMapa"
        Me.picMapa.Size = New System.Drawing.Size(383, 449)
        Me.picMapa.TabIndex = 0
        Me.picMapa.TabStop = False
        '
        'txtAME
        '
        Me.txtAME.Location = New System.Drawing.Point(188, 555)
        Me.txtAME.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAME.Name = "txtAME"
        Me.txtAME.Size = New System.Drawing.Size(588, 22)
        Me.txtAME.TabIndex = 20
        '
        'frmCAPRA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1195, 583)
        Me.Controls.Add(Me.txtAME)
        Me.Controls.Add(Label11)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.List1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCAPRA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Computation of seismic scenarios"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpTsunamiData.ResumeLayout(False)
        Me.grpTsunamiData.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.Multi.ResumeLayout(False)
        Me.Multi.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Uni.ResumeLayout(False)
        Me.Uni.PerformLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDy As System.Windows.Forms.TextBox
    Friend WithEvents txtDX As System.Windows.Forms.TextBox
    Friend WithEvents txtMmin As System.Windows.Forms.TextBox
    Friend WithEvents cmdCompute As System.Windows.Forms.Button
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents txtNM As System.Windows.Forms.TextBox
    Friend WithEvents txtTamMin As System.Windows.Forms.TextBox
    Friend WithEvents optSismoNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optSismoParametrico As System.Windows.Forms.RadioButton
    Friend WithEvents optTsunami As System.Windows.Forms.RadioButton
    Friend WithEvents lblTsunamiList As System.Windows.Forms.Label
    Friend WithEvents txtTsunamiList As System.Windows.Forms.TextBox
    Friend WithEvents chkHypocenters As System.Windows.Forms.CheckBox
    Friend WithEvents grpTsunamiData As System.Windows.Forms.GroupBox
    Friend WithEvents txtTopography As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dial1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtBatimetry As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Multi As System.Windows.Forms.TabPage
    Friend WithEvents Uni As System.Windows.Forms.TabPage
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtLat As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtLong As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdLocate As System.Windows.Forms.Button
    Friend WithEvents cmdGenerate As System.Windows.Forms.Button
    Friend WithEvents lblMinMax As System.Windows.Forms.Label
    Friend WithEvents txtMag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents listSources As System.Windows.Forms.ListBox
    Friend WithEvents txtAME As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNPPS As System.Windows.Forms.TextBox
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdSaveFile As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCAPRADataFile As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBas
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
	Public CMDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CMDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents ImLOGO As System.Windows.Forms.PictureBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents separa As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents separa2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents File As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuMapa As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuGeometry As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAttenuation As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOrdinates As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuGlobal As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuInput As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuValidate As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRun As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHazardMaps As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuResultados As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuIndex As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBas))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CMDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.File = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenBatch = New System.Windows.Forms.ToolStripMenuItem
        Me.separa = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.separa2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMapa = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGeometry = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSeismicity = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAttenuation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOrdinates = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGlobal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSummary = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOutputFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRun = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuValidate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResultados = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHazardMaps = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisaggregationCharts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmdOpen = New System.Windows.Forms.ToolStripButton
        Me.cmdOpenBatch = New System.Windows.Forms.ToolStripButton
        Me.cmdSave = New System.Windows.Forms.ToolStripButton
        Me.btnLeeXML = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdMap = New System.Windows.Forms.ToolStripButton
        Me.cmdGrid = New System.Windows.Forms.ToolStripButton
        Me.cmdGeometry = New System.Windows.Forms.ToolStripButton
        Me.cmdOrdinates = New System.Windows.Forms.ToolStripButton
        Me.cmdSeismicity = New System.Windows.Forms.ToolStripButton
        Me.cmdAttenuation = New System.Windows.Forms.ToolStripButton
        Me.cmdGlobal = New System.Windows.Forms.ToolStripButton
        Me.cmdSummary = New System.Windows.Forms.ToolStripButton
        Me.cmdGMPE = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdValidate = New System.Windows.Forms.ToolStripButton
        Me.cmdCatalogo = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.cmdHazard = New System.Windows.Forms.ToolStripButton
        Me.cmdDesagregar = New System.Windows.Forms.ToolStripButton
        Me.cmdCapra = New System.Windows.Forms.ToolStripButton
        Me.cmdHelp = New System.Windows.Forms.ToolStripButton
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.ImLOGO = New System.Windows.Forms.PictureBox
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.ImLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(523, 87)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(289, 41)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PROGRAMA PARA VISUALIZAR EL PELIGRO SÍSMICO"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(32, 79)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(317, 57)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "CRISIS  2007"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.File, Me.mnuInput, Me.mnuRun, Me.mnuResultados, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(847, 28)
        Me.MainMenu1.TabIndex = 5
        '
        'File
        '
        Me.File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuOpenBatch, Me.separa, Me.mnuSave, Me.separa2, Me.mnuExit})
        Me.File.Name = "File"
        Me.File.Size = New System.Drawing.Size(44, 24)
        Me.File.Tag = "S"
        Me.File.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(203, 24)
        Me.mnuNew.Tag = "S"
        Me.mnuNew.Text = "New"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(203, 24)
        Me.mnuOpen.Tag = "S"
        Me.mnuOpen.Text = "Open"
        '
        'mnuOpenBatch
        '
        Me.mnuOpenBatch.Name = "mnuOpenBatch"
        Me.mnuOpenBatch.Size = New System.Drawing.Size(203, 24)
        Me.mnuOpenBatch.Tag = "S"
        Me.mnuOpenBatch.Text = "Open for batch run"
        Me.mnuOpenBatch.ToolTipText = "Open for batch run"
        '
        'separa
        '
        Me.separa.Name = "separa"
        Me.separa.Size = New System.Drawing.Size(200, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(203, 24)
        Me.mnuSave.Tag = "S"
        Me.mnuSave.Text = "Save As..."
        '
        'separa2
        '
        Me.separa2.Name = "separa2"
        Me.separa2.Size = New System.Drawing.Size(200, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(203, 24)
        Me.mnuExit.Tag = "S"
        Me.mnuExit.Text = "Exit"
        '
        'mnuInput
        '
        Me.mnuInput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMapa, Me.mnuGrid, Me.mnuGeometry, Me.mnuSeismicity, Me.mnuAttenuation, Me.mnuOrdinates, Me.mnuGlobal, Me.mnuSummary, Me.mnuOutputFiles})
        Me.mnuInput.Name = "mnuInput"
        Me.mnuInput.Size = New System.Drawing.Size(55, 24)
        Me.mnuInput.Tag = "S"
        Me.mnuInput.Text = "&Input"
        '
        'mnuMapa
        '
        Me.mnuMapa.Name = "mnuMapa"
        Me.mnuMapa.Size = New System.Drawing.Size(201, 24)
        Me.mnuMapa.Tag = "S"
        Me.mnuMapa.Text = "Maps"
        '
        'mnuGrid
        '
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(201, 24)
        Me.mnuGrid.Tag = "S"
        Me.mnuGrid.Text = "Grid of sites"
        '
        'mnuGeometry
        '
        Me.mnuGeometry.Name = "mnuGeometry"
        Me.mnuGeometry.Size = New System.Drawing.Size(201, 24)
        Me.mnuGeometry.Tag = "S"
        Me.mnuGeometry.Text = "Source Geometry"
        '
        'mnuSeismicity
        '
        Me.mnuSeismicity.Name = "mnuSeismicity"
        Me.mnuSeismicity.Size = New System.Drawing.Size(201, 24)
        Me.mnuSeismicity.Tag = "O"
        Me.mnuSeismicity.Text = "Source Seismicity"
        '
        'mnuAttenuation
        '
        Me.mnuAttenuation.Name = "mnuAttenuation"
        Me.mnuAttenuation.Size = New System.Drawing.Size(201, 24)
        Me.mnuAttenuation.Tag = "O"
        Me.mnuAttenuation.Text = "Attenuation data"
        '
        'mnuOrdinates
        '
        Me.mnuOrdinates.Name = "mnuOrdinates"
        Me.mnuOrdinates.Size = New System.Drawing.Size(201, 24)
        Me.mnuOrdinates.Tag = "S"
        Me.mnuOrdinates.Text = "Spectral ordinates"
        '
        'mnuGlobal
        '
        Me.mnuGlobal.Name = "mnuGlobal"
        Me.mnuGlobal.Size = New System.Drawing.Size(201, 24)
        Me.mnuGlobal.Tag = "S"
        Me.mnuGlobal.Text = "Global parameters"
        '
        'mnuSummary
        '
        Me.mnuSummary.Name = "mnuSummary"
        Me.mnuSummary.Size = New System.Drawing.Size(201, 24)
        Me.mnuSummary.Tag = "O"
        Me.mnuSummary.Text = "Summary of data"
        '
        'mnuOutputFiles
        '
        Me.mnuOutputFiles.Name = "mnuOutputFiles"
        Me.mnuOutputFiles.Size = New System.Drawing.Size(201, 24)
        Me.mnuOutputFiles.Tag = "S"
        Me.mnuOutputFiles.Text = "Set output files"
        '
        'mnuRun
        '
        Me.mnuRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuValidate})
        Me.mnuRun.Name = "mnuRun"
        Me.mnuRun.Size = New System.Drawing.Size(46, 24)
        Me.mnuRun.Tag = "S"
        Me.mnuRun.Text = "&Run"
        '
        'mnuValidate
        '
        Me.mnuValidate.Name = "mnuValidate"
        Me.mnuValidate.Size = New System.Drawing.Size(187, 24)
        Me.mnuValidate.Tag = "S"
        Me.mnuValidate.Text = "Validate and run"
        '
        'mnuResultados
        '
        Me.mnuResultados.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHazardMaps, Me.mnuDisaggregationCharts})
        Me.mnuResultados.Name = "mnuResultados"
        Me.mnuResultados.Size = New System.Drawing.Size(69, 24)
        Me.mnuResultados.Tag = "O"
        Me.mnuResultados.Text = "&Hazard"
        '
        'mnuHazardMaps
        '
        Me.mnuHazardMaps.Name = "mnuHazardMaps"
        Me.mnuHazardMaps.Size = New System.Drawing.Size(226, 24)
        Me.mnuHazardMaps.Tag = "O"
        Me.mnuHazardMaps.Text = "See Hazard Maps"
        '
        'mnuDisaggregationCharts
        '
        Me.mnuDisaggregationCharts.Name = "mnuDisaggregationCharts"
        Me.mnuDisaggregationCharts.Size = New System.Drawing.Size(226, 24)
        Me.mnuDisaggregationCharts.Tag = "O"
        Me.mnuDisaggregationCharts.Text = "Disaggregation Charts"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIndex, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(53, 24)
        Me.mnuHelp.Tag = "S"
        Me.mnuHelp.Text = "&Help"
        '
        'mnuIndex
        '
        Me.mnuIndex.Name = "mnuIndex"
        Me.mnuIndex.Size = New System.Drawing.Size(165, 24)
        Me.mnuIndex.Tag = "S"
        Me.mnuIndex.Text = "Index"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(165, 24)
        Me.mnuAbout.Tag = "S"
        Me.mnuAbout.Text = "About CRISIS"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdOpen, Me.btnLeeXML, Me.cmdOpenBatch, Me.cmdSave, Me.ToolStripSeparator2, Me.cmdMap, Me.cmdGrid, Me.cmdGeometry, Me.cmdOrdinates, Me.cmdSeismicity, Me.cmdAttenuation, Me.cmdGlobal, Me.cmdSummary, Me.cmdGMPE, Me.toolStripSeparator1, Me.cmdValidate, Me.cmdCatalogo, Me.toolStripSeparator, Me.cmdHazard, Me.cmdDesagregar, Me.cmdCapra, Me.cmdHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 28)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(847, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmdOpen
        '
        Me.cmdOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOpen.Image = CType(resources.GetObject("cmdOpen.Image"), System.Drawing.Image)
        Me.cmdOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(23, 22)
        Me.cmdOpen.Tag = "S"
        Me.cmdOpen.Text = "&Abrir"
        Me.cmdOpen.ToolTipText = "Open data file"
        '
        'cmdOpenBatch
        '
        Me.cmdOpenBatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOpenBatch.Image = My.Resources.Resources.AbrirVarios
        Me.cmdOpenBatch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOpenBatch.Name = "cmdOpenBatch"
        Me.cmdOpenBatch.Size = New System.Drawing.Size(23, 22)
        Me.cmdOpenBatch.Tag = "S"
        Me.cmdOpenBatch.Text = "Open file for a batch run"
        '
        'cmdSave
        '
        Me.cmdSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(23, 22)
        Me.cmdSave.Tag = "S"
        Me.cmdSave.Text = "&Guardar"
        Me.cmdSave.ToolTipText = "Save data file"
        '
        'btnLeeXML
        '
        Me.btnLeeXML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLeeXML.Image = CType(resources.GetObject("btnLeeXML.Image"), System.Drawing.Image)
        Me.btnLeeXML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLeeXML.Name = "btnLeeXML"
        Me.btnLeeXML.Size = New System.Drawing.Size(23, 22)
        Me.btnLeeXML.Tag = "S"
        Me.btnLeeXML.Text = "ToolStripButton1"
        Me.btnLeeXML.ToolTipText = "Read XML file"
        Me.btnLeeXML.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmdMap
        '
        Me.cmdMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdMap.Image = My.Resources.Resources.Image3
        Me.cmdMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdMap.Name = "cmdMap"
        Me.cmdMap.Size = New System.Drawing.Size(23, 22)
        Me.cmdMap.Tag = "S"
        Me.cmdMap.ToolTipText = "Map data"
        '
        'cmdGrid
        '
        Me.cmdGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdGrid.Image = My.Resources.Resources.Image51
        Me.cmdGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdGrid.Name = "cmdGrid"
        Me.cmdGrid.Size = New System.Drawing.Size(23, 22)
        Me.cmdGrid.Tag = "S"
        Me.cmdGrid.ToolTipText = "Data of computation sites"
        '
        'cmdGeometry
        '
        Me.cmdGeometry.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdGeometry.Image = My.Resources.Resources.Image6
        Me.cmdGeometry.ImageTransparentColor = System.Drawing.Color.White
        Me.cmdGeometry.Name = "cmdGeometry"
        Me.cmdGeometry.Size = New System.Drawing.Size(23, 22)
        Me.cmdGeometry.Tag = "S"
        Me.cmdGeometry.ToolTipText = "Source geometry data"
        '
        'cmdOrdinates
        '
        Me.cmdOrdinates.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOrdinates.Image = My.Resources.Resources.Image12
        Me.cmdOrdinates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOrdinates.Name = "cmdOrdinates"
        Me.cmdOrdinates.Size = New System.Drawing.Size(23, 22)
        Me.cmdOrdinates.Tag = "S"
        Me.cmdOrdinates.ToolTipText = "Data on spectral ordinates"
        '
        'cmdSeismicity
        '
        Me.cmdSeismicity.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSeismicity.Image = My.Resources.Resources.Image4
        Me.cmdSeismicity.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSeismicity.Name = "cmdSeismicity"
        Me.cmdSeismicity.Size = New System.Drawing.Size(23, 22)
        Me.cmdSeismicity.Tag = "O"
        Me.cmdSeismicity.ToolTipText = "Seismicity data"
        '
        'cmdAttenuation
        '
        Me.cmdAttenuation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAttenuation.Image = My.Resources.Resources.Image8
        Me.cmdAttenuation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAttenuation.Name = "cmdAttenuation"
        Me.cmdAttenuation.Size = New System.Drawing.Size(23, 22)
        Me.cmdAttenuation.Tag = "O"
        Me.cmdAttenuation.ToolTipText = "Attenuation data"
        '
        'cmdGlobal
        '
        Me.cmdGlobal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdGlobal.Image = My.Resources.Resources.Image7
        Me.cmdGlobal.ImageTransparentColor = System.Drawing.Color.White
        Me.cmdGlobal.Name = "cmdGlobal"
        Me.cmdGlobal.Size = New System.Drawing.Size(23, 22)
        Me.cmdGlobal.Tag = "S"
        Me.cmdGlobal.ToolTipText = "Global parameters"
        '
        'cmdSummary
        '
        Me.cmdSummary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSummary.Image = My.Resources.Resources.Image10
        Me.cmdSummary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSummary.Name = "cmdSummary"
        Me.cmdSummary.Size = New System.Drawing.Size(23, 22)
        Me.cmdSummary.Tag = "O"
        Me.cmdSummary.ToolTipText = "Summary of data"
        '
        'cmdGMPE
        '
        Me.cmdGMPE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdGMPE.Image = My.Resources.Resources.GMPE1
        Me.cmdGMPE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdGMPE.Name = "cmdGMPE"
        Me.cmdGMPE.Size = New System.Drawing.Size(23, 22)
        Me.cmdGMPE.Tag = "O"
        Me.cmdGMPE.Text = "ToolStripButton1"
        Me.cmdGMPE.ToolTipText = "GMPE viewer"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdValidate
        '
        Me.cmdValidate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdValidate.Image = My.Resources.Resources.Image25
        Me.cmdValidate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdValidate.Name = "cmdValidate"
        Me.cmdValidate.Size = New System.Drawing.Size(23, 22)
        Me.cmdValidate.Tag = "S"
        Me.cmdValidate.Text = "Validate data and start execution"
        '
        'cmdCatalogo
        '
        Me.cmdCatalogo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCatalogo.Image = My.Resources.Resources.Catálogo
        Me.cmdCatalogo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCatalogo.Name = "cmdCatalogo"
        Me.cmdCatalogo.Size = New System.Drawing.Size(23, 22)
        Me.cmdCatalogo.Tag = "S"
        Me.cmdCatalogo.Text = "ToolStripButton1"
        Me.cmdCatalogo.ToolTipText = "Compute maps from a catalog of events"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'cmdHazard
        '
        Me.cmdHazard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHazard.Image = My.Resources.Resources.Image24
        Me.cmdHazard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHazard.Name = "cmdHazard"
        Me.cmdHazard.Size = New System.Drawing.Size(23, 22)
        Me.cmdHazard.Tag = "O"
        Me.cmdHazard.ToolTipText = "See hazard maps"
        '
        'cmdDesagregar
        '
        Me.cmdDesagregar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDesagregar.Image = My.Resources.Resources.Desagrega
        Me.cmdDesagregar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDesagregar.Name = "cmdDesagregar"
        Me.cmdDesagregar.Size = New System.Drawing.Size(23, 22)
        Me.cmdDesagregar.Tag = "O"
        Me.cmdDesagregar.Text = "ToolStripButton1"
        Me.cmdDesagregar.ToolTipText = "Show disaggregation chart"
        '
        'cmdCapra
        '
        Me.cmdCapra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCapra.Image = My.Resources.Resources.LogoCapraChico
        Me.cmdCapra.ImageTransparentColor = System.Drawing.Color.White
        Me.cmdCapra.Name = "cmdCapra"
        Me.cmdCapra.Size = New System.Drawing.Size(23, 22)
        Me.cmdCapra.Tag = "O"
        Me.cmdCapra.Text = "ToolStripButton1"
        Me.cmdCapra.ToolTipText = "CAPRA seismic scenario generation"
        '
        'cmdHelp
        '
        Me.cmdHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(23, 22)
        Me.cmdHelp.Tag = "S"
        Me.cmdHelp.Text = "Ay&uda"
        Me.cmdHelp.ToolTipText = "Help"
        '
        'ImLOGO
        '
        Me.ImLOGO.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImLOGO.Image = CType(resources.GetObject("ImLOGO.Image"), System.Drawing.Image)
        Me.ImLOGO.Location = New System.Drawing.Point(40, 127)
        Me.ImLOGO.Margin = New System.Windows.Forms.Padding(4)
        Me.ImLOGO.Name = "ImLOGO"
        Me.ImLOGO.Size = New System.Drawing.Size(772, 447)
        Me.ImLOGO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImLOGO.TabIndex = 4
        Me.ImLOGO.TabStop = False
        '
        'frmBas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(847, 622)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ImLOGO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(-625, -147)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmBas"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CRISIS 2007"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.ImLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents cmdOpen As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdSave As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmdMap As System.Windows.Forms.ToolStripButton
	Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmdGrid As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdGeometry As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdSeismicity As System.Windows.Forms.ToolStripButton
	Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmdHelp As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdAttenuation As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdOrdinates As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdGlobal As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdSummary As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdValidate As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdHazard As System.Windows.Forms.ToolStripButton
	Friend WithEvents cmdDesagregar As System.Windows.Forms.ToolStripButton
	Friend WithEvents mnuDisaggregationCharts As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSeismicity As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSummary As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuOutputFiles As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmdOpenBatch As System.Windows.Forms.ToolStripButton
	Friend WithEvents mnuOpenBatch As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdCapra As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdCatalogo As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdGMPE As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnLeeXML As System.Windows.Forms.ToolStripButton
End Class

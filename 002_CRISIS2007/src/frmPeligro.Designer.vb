<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPeligro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPeligro))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Guardar = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.Draw = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ZoomMas = New System.Windows.Forms.ToolStripButton
        Me.ZoomOut = New System.Windows.Forms.ToolStripButton
        Me.ZoomSquare = New System.Windows.Forms.ToolStripButton
        Me.QuitaZoom = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdFixedIntensity = New System.Windows.Forms.ToolStripButton
        Me.cmdFixedReturnPeriod = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ComboPeriodos = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.txtRP = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.txtFI = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.ComboCity = New System.Windows.Forms.ToolStripComboBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.GroupErrores = New System.Windows.Forms.GroupBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.lblEstado = New System.Windows.Forms.Label
        Me.Picture2 = New System.Windows.Forms.PictureBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkCities = New System.Windows.Forms.CheckBox
        Me.chkSources = New System.Windows.Forms.CheckBox
        Me.chkMap = New System.Windows.Forms.CheckBox
        Me.chkGrid = New System.Windows.Forms.CheckBox
        Me.lblWarning = New System.Windows.Forms.Label
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.txtZmax = New System.Windows.Forms.TextBox
        Me.txtZmin = New System.Windows.Forms.TextBox
        Me.chkAutoScale = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.ToolStrip1.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupErrores.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Guardar, Me.toolStripSeparator, Me.Draw, Me.ToolStripSeparator2, Me.ZoomMas, Me.ZoomOut, Me.ZoomSquare, Me.QuitaZoom, Me.toolStripSeparator1, Me.cmdFixedIntensity, Me.cmdFixedReturnPeriod, Me.ToolStripSeparator5, Me.ToolStripLabel2, Me.ComboPeriodos, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.txtRP, Me.ToolStripSeparator4, Me.ToolStripLabel4, Me.txtFI, Me.ToolStripSeparator8, Me.ToolStripLabel3, Me.ComboCity})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1028, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Guardar
        '
        Me.Guardar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Guardar.Image = CType(resources.GetObject("Guardar.Image"), System.Drawing.Image)
        Me.Guardar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Guardar.Name = "Guardar"
        Me.Guardar.Size = New System.Drawing.Size(23, 22)
        Me.Guardar.Text = "&Guardar"
        Me.Guardar.ToolTipText = "Save map in different formats"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'Draw
        '
        Me.Draw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Draw.Image = CType(resources.GetObject("Draw.Image"), System.Drawing.Image)
        Me.Draw.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Draw.Name = "Draw"
        Me.Draw.Size = New System.Drawing.Size(23, 22)
        Me.Draw.Text = "Cort&ar"
        Me.Draw.ToolTipText = "Draw map with selected options"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomMas
        '
        Me.ZoomMas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomMas.Image = CType(resources.GetObject("ZoomMas.Image"), System.Drawing.Image)
        Me.ZoomMas.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ZoomMas.Name = "ZoomMas"
        Me.ZoomMas.Size = New System.Drawing.Size(23, 22)
        Me.ZoomMas.Text = "&Copiar"
        Me.ZoomMas.ToolTipText = "Zoom In"
        '
        'ZoomOut
        '
        Me.ZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomOut.Image = CType(resources.GetObject("ZoomOut.Image"), System.Drawing.Image)
        Me.ZoomOut.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ZoomOut.Name = "ZoomOut"
        Me.ZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.ZoomOut.Text = "&Pegar"
        Me.ZoomOut.ToolTipText = "Zoom Out"
        '
        'ZoomSquare
        '
        Me.ZoomSquare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomSquare.Image = My.Resources.Resources.ZoomCuadro
        Me.ZoomSquare.ImageTransparentColor = System.Drawing.Color.Silver
        Me.ZoomSquare.Name = "ZoomSquare"
        Me.ZoomSquare.Size = New System.Drawing.Size(23, 22)
        Me.ZoomSquare.Text = "ToolStripButton1"
        Me.ZoomSquare.ToolTipText = "Zoom to region"
        '
        'QuitaZoom
        '
        Me.QuitaZoom.Checked = True
        Me.QuitaZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.QuitaZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuitaZoom.Image = CType(resources.GetObject("QuitaZoom.Image"), System.Drawing.Image)
        Me.QuitaZoom.ImageTransparentColor = System.Drawing.Color.Silver
        Me.QuitaZoom.Name = "QuitaZoom"
        Me.QuitaZoom.Size = New System.Drawing.Size(23, 22)
        Me.QuitaZoom.ToolTipText = "Selection tool"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdFixedIntensity
        '
        Me.cmdFixedIntensity.Checked = True
        Me.cmdFixedIntensity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cmdFixedIntensity.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFixedIntensity.Image = CType(resources.GetObject("cmdFixedIntensity.Image"), System.Drawing.Image)
        Me.cmdFixedIntensity.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmdFixedIntensity.Name = "cmdFixedIntensity"
        Me.cmdFixedIntensity.Size = New System.Drawing.Size(23, 22)
        Me.cmdFixedIntensity.Text = "Maps for fixed intensity"
        '
        'cmdFixedReturnPeriod
        '
        Me.cmdFixedReturnPeriod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFixedReturnPeriod.Image = CType(resources.GetObject("cmdFixedReturnPeriod.Image"), System.Drawing.Image)
        Me.cmdFixedReturnPeriod.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmdFixedReturnPeriod.Name = "cmdFixedReturnPeriod"
        Me.cmdFixedReturnPeriod.Size = New System.Drawing.Size(23, 22)
        Me.cmdFixedReturnPeriod.Text = "ToolStripButton1"
        Me.cmdFixedReturnPeriod.ToolTipText = "Maps for fixed return period"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripLabel2.Text = "Intensity"
        Me.ToolStripLabel2.ToolTipText = "Select an intensity measure"
        '
        'ComboPeriodos
        '
        Me.ComboPeriodos.Name = "ComboPeriodos"
        Me.ComboPeriodos.Size = New System.Drawing.Size(92, 25)
        Me.ComboPeriodos.ToolTipText = "Select intensity measure"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(82, 22)
        Me.ToolStripLabel1.Text = "Return period:"
        Me.ToolStripLabel1.ToolTipText = "Give a fixed return period to draw a map of intenisties associated to this return" & _
            " period"
        '
        'txtRP
        '
        Me.txtRP.Name = "txtRP"
        Me.txtRP.Size = New System.Drawing.Size(76, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(82, 22)
        Me.ToolStripLabel4.Text = "Fixed intensity"
        Me.ToolStripLabel4.ToolTipText = "Give a fixed intensity to draw map of return periods associated to this intensity" & _
            " value"
        '
        'txtFI
        '
        Me.txtFI.Name = "txtFI"
        Me.txtFI.Size = New System.Drawing.Size(76, 25)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(60, 22)
        Me.ToolStripLabel3.Text = "Select city"
        Me.ToolStripLabel3.ToolTipText = "Select a city of the list to see its hazard curve"
        '
        'ComboCity
        '
        Me.ComboCity.Name = "ComboCity"
        Me.ComboCity.Size = New System.Drawing.Size(120, 25)
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Location = New System.Drawing.Point(9, 55)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(2)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(880, 513)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = False
        '
        'GroupErrores
        '
        Me.GroupErrores.Controls.Add(Me.List1)
        Me.GroupErrores.Location = New System.Drawing.Point(250, 152)
        Me.GroupErrores.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupErrores.Name = "GroupErrores"
        Me.GroupErrores.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupErrores.Size = New System.Drawing.Size(401, 214)
        Me.GroupErrores.TabIndex = 3
        Me.GroupErrores.TabStop = False
        Me.GroupErrores.Text = "The following errors were found:"
        Me.GroupErrores.Visible = False
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.HorizontalScrollbar = True
        Me.List1.Location = New System.Drawing.Point(4, 17)
        Me.List1.Margin = New System.Windows.Forms.Padding(2)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(391, 121)
        Me.List1.TabIndex = 3
        '
        'lblEstado
        '
        Me.lblEstado.BackColor = System.Drawing.SystemColors.Info
        Me.lblEstado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEstado.ForeColor = System.Drawing.Color.Purple
        Me.lblEstado.Location = New System.Drawing.Point(618, 31)
        Me.lblEstado.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(271, 18)
        Me.lblEstado.TabIndex = 4
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Picture2
        '
        Me.Picture2.Location = New System.Drawing.Point(907, 252)
        Me.Picture2.Margin = New System.Windows.Forms.Padding(2)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(109, 293)
        Me.Picture2.TabIndex = 5
        Me.Picture2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCities)
        Me.GroupBox1.Controls.Add(Me.chkSources)
        Me.GroupBox1.Controls.Add(Me.chkMap)
        Me.GroupBox1.Controls.Add(Me.chkGrid)
        Me.GroupBox1.Location = New System.Drawing.Point(907, 55)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(109, 139)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Draw options"
        '
        'chkCities
        '
        Me.chkCities.AutoSize = True
        Me.chkCities.Checked = True
        Me.chkCities.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCities.Location = New System.Drawing.Point(16, 107)
        Me.chkCities.Name = "chkCities"
        Me.chkCities.Size = New System.Drawing.Size(51, 17)
        Me.chkCities.TabIndex = 12
        Me.chkCities.Text = "Cities"
        Me.chkCities.UseVisualStyleBackColor = True
        '
        'chkSources
        '
        Me.chkSources.AutoSize = True
        Me.chkSources.Checked = True
        Me.chkSources.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSources.Location = New System.Drawing.Point(16, 80)
        Me.chkSources.Name = "chkSources"
        Me.chkSources.Size = New System.Drawing.Size(65, 17)
        Me.chkSources.TabIndex = 11
        Me.chkSources.Text = "Sources"
        Me.chkSources.UseVisualStyleBackColor = True
        '
        'chkMap
        '
        Me.chkMap.AutoSize = True
        Me.chkMap.Checked = True
        Me.chkMap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMap.Location = New System.Drawing.Point(16, 53)
        Me.chkMap.Name = "chkMap"
        Me.chkMap.Size = New System.Drawing.Size(47, 17)
        Me.chkMap.TabIndex = 10
        Me.chkMap.Text = "Map"
        Me.chkMap.UseVisualStyleBackColor = True
        '
        'chkGrid
        '
        Me.chkGrid.AutoSize = True
        Me.chkGrid.Checked = True
        Me.chkGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGrid.Location = New System.Drawing.Point(16, 26)
        Me.chkGrid.Name = "chkGrid"
        Me.chkGrid.Size = New System.Drawing.Size(45, 17)
        Me.chkGrid.TabIndex = 9
        Me.chkGrid.Text = "Grid"
        Me.chkGrid.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.AutoSize = True
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(12, 33)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(39, 13)
        Me.lblWarning.TabIndex = 10
        Me.lblWarning.Text = "Label1"
        '
        'txtZmax
        '
        Me.txtZmax.Location = New System.Drawing.Point(907, 228)
        Me.txtZmax.Name = "txtZmax"
        Me.txtZmax.Size = New System.Drawing.Size(109, 20)
        Me.txtZmax.TabIndex = 11
        '
        'txtZmin
        '
        Me.txtZmin.Location = New System.Drawing.Point(907, 548)
        Me.txtZmin.Name = "txtZmin"
        Me.txtZmin.Size = New System.Drawing.Size(109, 20)
        Me.txtZmin.TabIndex = 12
        '
        'chkAutoScale
        '
        Me.chkAutoScale.AutoSize = True
        Me.chkAutoScale.Checked = True
        Me.chkAutoScale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoScale.Location = New System.Drawing.Point(928, 206)
        Me.chkAutoScale.Name = "chkAutoScale"
        Me.chkAutoScale.Size = New System.Drawing.Size(73, 17)
        Me.chkAutoScale.TabIndex = 13
        Me.chkAutoScale.Text = "Autoscale"
        Me.chkAutoScale.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 573)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(879, 10)
        Me.ProgressBar1.TabIndex = 14
        '
        'frmPeligro
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1028, 593)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.chkAutoScale)
        Me.Controls.Add(Me.txtZmin)
        Me.Controls.Add(Me.txtZmax)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupErrores)
        Me.Controls.Add(Me.Picture1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPeligro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPeligro"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupErrores.ResumeLayout(False)
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Guardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Draw As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomMas As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomSquare As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ComboPeriodos As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtRP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ComboCity As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupErrores As System.Windows.Forms.GroupBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtFI As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdFixedIntensity As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdFixedReturnPeriod As System.Windows.Forms.ToolStripButton
    Friend WithEvents Picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents QuitaZoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSources As System.Windows.Forms.CheckBox
    Friend WithEvents chkMap As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrid As System.Windows.Forms.CheckBox
    Friend WithEvents chkCities As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents txtZmax As System.Windows.Forms.TextBox
    Friend WithEvents txtZmin As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class

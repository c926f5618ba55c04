<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModelosOcurrencia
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
	Public WithEvents vsCROLL1 As System.Windows.Forms.HScrollBar
	Public WithEvents txtname As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents txtregactiva As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Checkmap As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents piccaracter As System.Windows.Forms.PictureBox
    Public WithEvents picpoisson As System.Windows.Forms.PictureBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.piccaracter = New System.Windows.Forms.PictureBox
		Me.picpoisson = New System.Windows.Forms.PictureBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.vsCROLL1 = New System.Windows.Forms.HScrollBar
		Me.txtname = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.txtregactiva = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Command1 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Checkmap = New System.Windows.Forms.CheckBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
        CType(Me.piccaracter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picpoisson, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.piccaracter.BackColor = System.Drawing.SystemColors.Info
		Me.piccaracter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.piccaracter.Cursor = System.Windows.Forms.Cursors.Default
		Me.piccaracter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.piccaracter.Location = New System.Drawing.Point(184, 226)
		Me.piccaracter.Name = "piccaracter"
		Me.piccaracter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.piccaracter.Size = New System.Drawing.Size(433, 209)
		Me.piccaracter.TabIndex = 5
		Me.piccaracter.TabStop = False
		Me.ToolTip1.SetToolTip(Me.piccaracter, "Seismic sources with characteristic model")
		Me.picpoisson.BackColor = System.Drawing.SystemColors.Info
		Me.picpoisson.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picpoisson.Cursor = System.Windows.Forms.Cursors.Default
		Me.picpoisson.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picpoisson.Location = New System.Drawing.Point(184, 2)
		Me.picpoisson.Name = "picpoisson"
		Me.picpoisson.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picpoisson.Size = New System.Drawing.Size(433, 209)
		Me.picpoisson.TabIndex = 0
		Me.picpoisson.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picpoisson, "Seismic sources with Poisson model")
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.vsCROLL1)
		Me.Frame2.Controls.Add(Me.txtname)
		Me.Frame2.Controls.Add(Me.Label8)
		Me.Frame2.Controls.Add(Me.txtregactiva)
		Me.Frame2.Controls.Add(Me.Label7)
		Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Frame2.Location = New System.Drawing.Point(3, 88)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(178, 105)
		Me.Frame2.TabIndex = 12
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Active seismic source"
		Me.vsCROLL1.Cursor = System.Windows.Forms.Cursors.Default
		Me.vsCROLL1.LargeChange = 5
		Me.vsCROLL1.Location = New System.Drawing.Point(39, 32)
		Me.vsCROLL1.Maximum = 32771
		Me.vsCROLL1.Name = "vsCROLL1"
		Me.vsCROLL1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.vsCROLL1.Size = New System.Drawing.Size(57, 17)
		Me.vsCROLL1.TabIndex = 1
		Me.vsCROLL1.TabStop = True
		Me.txtname.BackColor = System.Drawing.SystemColors.Info
		Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtname.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtname.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtname.Location = New System.Drawing.Point(5, 80)
		Me.txtname.Name = "txtname"
		Me.txtname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtname.Size = New System.Drawing.Size(165, 17)
		Me.txtname.TabIndex = 9
		Me.txtname.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label8.Location = New System.Drawing.Point(8, 64)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(81, 17)
		Me.Label8.TabIndex = 10
		Me.Label8.Text = "Source name"
		Me.txtregactiva.BackColor = System.Drawing.SystemColors.Info
		Me.txtregactiva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtregactiva.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtregactiva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtregactiva.Location = New System.Drawing.Point(7, 32)
		Me.txtregactiva.Name = "txtregactiva"
		Me.txtregactiva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtregactiva.Size = New System.Drawing.Size(33, 17)
		Me.txtregactiva.TabIndex = 11
		Me.txtregactiva.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label7.Location = New System.Drawing.Point(8, 16)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(81, 17)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "Source number"
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(66, 410)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(57, 25)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "Exit"
		Me.Command1.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Checkmap)
		Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Frame1.Location = New System.Drawing.Point(42, 340)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(105, 49)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Draw option"
		Me.Checkmap.BackColor = System.Drawing.SystemColors.Control
		Me.Checkmap.Cursor = System.Windows.Forms.Cursors.Default
		Me.Checkmap.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Checkmap.Location = New System.Drawing.Point(24, 16)
		Me.Checkmap.Name = "Checkmap"
		Me.Checkmap.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Checkmap.Size = New System.Drawing.Size(49, 25)
		Me.Checkmap.TabIndex = 2
		Me.Checkmap.Text = "Map"
		Me.Checkmap.UseVisualStyleBackColor = False
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(567, 435)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(54, 13)
		Me.Label6.TabIndex = 17
		Me.Label6.Text = "Longitude"
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(567, 213)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(54, 13)
		Me.Label5.TabIndex = 16
		Me.Label5.Text = "Longitude"
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(132, 296)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(45, 13)
		Me.Label4.TabIndex = 15
		Me.Label4.Text = "Latitude"
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(132, 64)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(45, 13)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "Latitude"
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Window
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label3.Location = New System.Drawing.Point(10, 226)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(165, 15)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "Sources with characterstic model"
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Window
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label1.Location = New System.Drawing.Point(32, 2)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(141, 15)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "Sources with Poisson model"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(625, 453)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.piccaracter)
		Me.Controls.Add(Me.picpoisson)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(85, 53)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmModelosOcurrencia"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "OCCURRENCE MODELS                                                                                              CRISIS 98.1"
        CType(Me.piccaracter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picpoisson, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class

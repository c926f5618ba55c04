<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcome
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
	Public WithEvents Listtip As System.Windows.Forms.ListBox
	Public WithEvents Cmdinitial As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents FRMRevision1 As System.Windows.Forms.GroupBox
	Public WithEvents Cmdexit As System.Windows.Forms.Button
	Public WithEvents lblNombre As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lbltip As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcome))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Listtip = New System.Windows.Forms.ListBox
		Me.Cmdinitial = New System.Windows.Forms.Button
		Me.FRMRevision1 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.Cmdexit = New System.Windows.Forms.Button
		Me.lblNombre = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Image2 = New System.Windows.Forms.PictureBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.lbltip = New System.Windows.Forms.Label
		Me.FRMRevision1.SuspendLayout()
		CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label6.Location = New System.Drawing.Point(34, 53)
		Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(52, 13)
		Me.Label6.TabIndex = 9
		Me.Label6.Text = "A. Torres"
		Me.ToolTip1.SetToolTip(Me.Label6, "atorres@mail.example")
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label3.Location = New System.Drawing.Point(34, 33)
		Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(53, 13)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "M. Lopez "
		Me.ToolTip1.SetToolTip(Me.Label3, "mlopez@mail.example")
		'
		'Listtip
		'
		Me.Listtip.BackColor = System.Drawing.SystemColors.Window
		Me.Listtip.Cursor = System.Windows.Forms.Cursors.Default
		Me.Listtip.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Listtip.Location = New System.Drawing.Point(23, 226)
		Me.Listtip.Margin = New System.Windows.Forms.Padding(2)
		Me.Listtip.Name = "Listtip"
		Me.Listtip.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Listtip.Size = New System.Drawing.Size(398, 121)
		Me.Listtip.TabIndex = 3
		'
		'Cmdinitial
		'
		Me.Cmdinitial.AutoSize = True
		Me.Cmdinitial.BackColor = System.Drawing.SystemColors.Control
		Me.Cmdinitial.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmdinitial.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmdinitial.Location = New System.Drawing.Point(253, 188)
		Me.Cmdinitial.Margin = New System.Windows.Forms.Padding(2)
		Me.Cmdinitial.Name = "Cmdinitial"
		Me.Cmdinitial.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmdinitial.Size = New System.Drawing.Size(81, 27)
		Me.Cmdinitial.TabIndex = 0
		Me.Cmdinitial.Text = "Initial Tips"
		Me.Cmdinitial.UseVisualStyleBackColor = False
		'
		'FRMRevision1
		'
		Me.FRMRevision1.BackColor = System.Drawing.SystemColors.Control
		Me.FRMRevision1.Controls.Add(Me.Label6)
		Me.FRMRevision1.Controls.Add(Me.Label5)
		Me.FRMRevision1.Controls.Add(Me.Label3)
		Me.FRMRevision1.ForeColor = System.Drawing.Color.RoyalBlue
		Me.FRMRevision1.Location = New System.Drawing.Point(254, 62)
		Me.FRMRevision1.Margin = New System.Windows.Forms.Padding(2)
		Me.FRMRevision1.Name = "FRMRevision1"
		Me.FRMRevision1.Padding = New System.Windows.Forms.Padding(2)
		Me.FRMRevision1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRMRevision1.Size = New System.Drawing.Size(150, 107)
		Me.FRMRevision1.TabIndex = 6
		Me.FRMRevision1.TabStop = False
		Me.FRMRevision1.Text = "Written by:"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label5.Location = New System.Drawing.Point(34, 74)
		Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(60, 13)
		Me.Label5.TabIndex = 8
		Me.Label5.Text = "J. Mendez"
		'
		'Cmdexit
		'
		Me.Cmdexit.AutoSize = True
		Me.Cmdexit.BackColor = System.Drawing.SystemColors.Control
		Me.Cmdexit.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmdexit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmdexit.Location = New System.Drawing.Point(342, 188)
		Me.Cmdexit.Margin = New System.Windows.Forms.Padding(2)
		Me.Cmdexit.Name = "Cmdexit"
		Me.Cmdexit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmdexit.Size = New System.Drawing.Size(62, 27)
		Me.Cmdexit.TabIndex = 2
		Me.Cmdexit.Text = "OK"
		Me.Cmdexit.UseVisualStyleBackColor = False
		'
		'lblNombre
		'
		Me.lblNombre.BackColor = System.Drawing.SystemColors.Control
		Me.lblNombre.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNombre.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNombre.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblNombre.Location = New System.Drawing.Point(11, 3)
		Me.lblNombre.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblNombre.Name = "lblNombre"
		Me.lblNombre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNombre.Size = New System.Drawing.Size(433, 22)
		Me.lblNombre.TabIndex = 12
		Me.lblNombre.Text = "CRISIS2007 NET Ver 3.2.0"
		Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label7.Location = New System.Drawing.Point(103, 33)
		Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(249, 13)
		Me.Label7.TabIndex = 11
		Me.Label7.Text = "PROGRAM FOR COMPUTING SEISMIC HAZARD"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Image2
		'
		Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
		Me.Image2.Location = New System.Drawing.Point(26, 62)
		Me.Image2.Margin = New System.Windows.Forms.Padding(2)
		Me.Image2.Name = "Image2"
		Me.Image2.Size = New System.Drawing.Size(137, 88)
		Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Image2.TabIndex = 13
		Me.Image2.TabStop = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(41, 152)
		Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(107, 13)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "www.institute.example"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(14, 254)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(0, 13)
		Me.Label2.TabIndex = 5
		'
		'lbltip
		'
		Me.lbltip.BackColor = System.Drawing.SystemColors.Control
		Me.lbltip.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbltip.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbltip.Location = New System.Drawing.Point(23, 172)
		Me.lbltip.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lbltip.Name = "lbltip"
		Me.lbltip.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbltip.Size = New System.Drawing.Size(174, 43)
		Me.lbltip.TabIndex = 4
		Me.lbltip.Text = "New user: please choose the Initial Tips button."
		'
		'frmWelcome
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(447, 385)
		Me.ControlBox = False
		Me.Controls.Add(Me.Listtip)
		Me.Controls.Add(Me.Cmdinitial)
		Me.Controls.Add(Me.FRMRevision1)
		Me.Controls.Add(Me.Cmdexit)
		Me.Controls.Add(Me.lblNombre)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Image2)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lbltip)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(4, 24)
		Me.Margin = New System.Windows.Forms.Padding(2)
		Me.Name = "frmWelcome"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Initial tip"
		Me.FRMRevision1.ResumeLayout(False)
		Me.FRMRevision1.PerformLayout()
		CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class

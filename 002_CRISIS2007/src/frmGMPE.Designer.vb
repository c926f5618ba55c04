<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGMPE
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
        Dim Label13 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Distance = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Truncation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Draw = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.MiColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.picAtt = New System.Windows.Forms.PictureBox
        Me.txtDepth = New System.Windows.Forms.TextBox
        Me.numIt = New System.Windows.Forms.NumericUpDown
        Me.txtMag = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPercentile = New System.Windows.Forms.TextBox
        Me.txtDist = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optMag = New System.Windows.Forms.RadioButton
        Me.optCurve = New System.Windows.Forms.RadioButton
        Me.optSpectrum = New System.Windows.Forms.RadioButton
        Me.lblWarning = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdDraw = New System.Windows.Forms.Button
        Me.chkLogY = New System.Windows.Forms.CheckBox
        Me.chkLogX = New System.Windows.Forms.CheckBox
        Label13 = New System.Windows.Forms.Label
        Label4 = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAtt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.ForeColor = System.Drawing.Color.Black
        Label13.Location = New System.Drawing.Point(8, 100)
        Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(74, 13)
        Label13.TabIndex = 81
        Label13.Text = "No. spect. ord"
        Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.ForeColor = System.Drawing.Color.Black
        Label4.Location = New System.Drawing.Point(8, 75)
        Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(73, 13)
        Label4.TabIndex = 80
        Label4.Text = "Distance (Km)"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.ForeColor = System.Drawing.Color.Black
        Label1.Location = New System.Drawing.Point(8, 50)
        Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(60, 13)
        Label1.TabIndex = 82
        Label1.Text = "Depth (Km)"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.ForeColor = System.Drawing.Color.Black
        Label2.Location = New System.Drawing.Point(8, 125)
        Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(54, 13)
        Label2.TabIndex = 81
        Label2.Text = "Percentile"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.ForeColor = System.Drawing.Color.Black
        Label3.Location = New System.Drawing.Point(8, 24)
        Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(57, 13)
        Label3.TabIndex = 80
        Label3.Text = "Magnitude"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Nombre, Me.Distance, Me.Truncation, Me.Draw, Me.MiColor})
        Me.DataGridView1.Location = New System.Drawing.Point(9, 38)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(614, 126)
        Me.DataGridView1.TabIndex = 0
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 43
        '
        'Nombre
        '
        Me.Nombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Nombre.HeaderText = "Name"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        '
        'Distance
        '
        Me.Distance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Distance.HeaderText = "Distance"
        Me.Distance.Name = "Distance"
        Me.Distance.ReadOnly = True
        Me.Distance.Width = 74
        '
        'Truncation
        '
        Me.Truncation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Truncation.HeaderText = "Truncation"
        Me.Truncation.Name = "Truncation"
        Me.Truncation.ReadOnly = True
        Me.Truncation.Width = 83
        '
        'Draw
        '
        Me.Draw.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Draw.HeaderText = "Draw"
        Me.Draw.Name = "Draw"
        Me.Draw.Width = 38
        '
        'MiColor
        '
        Me.MiColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.MiColor.HeaderText = "C"
        Me.MiColor.Name = "MiColor"
        Me.MiColor.ReadOnly = True
        Me.MiColor.Width = 39
        '
        'picAtt
        '
        Me.picAtt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picAtt.Location = New System.Drawing.Point(299, 180)
        Me.picAtt.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.picAtt.Name = "picAtt"
        Me.picAtt.Size = New System.Drawing.Size(324, 314)
        Me.picAtt.TabIndex = 1
        Me.picAtt.TabStop = False
        '
        'txtDepth
        '
        Me.txtDepth.BackColor = System.Drawing.SystemColors.Info
        Me.txtDepth.Location = New System.Drawing.Point(81, 47)
        Me.txtDepth.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtDepth.Name = "txtDepth"
        Me.txtDepth.Size = New System.Drawing.Size(41, 20)
        Me.txtDepth.TabIndex = 85
        Me.txtDepth.Text = "15"
        Me.txtDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'numIt
        '
        Me.numIt.BackColor = System.Drawing.SystemColors.Info
        Me.numIt.Enabled = False
        Me.numIt.Location = New System.Drawing.Point(81, 98)
        Me.numIt.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.numIt.Name = "numIt"
        Me.numIt.ReadOnly = True
        Me.numIt.Size = New System.Drawing.Size(40, 20)
        Me.numIt.TabIndex = 84
        Me.numIt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMag
        '
        Me.txtMag.BackColor = System.Drawing.SystemColors.Info
        Me.txtMag.Location = New System.Drawing.Point(81, 22)
        Me.txtMag.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtMag.Name = "txtMag"
        Me.txtMag.Size = New System.Drawing.Size(41, 20)
        Me.txtMag.TabIndex = 83
        Me.txtMag.Text = "7"
        Me.txtMag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtDepth)
        Me.GroupBox2.Controls.Add(Me.txtPercentile)
        Me.GroupBox2.Controls.Add(Me.txtMag)
        Me.GroupBox2.Controls.Add(Me.numIt)
        Me.GroupBox2.Controls.Add(Label4)
        Me.GroupBox2.Controls.Add(Me.txtDist)
        Me.GroupBox2.Controls.Add(Label1)
        Me.GroupBox2.Controls.Add(Label13)
        Me.GroupBox2.Controls.Add(Label2)
        Me.GroupBox2.Controls.Add(Label3)
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(18, 176)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(136, 155)
        Me.GroupBox2.TabIndex = 80
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "General"
        '
        'txtPercentile
        '
        Me.txtPercentile.BackColor = System.Drawing.SystemColors.Info
        Me.txtPercentile.Location = New System.Drawing.Point(81, 123)
        Me.txtPercentile.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtPercentile.Name = "txtPercentile"
        Me.txtPercentile.Size = New System.Drawing.Size(41, 20)
        Me.txtPercentile.TabIndex = 86
        Me.txtPercentile.Text = "50"
        Me.txtPercentile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDist
        '
        Me.txtDist.BackColor = System.Drawing.SystemColors.Info
        Me.txtDist.Location = New System.Drawing.Point(81, 72)
        Me.txtDist.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtDist.Name = "txtDist"
        Me.txtDist.Size = New System.Drawing.Size(41, 20)
        Me.txtDist.TabIndex = 83
        Me.txtDist.Text = "50"
        Me.txtDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.optMag)
        Me.GroupBox1.Controls.Add(Me.optCurve)
        Me.GroupBox1.Controls.Add(Me.optSpectrum)
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(160, 176)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(129, 155)
        Me.GroupBox1.TabIndex = 81
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of graph"
        '
        'optMag
        '
        Me.optMag.AutoSize = True
        Me.optMag.ForeColor = System.Drawing.Color.Black
        Me.optMag.Location = New System.Drawing.Point(11, 121)
        Me.optMag.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optMag.Name = "optMag"
        Me.optMag.Size = New System.Drawing.Size(52, 14)
        Me.optMag.TabIndex = 2
        Me.optMag.Text = "M scaling"
        Me.optMag.UseVisualStyleBackColor = True
        '
        'optCurve
        '
        Me.optCurve.AutoSize = True
        Me.optCurve.ForeColor = System.Drawing.Color.Black
        Me.optCurve.Location = New System.Drawing.Point(10, 74)
        Me.optCurve.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optCurve.Name = "optCurve"
        Me.optCurve.Size = New System.Drawing.Size(82, 14)
        Me.optCurve.TabIndex = 1
        Me.optCurve.Text = "Attenuation curve"
        Me.optCurve.UseVisualStyleBackColor = True
        '
        'optSpectrum
        '
        Me.optSpectrum.AutoSize = True
        Me.optSpectrum.Checked = True
        Me.optSpectrum.ForeColor = System.Drawing.Color.Black
        Me.optSpectrum.Location = New System.Drawing.Point(10, 31)
        Me.optSpectrum.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optSpectrum.Name = "optSpectrum"
        Me.optSpectrum.Size = New System.Drawing.Size(52, 14)
        Me.optSpectrum.TabIndex = 0
        Me.optSpectrum.TabStop = True
        Me.optSpectrum.Text = "Spectrum"
        Me.optSpectrum.UseVisualStyleBackColor = True
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(297, 496)
        Me.lblWarning.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(326, 15)
        Me.lblWarning.TabIndex = 82
        Me.lblWarning.Text = "Label5"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(568, 10)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(56, 23)
        Me.cmdExit.TabIndex = 83
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdDraw
        '
        Me.cmdDraw.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDraw.Location = New System.Drawing.Point(508, 9)
        Me.cmdDraw.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdDraw.Name = "cmdDraw"
        Me.cmdDraw.Size = New System.Drawing.Size(56, 23)
        Me.cmdDraw.TabIndex = 84
        Me.cmdDraw.Text = "Draw"
        Me.cmdDraw.UseVisualStyleBackColor = True
        '
        'chkLogY
        '
        Me.chkLogY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLogY.AutoSize = True
        Me.chkLogY.Location = New System.Drawing.Point(299, 179)
        Me.chkLogY.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkLogY.Name = "chkLogY"
        Me.chkLogY.Size = New System.Drawing.Size(15, 14)
        Me.chkLogY.TabIndex = 85
        Me.chkLogY.UseVisualStyleBackColor = True
        '
        'chkLogX
        '
        Me.chkLogX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLogX.AutoSize = True
        Me.chkLogX.Location = New System.Drawing.Point(609, 480)
        Me.chkLogX.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkLogX.Name = "chkLogX"
        Me.chkLogX.Size = New System.Drawing.Size(15, 14)
        Me.chkLogX.TabIndex = 86
        Me.chkLogX.UseVisualStyleBackColor = True
        '
        'frmGMPE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 518)
        Me.Controls.Add(Me.chkLogX)
        Me.Controls.Add(Me.chkLogY)
        Me.Controls.Add(Me.cmdDraw)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.picAtt)
        Me.Controls.Add(Me.DataGridView1)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGMPE"
        Me.Text = "GMPE Viewer"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAtt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents picAtt As System.Windows.Forms.PictureBox
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents numIt As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtMag As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPercentile As System.Windows.Forms.TextBox
    Friend WithEvents txtDist As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSpectrum As System.Windows.Forms.RadioButton
    Friend WithEvents optMag As System.Windows.Forms.RadioButton
    Friend WithEvents optCurve As System.Windows.Forms.RadioButton
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Distance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Truncation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Draw As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MiColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdDraw As System.Windows.Forms.Button
    Friend WithEvents chkLogY As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogX As System.Windows.Forms.CheckBox
End Class

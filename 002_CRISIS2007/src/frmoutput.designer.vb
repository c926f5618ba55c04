<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmoutput
#Region "Código generado por el Diseñador de Windows Forms "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Cmdexit As System.Windows.Forms.Button
    Public WithEvents Optcomplete As System.Windows.Forms.RadioButton
    Public WithEvents Optinput As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents checkFileDes As System.Windows.Forms.CheckBox
    Public WithEvents Checkfilefue As System.Windows.Forms.CheckBox
    Public WithEvents Checkfilemap As System.Windows.Forms.CheckBox
    Public WithEvents Checkfilegra As System.Windows.Forms.CheckBox
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Cmdexit = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Optcomplete = New System.Windows.Forms.RadioButton
        Me.Optinput = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.chkFileEps = New System.Windows.Forms.CheckBox
        Me.chkFileSmx = New System.Windows.Forms.CheckBox
        Me.checkFileDes = New System.Windows.Forms.CheckBox
        Me.Checkfilefue = New System.Windows.Forms.CheckBox
        Me.Checkfilemap = New System.Windows.Forms.CheckBox
        Me.Checkfilegra = New System.Windows.Forms.CheckBox
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmdexit
        '
        Me.Cmdexit.BackColor = System.Drawing.SystemColors.Control
        Me.Cmdexit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmdexit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmdexit.Location = New System.Drawing.Point(220, 294)
        Me.Cmdexit.Name = "Cmdexit"
        Me.Cmdexit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmdexit.Size = New System.Drawing.Size(65, 33)
        Me.Cmdexit.TabIndex = 7
        Me.Cmdexit.Text = "Exit"
        Me.Cmdexit.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Optcomplete)
        Me.Frame2.Controls.Add(Me.Optinput)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 12)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(489, 49)
        Me.Frame2.TabIndex = 6
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Choose information to print in the *.res file"
        Me.ToolTip1.SetToolTip(Me.Frame2, "Select which results to print in the results file")
        '
        'Optcomplete
        '
        Me.Optcomplete.AutoSize = True
        Me.Optcomplete.BackColor = System.Drawing.SystemColors.Control
        Me.Optcomplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optcomplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optcomplete.Location = New System.Drawing.Point(16, 18)
        Me.Optcomplete.Name = "Optcomplete"
        Me.Optcomplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optcomplete.Size = New System.Drawing.Size(299, 17)
        Me.Optcomplete.TabIndex = 4
        Me.Optcomplete.TabStop = True
        Me.Optcomplete.Text = "Input data and exceedance rates, for each site of the grid."
        Me.Optcomplete.UseVisualStyleBackColor = False
        '
        'Optinput
        '
        Me.Optinput.AutoSize = True
        Me.Optinput.BackColor = System.Drawing.SystemColors.Control
        Me.Optinput.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optinput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optinput.Location = New System.Drawing.Point(344, 24)
        Me.Optinput.Name = "Optinput"
        Me.Optinput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optinput.Size = New System.Drawing.Size(99, 17)
        Me.Optinput.TabIndex = 5
        Me.Optinput.TabStop = True
        Me.Optinput.Text = "Only input data."
        Me.Optinput.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkFileEps)
        Me.Frame1.Controls.Add(Me.chkFileSmx)
        Me.Frame1.Controls.Add(Me.checkFileDes)
        Me.Frame1.Controls.Add(Me.Checkfilefue)
        Me.Frame1.Controls.Add(Me.Checkfilemap)
        Me.Frame1.Controls.Add(Me.Checkfilegra)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 70)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(489, 218)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Choose output files to print"
        Me.ToolTip1.SetToolTip(Me.Frame1, "Check the box if you want this file to be generated")
        '
        'chkFileEps
        '
        Me.chkFileEps.AutoSize = True
        Me.chkFileEps.BackColor = System.Drawing.SystemColors.Control
        Me.chkFileEps.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFileEps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFileEps.Location = New System.Drawing.Point(16, 176)
        Me.chkFileEps.Name = "chkFileEps"
        Me.chkFileEps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFileEps.Size = New System.Drawing.Size(284, 17)
        Me.chkFileEps.TabIndex = 10
        Me.chkFileEps.Text = "*.eps.  This file contains rates disaggregated by epsilon"
        Me.chkFileEps.UseVisualStyleBackColor = False
        '
        'chkFileSmx
        '
        Me.chkFileSmx.AutoSize = True
        Me.chkFileSmx.BackColor = System.Drawing.SystemColors.Control
        Me.chkFileSmx.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFileSmx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFileSmx.Location = New System.Drawing.Point(16, 144)
        Me.chkFileSmx.Name = "chkFileSmx"
        Me.chkFileSmx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFileSmx.Size = New System.Drawing.Size(290, 17)
        Me.chkFileSmx.TabIndex = 9
        Me.chkFileSmx.Text = "*.smx.  This file contains tables of maximum earthquakes"
        Me.chkFileSmx.UseVisualStyleBackColor = False
        '
        'checkFileDes
        '
        Me.checkFileDes.AutoSize = True
        Me.checkFileDes.BackColor = System.Drawing.SystemColors.Control
        Me.checkFileDes.Cursor = System.Windows.Forms.Cursors.Default
        Me.checkFileDes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkFileDes.Location = New System.Drawing.Point(16, 116)
        Me.checkFileDes.Name = "checkFileDes"
        Me.checkFileDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.checkFileDes.Size = New System.Drawing.Size(286, 17)
        Me.checkFileDes.TabIndex = 8
        Me.checkFileDes.Text = "*.des.  This file contains tables af disaggregated hazard"
        Me.checkFileDes.UseVisualStyleBackColor = False
        '
        'Checkfilefue
        '
        Me.Checkfilefue.AutoSize = True
        Me.Checkfilefue.BackColor = System.Drawing.SystemColors.Control
        Me.Checkfilefue.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkfilefue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkfilefue.Location = New System.Drawing.Point(16, 88)
        Me.Checkfilefue.Name = "Checkfilefue"
        Me.Checkfilefue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkfilefue.Size = New System.Drawing.Size(457, 17)
        Me.Checkfilefue.TabIndex = 3
        Me.Checkfilefue.Text = "*.fue.  This file contains exceedance rates by source, corresponding to each sit" & _
            "e of the grid."
        Me.Checkfilefue.UseVisualStyleBackColor = False
        '
        'Checkfilemap
        '
        Me.Checkfilemap.AutoSize = True
        Me.Checkfilemap.BackColor = System.Drawing.SystemColors.Control
        Me.Checkfilemap.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkfilemap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkfilemap.Location = New System.Drawing.Point(16, 60)
        Me.Checkfilemap.Name = "Checkfilemap"
        Me.Checkfilemap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkfilemap.Size = New System.Drawing.Size(329, 17)
        Me.Checkfilemap.TabIndex = 2
        Me.Checkfilemap.Text = "*.map. This file contains intensities corresponding to fixed period."
        Me.Checkfilemap.UseVisualStyleBackColor = False
        '
        'Checkfilegra
        '
        Me.Checkfilegra.BackColor = System.Drawing.SystemColors.Control
        Me.Checkfilegra.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkfilegra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Checkfilegra.Location = New System.Drawing.Point(16, 24)
        Me.Checkfilegra.Name = "Checkfilegra"
        Me.Checkfilegra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkfilegra.Size = New System.Drawing.Size(346, 25)
        Me.Checkfilegra.TabIndex = 1
        Me.Checkfilegra.Text = "*.gra.  This file contains exceedance rates from each site of the grid."
        Me.Checkfilegra.UseVisualStyleBackColor = False
        '
        'frmoutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(504, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cmdexit)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmoutput"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Output files"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkFileSmx As System.Windows.Forms.CheckBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents chkFileEps As System.Windows.Forms.CheckBox
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
#End Region 
End Class

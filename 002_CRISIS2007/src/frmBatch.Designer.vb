<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatch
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
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Me.listDataFiles = New System.Windows.Forms.ListBox
        Me.ListLog = New System.Windows.Forms.ListBox
        Me.listErrores = New System.Windows.Forms.ListBox
        Me.cmdRun = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.GroupRun = New System.Windows.Forms.GroupBox
        Me.lblTimeRemaining = New System.Windows.Forms.Label
        Me.pbPeriods = New System.Windows.Forms.ProgressBar
        Me.pbsites = New System.Windows.Forms.ProgressBar
        Me.lblSite = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblDistances = New System.Windows.Forms.Label
        Me.txtnom = New System.Windows.Forms.Label
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkLogicTree = New System.Windows.Forms.CheckBox
        Label1 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Me.GroupRun.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(12, 4)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(83, 13)
        Label1.TabIndex = 1
        Label1.Text = "List of data files:"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(12, 201)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(47, 13)
        Label2.TabIndex = 3
        Label2.Text = "Run log:"
        '
        'listDataFiles
        '
        Me.listDataFiles.FormattingEnabled = True
        Me.listDataFiles.Location = New System.Drawing.Point(12, 21)
        Me.listDataFiles.Name = "listDataFiles"
        Me.listDataFiles.Size = New System.Drawing.Size(418, 173)
        Me.listDataFiles.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.listDataFiles, "List of CRISIS data files to be executed")
        '
        'ListLog
        '
        Me.ListLog.FormattingEnabled = True
        Me.ListLog.Location = New System.Drawing.Point(12, 216)
        Me.ListLog.Name = "ListLog"
        Me.ListLog.Size = New System.Drawing.Size(722, 147)
        Me.ListLog.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ListLog, "Run log of the execution of the given CRISIS input data files")
        '
        'listErrores
        '
        Me.listErrores.FormattingEnabled = True
        Me.listErrores.Location = New System.Drawing.Point(112, 8)
        Me.listErrores.Name = "listErrores"
        Me.listErrores.Size = New System.Drawing.Size(289, 277)
        Me.listErrores.TabIndex = 4
        Me.listErrores.Visible = False
        '
        'cmdRun
        '
        Me.cmdRun.Location = New System.Drawing.Point(545, 370)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(83, 24)
        Me.cmdRun.TabIndex = 5
        Me.cmdRun.Text = "Run"
        Me.ToolTip1.SetToolTip(Me.cmdRun, "Press to start execution of batch run")
        Me.cmdRun.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(222, 118)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(58, 46)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel current run")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(651, 370)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(83, 24)
        Me.cmdExit.TabIndex = 7
        Me.cmdExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Exit batch execution form")
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'GroupRun
        '
        Me.GroupRun.Controls.Add(Me.lblTimeRemaining)
        Me.GroupRun.Controls.Add(Me.pbPeriods)
        Me.GroupRun.Controls.Add(Me.cmdCancel)
        Me.GroupRun.Controls.Add(Me.pbsites)
        Me.GroupRun.Controls.Add(Me.lblSite)
        Me.GroupRun.Controls.Add(Me.lblTime)
        Me.GroupRun.Controls.Add(Me.lblDistances)
        Me.GroupRun.Controls.Add(Me.txtnom)
        Me.GroupRun.Location = New System.Drawing.Point(444, 17)
        Me.GroupRun.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupRun.Name = "GroupRun"
        Me.GroupRun.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupRun.Size = New System.Drawing.Size(290, 177)
        Me.GroupRun.TabIndex = 8
        Me.GroupRun.TabStop = False
        Me.GroupRun.Text = "Executing file:"
        Me.ToolTip1.SetToolTip(Me.GroupRun, "See the status of the current run")
        '
        'lblTimeRemaining
        '
        Me.lblTimeRemaining.AutoSize = True
        Me.lblTimeRemaining.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeRemaining.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeRemaining.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeRemaining.Location = New System.Drawing.Point(15, 151)
        Me.lblTimeRemaining.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTimeRemaining.Name = "lblTimeRemaining"
        Me.lblTimeRemaining.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeRemaining.Size = New System.Drawing.Size(81, 13)
        Me.lblTimeRemaining.TabIndex = 20
        Me.lblTimeRemaining.Text = "Time remaining:"
        '
        'pbPeriods
        '
        Me.pbPeriods.BackColor = System.Drawing.SystemColors.Info
        Me.pbPeriods.Location = New System.Drawing.Point(15, 47)
        Me.pbPeriods.Margin = New System.Windows.Forms.Padding(2)
        Me.pbPeriods.Name = "pbPeriods"
        Me.pbPeriods.Size = New System.Drawing.Size(265, 12)
        Me.pbPeriods.Step = 1
        Me.pbPeriods.TabIndex = 19
        '
        'pbsites
        '
        Me.pbsites.BackColor = System.Drawing.SystemColors.Info
        Me.pbsites.Location = New System.Drawing.Point(15, 65)
        Me.pbsites.Margin = New System.Windows.Forms.Padding(2)
        Me.pbsites.Name = "pbsites"
        Me.pbsites.Size = New System.Drawing.Size(265, 12)
        Me.pbsites.Step = 1
        Me.pbsites.TabIndex = 18
        '
        'lblSite
        '
        Me.lblSite.AutoSize = True
        Me.lblSite.BackColor = System.Drawing.SystemColors.Control
        Me.lblSite.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSite.Location = New System.Drawing.Point(15, 88)
        Me.lblSite.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSite.Name = "lblSite"
        Me.lblSite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSite.Size = New System.Drawing.Size(28, 13)
        Me.lblSite.TabIndex = 17
        Me.lblSite.Text = "Site:"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime.Location = New System.Drawing.Point(15, 130)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(73, 13)
        Me.lblTime.TabIndex = 16
        Me.lblTime.Text = "Time elapsed:"
        '
        'lblDistances
        '
        Me.lblDistances.AutoSize = True
        Me.lblDistances.BackColor = System.Drawing.SystemColors.Control
        Me.lblDistances.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDistances.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistances.Location = New System.Drawing.Point(15, 109)
        Me.lblDistances.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDistances.Name = "lblDistances"
        Me.lblDistances.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDistances.Size = New System.Drawing.Size(57, 13)
        Me.lblDistances.TabIndex = 14
        Me.lblDistances.Text = "Distances:"
        '
        'txtnom
        '
        Me.txtnom.BackColor = System.Drawing.SystemColors.Info
        Me.txtnom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtnom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtnom.Location = New System.Drawing.Point(15, 22)
        Me.txtnom.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.txtnom.Name = "txtnom"
        Me.txtnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtnom.Size = New System.Drawing.Size(264, 18)
        Me.txtnom.TabIndex = 12
        '
        'chkLogicTree
        '
        Me.chkLogicTree.AutoSize = True
        Me.chkLogicTree.Checked = True
        Me.chkLogicTree.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLogicTree.Location = New System.Drawing.Point(15, 377)
        Me.chkLogicTree.Name = "chkLogicTree"
        Me.chkLogicTree.Size = New System.Drawing.Size(168, 17)
        Me.chkLogicTree.TabIndex = 9
        Me.chkLogicTree.Text = "Perform logic-tree combination"
        Me.chkLogicTree.UseVisualStyleBackColor = True
        '
        'frmBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(747, 413)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkLogicTree)
        Me.Controls.Add(Me.GroupRun)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdRun)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.ListLog)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.listDataFiles)
        Me.Controls.Add(Me.listErrores)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BATCH RUN -"
        Me.GroupRun.ResumeLayout(False)
        Me.GroupRun.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents listDataFiles As System.Windows.Forms.ListBox
    Friend WithEvents ListLog As System.Windows.Forms.ListBox
    Friend WithEvents listErrores As System.Windows.Forms.ListBox
    Friend WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupRun As System.Windows.Forms.GroupBox
    Public WithEvents lblTimeRemaining As System.Windows.Forms.Label
    Friend WithEvents pbPeriods As System.Windows.Forms.ProgressBar
    Friend WithEvents pbsites As System.Windows.Forms.ProgressBar
    Public WithEvents lblSite As System.Windows.Forms.Label
    Public WithEvents lblTime As System.Windows.Forms.Label
    Public WithEvents lblDistances As System.Windows.Forms.Label
    Public WithEvents txtnom As System.Windows.Forms.Label
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkLogicTree As System.Windows.Forms.CheckBox
End Class

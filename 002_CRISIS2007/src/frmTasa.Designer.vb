<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTasa
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.picTasa = New System.Windows.Forms.PictureBox
        Me.picUHS = New System.Windows.Forms.PictureBox
        Me.picVerTasa = New System.Windows.Forms.PictureBox
        Me.picVerUHS = New System.Windows.Forms.PictureBox
        Me.picHorTasa = New System.Windows.Forms.PictureBox
        Me.picHorUHS = New System.Windows.Forms.PictureBox
        Me.lblIntensity = New System.Windows.Forms.Label
        Me.lblGra1 = New System.Windows.Forms.Label
        Me.lblGra2 = New System.Windows.Forms.Label
        Me.lblXgra2 = New System.Windows.Forms.Label
        Me.lblSite = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSaveLeft = New System.Windows.Forms.Button
        Me.cmdSaveRight = New System.Windows.Forms.Button
        Me.dlg1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.picTasa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUHS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVerTasa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVerUHS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHorTasa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHorUHS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTasa
        '
        Me.picTasa.BackColor = System.Drawing.SystemColors.Info
        Me.picTasa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTasa.Location = New System.Drawing.Point(61, 81)
        Me.picTasa.Name = "picTasa"
        Me.picTasa.Size = New System.Drawing.Size(335, 283)
        Me.picTasa.TabIndex = 0
        Me.picTasa.TabStop = False
        '
        'picUHS
        '
        Me.picUHS.BackColor = System.Drawing.SystemColors.Info
        Me.picUHS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picUHS.Location = New System.Drawing.Point(493, 81)
        Me.picUHS.Name = "picUHS"
        Me.picUHS.Size = New System.Drawing.Size(335, 283)
        Me.picUHS.TabIndex = 1
        Me.picUHS.TabStop = False
        '
        'picVerTasa
        '
        Me.picVerTasa.BackColor = System.Drawing.SystemColors.Control
        Me.picVerTasa.Location = New System.Drawing.Point(13, 81)
        Me.picVerTasa.Name = "picVerTasa"
        Me.picVerTasa.Size = New System.Drawing.Size(47, 283)
        Me.picVerTasa.TabIndex = 2
        Me.picVerTasa.TabStop = False
        '
        'picVerUHS
        '
        Me.picVerUHS.BackColor = System.Drawing.SystemColors.Control
        Me.picVerUHS.Location = New System.Drawing.Point(444, 81)
        Me.picVerUHS.Name = "picVerUHS"
        Me.picVerUHS.Size = New System.Drawing.Size(47, 283)
        Me.picVerUHS.TabIndex = 3
        Me.picVerUHS.TabStop = False
        '
        'picHorTasa
        '
        Me.picHorTasa.BackColor = System.Drawing.SystemColors.Control
        Me.picHorTasa.Location = New System.Drawing.Point(61, 365)
        Me.picHorTasa.Name = "picHorTasa"
        Me.picHorTasa.Size = New System.Drawing.Size(335, 39)
        Me.picHorTasa.TabIndex = 4
        Me.picHorTasa.TabStop = False
        '
        'picHorUHS
        '
        Me.picHorUHS.BackColor = System.Drawing.SystemColors.Control
        Me.picHorUHS.Location = New System.Drawing.Point(493, 365)
        Me.picHorUHS.Name = "picHorUHS"
        Me.picHorUHS.Size = New System.Drawing.Size(335, 39)
        Me.picHorUHS.TabIndex = 5
        Me.picHorUHS.TabStop = False
        '
        'lblIntensity
        '
        Me.lblIntensity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntensity.Location = New System.Drawing.Point(61, 406)
        Me.lblIntensity.Name = "lblIntensity"
        Me.lblIntensity.Size = New System.Drawing.Size(335, 21)
        Me.lblIntensity.TabIndex = 6
        Me.lblIntensity.Text = "Label1"
        Me.lblIntensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGra1
        '
        Me.lblGra1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGra1.Location = New System.Drawing.Point(71, 36)
        Me.lblGra1.Name = "lblGra1"
        Me.lblGra1.Size = New System.Drawing.Size(315, 46)
        Me.lblGra1.TabIndex = 7
        Me.lblGra1.Text = "Exceedance rate (1/year) for intensity at T=0.15 sec"
        Me.lblGra1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGra2
        '
        Me.lblGra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGra2.Location = New System.Drawing.Point(503, 36)
        Me.lblGra2.Name = "lblGra2"
        Me.lblGra2.Size = New System.Drawing.Size(315, 46)
        Me.lblGra2.TabIndex = 8
        Me.lblGra2.Text = "UHS for Tr=1000 years"
        Me.lblGra2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXgra2
        '
        Me.lblXgra2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXgra2.Location = New System.Drawing.Point(493, 406)
        Me.lblXgra2.Name = "lblXgra2"
        Me.lblXgra2.Size = New System.Drawing.Size(335, 21)
        Me.lblXgra2.TabIndex = 9
        Me.lblXgra2.Text = "Period (sec)"
        Me.lblXgra2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSite
        '
        Me.lblSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSite.Location = New System.Drawing.Point(162, 3)
        Me.lblSite.Name = "lblSite"
        Me.lblSite.Size = New System.Drawing.Size(527, 28)
        Me.lblSite.TabIndex = 10
        Me.lblSite.Text = "Site: "
        Me.lblSite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSaveLeft
        '
        Me.cmdSaveLeft.AutoSize = True
        Me.cmdSaveLeft.Location = New System.Drawing.Point(14, 52)
        Me.cmdSaveLeft.Name = "cmdSaveLeft"
        Me.cmdSaveLeft.Size = New System.Drawing.Size(50, 27)
        Me.cmdSaveLeft.TabIndex = 11
        Me.cmdSaveLeft.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSaveLeft, "Save the hazard curve to a text file")
        Me.cmdSaveLeft.UseVisualStyleBackColor = True
        '
        'cmdSaveRight
        '
        Me.cmdSaveRight.AutoSize = True
        Me.cmdSaveRight.Location = New System.Drawing.Point(444, 50)
        Me.cmdSaveRight.Name = "cmdSaveRight"
        Me.cmdSaveRight.Size = New System.Drawing.Size(50, 27)
        Me.cmdSaveRight.TabIndex = 12
        Me.cmdSaveRight.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSaveRight, "Save the spectrum to a text file")
        Me.cmdSaveRight.UseVisualStyleBackColor = True
        '
        'frmTasa
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(851, 446)
        Me.Controls.Add(Me.cmdSaveRight)
        Me.Controls.Add(Me.cmdSaveLeft)
        Me.Controls.Add(Me.lblSite)
        Me.Controls.Add(Me.lblXgra2)
        Me.Controls.Add(Me.lblGra2)
        Me.Controls.Add(Me.lblIntensity)
        Me.Controls.Add(Me.picHorUHS)
        Me.Controls.Add(Me.picHorTasa)
        Me.Controls.Add(Me.picVerUHS)
        Me.Controls.Add(Me.picVerTasa)
        Me.Controls.Add(Me.picUHS)
        Me.Controls.Add(Me.picTasa)
        Me.Controls.Add(Me.lblGra1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTasa"
        Me.Opacity = 0.7
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmTasa"
        CType(Me.picTasa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUHS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVerTasa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVerUHS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHorTasa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHorUHS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picTasa As System.Windows.Forms.PictureBox
    Friend WithEvents picUHS As System.Windows.Forms.PictureBox
    Friend WithEvents picVerTasa As System.Windows.Forms.PictureBox
    Friend WithEvents picVerUHS As System.Windows.Forms.PictureBox
    Friend WithEvents picHorTasa As System.Windows.Forms.PictureBox
    Friend WithEvents picHorUHS As System.Windows.Forms.PictureBox
    Friend WithEvents lblIntensity As System.Windows.Forms.Label
    Friend WithEvents lblGra1 As System.Windows.Forms.Label
    Friend WithEvents lblGra2 As System.Windows.Forms.Label
    Friend WithEvents lblXgra2 As System.Windows.Forms.Label
    Friend WithEvents lblSite As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdSaveLeft As System.Windows.Forms.Button
    Friend WithEvents cmdSaveRight As System.Windows.Forms.Button
    Friend WithEvents dlg1 As System.Windows.Forms.SaveFileDialog
End Class

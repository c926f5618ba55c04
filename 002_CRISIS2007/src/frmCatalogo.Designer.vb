<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCatalogo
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
        Dim Label1 As System.Windows.Forms.Label
        Me.txtCatalogo = New System.Windows.Forms.TextBox()
        Me.Dial1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdHazard = New System.Windows.Forms.Button()
        Me.pbSites = New System.Windows.Forms.ProgressBar()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.pbPeriodos = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPert = New System.Windows.Forms.TextBox()
        Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(36, 49)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(101, 13)
        Label1.TabIndex = 0
        Label1.Text = "Earthquake Catalog"
        '
        'txtCatalogo
        '
        Me.txtCatalogo.AcceptsReturn = True
        Me.txtCatalogo.BackColor = System.Drawing.SystemColors.Info
        Me.txtCatalogo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCatalogo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCatalogo.Location = New System.Drawing.Point(144, 46)
        Me.txtCatalogo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCatalogo.MaxLength = 0
        Me.txtCatalogo.Name = "txtCatalogo"
        Me.txtCatalogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCatalogo.Size = New System.Drawing.Size(456, 20)
        Me.txtCatalogo.TabIndex = 2
        Me.txtCatalogo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Dial1
        '
        Me.Dial1.FileName = "OpenFileDialog1"
        '
        'cmdHazard
        '
        Me.cmdHazard.Location = New System.Drawing.Point(144, 192)
        Me.cmdHazard.Name = "cmdHazard"
        Me.cmdHazard.Size = New System.Drawing.Size(79, 21)
        Me.cmdHazard.TabIndex = 3
        Me.cmdHazard.Text = "Compute"
        Me.cmdHazard.UseVisualStyleBackColor = True
        '
        'pbSites
        '
        Me.pbSites.Location = New System.Drawing.Point(144, 73)
        Me.pbSites.Name = "pbSites"
        Me.pbSites.Size = New System.Drawing.Size(456, 10)
        Me.pbSites.TabIndex = 4
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(300, 105)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(300, 108)
        Me.ListBox1.TabIndex = 5
        '
        'pbPeriodos
        '
        Me.pbPeriodos.Location = New System.Drawing.Point(144, 89)
        Me.pbPeriodos.MarqueeAnimationSpeed = 1000
        Me.pbPeriodos.Name = "pbPeriodos"
        Me.pbPeriodos.Size = New System.Drawing.Size(456, 10)
        Me.pbPeriodos.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Perturbation (Deg)"
        '
        'txtPert
        '
        Me.txtPert.Location = New System.Drawing.Point(144, 105)
        Me.txtPert.Name = "txtPert"
        Me.txtPert.Size = New System.Drawing.Size(61, 20)
        Me.txtPert.TabIndex = 8
        Me.txtPert.Text = "0.1"
        '
        'frmCatalogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 241)
        Me.Controls.Add(Me.txtPert)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pbPeriodos)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.pbSites)
        Me.Controls.Add(Me.cmdHazard)
        Me.Controls.Add(Me.txtCatalogo)
        Me.Controls.Add(Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCatalogo"
        Me.Text = "Earthquake Catalog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtCatalogo As System.Windows.Forms.TextBox
    Friend WithEvents Dial1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdHazard As System.Windows.Forms.Button
    Friend WithEvents pbSites As System.Windows.Forms.ProgressBar
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents pbPeriodos As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPert As System.Windows.Forms.TextBox
End Class

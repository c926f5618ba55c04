<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRuptureLength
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
        Me.opt_WC_SRL_SS = New System.Windows.Forms.RadioButton
        Me.opt_WC_SRL_R = New System.Windows.Forms.RadioButton
        Me.opt_WC_SRL_N = New System.Windows.Forms.RadioButton
        Me.opt_WC_SRL_G = New System.Windows.Forms.RadioButton
        Me.opt_WC_RLD_G = New System.Windows.Forms.RadioButton
        Me.opt_WC_RLD_N = New System.Windows.Forms.RadioButton
        Me.opt_WC_RLD_R = New System.Windows.Forms.RadioButton
        Me.opt_WC_RLD_SS = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.hlp = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Label1 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Label1.Location = New System.Drawing.Point(65, 34)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(142, 13)
        Label1.TabIndex = 0
        Label1.Text = "Surface rupture length (SRL)"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Label2.Location = New System.Drawing.Point(58, 193)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(160, 13)
        Label2.TabIndex = 1
        Label2.Text = "Subsurface rupture length (RLD)"
        '
        'opt_WC_SRL_SS
        '
        Me.opt_WC_SRL_SS.AutoSize = True
        Me.opt_WC_SRL_SS.Location = New System.Drawing.Point(45, 65)
        Me.opt_WC_SRL_SS.Name = "opt_WC_SRL_SS"
        Me.opt_WC_SRL_SS.Size = New System.Drawing.Size(176, 17)
        Me.opt_WC_SRL_SS.TabIndex = 2
        Me.opt_WC_SRL_SS.TabStop = True
        Me.opt_WC_SRL_SS.Text = "Wells and Copersmith, strike-slip"
        Me.opt_WC_SRL_SS.UseVisualStyleBackColor = True
        '
        'opt_WC_SRL_R
        '
        Me.opt_WC_SRL_R.AutoSize = True
        Me.opt_WC_SRL_R.Location = New System.Drawing.Point(45, 88)
        Me.opt_WC_SRL_R.Name = "opt_WC_SRL_R"
        Me.opt_WC_SRL_R.Size = New System.Drawing.Size(191, 17)
        Me.opt_WC_SRL_R.TabIndex = 4
        Me.opt_WC_SRL_R.TabStop = True
        Me.opt_WC_SRL_R.Text = "Wells and Copersmith, reverse fault"
        Me.opt_WC_SRL_R.UseVisualStyleBackColor = True
        '
        'opt_WC_SRL_N
        '
        Me.opt_WC_SRL_N.AutoSize = True
        Me.opt_WC_SRL_N.Location = New System.Drawing.Point(45, 111)
        Me.opt_WC_SRL_N.Name = "opt_WC_SRL_N"
        Me.opt_WC_SRL_N.Size = New System.Drawing.Size(187, 17)
        Me.opt_WC_SRL_N.TabIndex = 5
        Me.opt_WC_SRL_N.TabStop = True
        Me.opt_WC_SRL_N.Text = "Wells and Copersmith, normal fault"
        Me.opt_WC_SRL_N.UseVisualStyleBackColor = True
        '
        'opt_WC_SRL_G
        '
        Me.opt_WC_SRL_G.AutoSize = True
        Me.opt_WC_SRL_G.Location = New System.Drawing.Point(45, 134)
        Me.opt_WC_SRL_G.Name = "opt_WC_SRL_G"
        Me.opt_WC_SRL_G.Size = New System.Drawing.Size(191, 17)
        Me.opt_WC_SRL_G.TabIndex = 6
        Me.opt_WC_SRL_G.TabStop = True
        Me.opt_WC_SRL_G.Text = "Wells and Copersmith, generic fault"
        Me.opt_WC_SRL_G.UseVisualStyleBackColor = True
        '
        'opt_WC_RLD_G
        '
        Me.opt_WC_RLD_G.AutoSize = True
        Me.opt_WC_RLD_G.Location = New System.Drawing.Point(45, 293)
        Me.opt_WC_RLD_G.Name = "opt_WC_RLD_G"
        Me.opt_WC_RLD_G.Size = New System.Drawing.Size(191, 17)
        Me.opt_WC_RLD_G.TabIndex = 10
        Me.opt_WC_RLD_G.TabStop = True
        Me.opt_WC_RLD_G.Text = "Wells and Copersmith, generic fault"
        Me.opt_WC_RLD_G.UseVisualStyleBackColor = True
        '
        'opt_WC_RLD_N
        '
        Me.opt_WC_RLD_N.AutoSize = True
        Me.opt_WC_RLD_N.Location = New System.Drawing.Point(45, 270)
        Me.opt_WC_RLD_N.Name = "opt_WC_RLD_N"
        Me.opt_WC_RLD_N.Size = New System.Drawing.Size(187, 17)
        Me.opt_WC_RLD_N.TabIndex = 9
        Me.opt_WC_RLD_N.TabStop = True
        Me.opt_WC_RLD_N.Text = "Wells and Copersmith, normal fault"
        Me.opt_WC_RLD_N.UseVisualStyleBackColor = True
        '
        'opt_WC_RLD_R
        '
        Me.opt_WC_RLD_R.AutoSize = True
        Me.opt_WC_RLD_R.Location = New System.Drawing.Point(45, 247)
        Me.opt_WC_RLD_R.Name = "opt_WC_RLD_R"
        Me.opt_WC_RLD_R.Size = New System.Drawing.Size(191, 17)
        Me.opt_WC_RLD_R.TabIndex = 8
        Me.opt_WC_RLD_R.TabStop = True
        Me.opt_WC_RLD_R.Text = "Wells and Copersmith, reverse fault"
        Me.opt_WC_RLD_R.UseVisualStyleBackColor = True
        '
        'opt_WC_RLD_SS
        '
        Me.opt_WC_RLD_SS.AutoSize = True
        Me.opt_WC_RLD_SS.Location = New System.Drawing.Point(45, 224)
        Me.opt_WC_RLD_SS.Name = "opt_WC_RLD_SS"
        Me.opt_WC_RLD_SS.Size = New System.Drawing.Size(176, 17)
        Me.opt_WC_RLD_SS.TabIndex = 7
        Me.opt_WC_RLD_SS.TabStop = True
        Me.opt_WC_RLD_SS.Text = "Wells and Copersmith, strike-slip"
        Me.opt_WC_RLD_SS.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.Location = New System.Drawing.Point(92, 340)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(61, 25)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Select"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.Location = New System.Drawing.Point(168, 340)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(61, 25)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmRuptureLength
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 380)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.opt_WC_RLD_G)
        Me.Controls.Add(Me.opt_WC_RLD_N)
        Me.Controls.Add(Me.opt_WC_RLD_R)
        Me.Controls.Add(Me.opt_WC_RLD_SS)
        Me.Controls.Add(Me.opt_WC_SRL_G)
        Me.Controls.Add(Me.opt_WC_SRL_N)
        Me.Controls.Add(Me.opt_WC_SRL_R)
        Me.Controls.Add(Me.opt_WC_SRL_SS)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRuptureLength"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rupture Length parameters"
        Me.ToolTip1.SetToolTip(Me, "Choose Magnitude-Rupture length relations obtained by these authors")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents opt_WC_SRL_SS As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_SRL_R As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_SRL_N As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_SRL_G As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_RLD_G As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_RLD_N As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_RLD_R As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WC_RLD_SS As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

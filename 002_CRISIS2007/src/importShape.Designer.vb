<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class importShape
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Objeto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubObjeto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumPoints = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Selected = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReverseOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Dial1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdToggleSelection = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Objeto, Me.SubObjeto, Me.NumPoints, Me.Selected, Me.ReverseOrder})
        Me.Grid.Location = New System.Drawing.Point(27, 81)
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.Size = New System.Drawing.Size(472, 348)
        Me.Grid.TabIndex = 1
        '
        'Objeto
        '
        Me.Objeto.HeaderText = "Object"
        Me.Objeto.Name = "Objeto"
        '
        'SubObjeto
        '
        Me.SubObjeto.HeaderText = "Sub-Object"
        Me.SubObjeto.Name = "SubObjeto"
        '
        'NumPoints
        '
        Me.NumPoints.HeaderText = "NumPoints"
        Me.NumPoints.Name = "NumPoints"
        '
        'Selected
        '
        Me.Selected.HeaderText = "Selected"
        Me.Selected.Name = "Selected"
        '
        'ReverseOrder
        '
        Me.ReverseOrder.HeaderText = "Reverse Order"
        Me.ReverseOrder.Name = "ReverseOrder"
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(397, 435)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(102, 28)
        Me.cmdImport.TabIndex = 2
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(289, 435)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(102, 28)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(103, 12)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(395, 20)
        Me.txtFile.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "SHP File"
        '
        'Dial1
        '
        Me.Dial1.FileName = "OpenFileDialog1"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(319, 59)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(71, 20)
        Me.cmdSelectAll.TabIndex = 6
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'cmdToggleSelection
        '
        Me.cmdToggleSelection.Location = New System.Drawing.Point(319, 37)
        Me.cmdToggleSelection.Name = "cmdToggleSelection"
        Me.cmdToggleSelection.Size = New System.Drawing.Size(71, 20)
        Me.cmdToggleSelection.TabIndex = 7
        Me.cmdToggleSelection.Text = "Toggle"
        Me.cmdToggleSelection.UseVisualStyleBackColor = True
        '
        'importShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 481)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdToggleSelection)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "importShape"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import from shp"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Dial1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Objeto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SubObjeto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumPoints As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Selected As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReverseOrder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdToggleSelection As System.Windows.Forms.Button
End Class

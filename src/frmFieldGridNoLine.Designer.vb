<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFieldGridNoLine
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Private Sub InitializeComponent()
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.FieldGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.flowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.AreaNumber = New System.Windows.Forms.TextBox
        Me.flowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.BO_ADDALLFIELDS = New System.Windows.Forms.Button
        Me.BO_DEFAULTFIELD = New System.Windows.Forms.Button
        Me.BO_ADDFIELD = New System.Windows.Forms.Button
        Me.BO_SUPRESS = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.flowLayoutPanel1.SuspendLayout()
        Me.flowLayoutPanel3.SuspendLayout()
        Me.flowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.FieldGrid)
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel1)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(0, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(623, 277)
        Me.groupBox1.TabIndex = 1
        Me.groupBox1.TabStop = False
        '
        'FieldGrid
        '
        Me.FieldGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5, Me.columnHeader6, Me.columnHeader7, Me.columnHeader8, Me.columnHeader9})
        Me.FieldGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldGrid.FullRowSelect = True
        Me.FieldGrid.GridLines = True
        Me.FieldGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FieldGrid.Location = New System.Drawing.Point(3, 79)
        Me.FieldGrid.MultiSelect = False
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.Size = New System.Drawing.Size(617, 195)
        Me.FieldGrid.TabIndex = 2
        Me.FieldGrid.UseCompatibleStateImageBehavior = False
        Me.FieldGrid.View = System.Windows.Forms.View.Details
        '
        'flowLayoutPanel1
        '
        Me.flowLayoutPanel1.Controls.Add(Me.flowLayoutPanel3)
        Me.flowLayoutPanel1.Controls.Add(Me.flowLayoutPanel2)
        Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.flowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
        Me.flowLayoutPanel1.Size = New System.Drawing.Size(617, 63)
        Me.flowLayoutPanel1.TabIndex = 1
        '
        'flowLayoutPanel3
        '
        Me.flowLayoutPanel3.Controls.Add(Me.Label1)
        Me.flowLayoutPanel3.Controls.Add(Me.AreaNumber)
        Me.flowLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.flowLayoutPanel3.Name = "flowLayoutPanel3"
        Me.flowLayoutPanel3.Size = New System.Drawing.Size(262, 54)
        Me.flowLayoutPanel3.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Field Detail"
        '
        'AreaNumber
        '
        Me.AreaNumber.AcceptsTab = True
        Me.AreaNumber.Location = New System.Drawing.Point(117, 3)
        Me.AreaNumber.Name = "AreaNumber"
        Me.AreaNumber.Size = New System.Drawing.Size(135, 20)
        Me.AreaNumber.TabIndex = 2
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.BO_ADDALLFIELDS)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_DEFAULTFIELD)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_ADDFIELD)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_SUPRESS)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.flowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(271, 3)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(340, 54)
        Me.flowLayoutPanel2.TabIndex = 7
        '
        'BO_ADDALLFIELDS
        '
        Me.BO_ADDALLFIELDS.Location = New System.Drawing.Point(262, 3)
        Me.BO_ADDALLFIELDS.Name = "BO_ADDALLFIELDS"
        Me.BO_ADDALLFIELDS.Size = New System.Drawing.Size(75, 41)
        Me.BO_ADDALLFIELDS.TabIndex = 5
        Me.BO_ADDALLFIELDS.Text = "button3"
        Me.BO_ADDALLFIELDS.UseVisualStyleBackColor = True
        '
        'BO_DEFAULTFIELD
        '
        Me.BO_DEFAULTFIELD.Location = New System.Drawing.Point(181, 3)
        Me.BO_DEFAULTFIELD.Name = "BO_DEFAULTFIELD"
        Me.BO_DEFAULTFIELD.Size = New System.Drawing.Size(75, 41)
        Me.BO_DEFAULTFIELD.TabIndex = 6
        Me.BO_DEFAULTFIELD.Text = "button4"
        Me.BO_DEFAULTFIELD.UseVisualStyleBackColor = True
        '
        'BO_ADDFIELD
        '
        Me.BO_ADDFIELD.Location = New System.Drawing.Point(100, 3)
        Me.BO_ADDFIELD.Name = "BO_ADDFIELD"
        Me.BO_ADDFIELD.Size = New System.Drawing.Size(75, 41)
        Me.BO_ADDFIELD.TabIndex = 4
        Me.BO_ADDFIELD.Text = "button2"
        Me.BO_ADDFIELD.UseVisualStyleBackColor = True
        '
        'BO_SUPRESS
        '
        Me.BO_SUPRESS.Location = New System.Drawing.Point(19, 3)
        Me.BO_SUPRESS.Name = "BO_SUPRESS"
        Me.BO_SUPRESS.Size = New System.Drawing.Size(75, 41)
        Me.BO_SUPRESS.TabIndex = 3
        Me.BO_SUPRESS.Text = "button1"
        Me.BO_SUPRESS.UseVisualStyleBackColor = True
        '
        'FrmFieldGridNoLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 277)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "FrmFieldGridNoLine"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmFieldGridNoLine"
        Me.groupBox1.ResumeLayout(False)
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.flowLayoutPanel3.ResumeLayout(False)
        Me.flowLayoutPanel3.PerformLayout()
        Me.flowLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents AreaNumber As System.Windows.Forms.TextBox
    Private WithEvents BO_SUPRESS As System.Windows.Forms.Button
    Private WithEvents BO_ADDFIELD As System.Windows.Forms.Button
    Private WithEvents BO_ADDALLFIELDS As System.Windows.Forms.Button
    Private WithEvents BO_DEFAULTFIELD As System.Windows.Forms.Button
    Private WithEvents FieldGrid As System.Windows.Forms.ListView
    Private WithEvents flowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents columnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader2 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader3 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader4 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader5 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader6 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader7 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader8 As System.Windows.Forms.ColumnHeader
    Private WithEvents columnHeader9 As System.Windows.Forms.ColumnHeader

End Class

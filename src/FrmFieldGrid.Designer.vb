<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFieldGrid
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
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
		Me.Label1 = New System.Windows.Forms.Label
		Me.AreaNumber = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.CurrentLine = New System.Windows.Forms.ComboBox
		Me.currentLineTextBox = New System.Windows.Forms.TextBox
		Me.groupBox1.SuspendLayout()
		Me.flowLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'groupBox1
		'
		Me.groupBox1.Controls.Add(Me.FieldGrid)
		Me.groupBox1.Controls.Add(Me.flowLayoutPanel1)
		Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.groupBox1.Location = New System.Drawing.Point(0, 0)
		Me.groupBox1.Name = "groupBox1"
		Me.groupBox1.Size = New System.Drawing.Size(660, 333)
		Me.groupBox1.TabIndex = 0
		Me.groupBox1.TabStop = False
		'
		'FieldGrid
		'
		Me.FieldGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5, Me.columnHeader6, Me.columnHeader7, Me.columnHeader8, Me.columnHeader9})
		Me.FieldGrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FieldGrid.FullRowSelect = True
		Me.FieldGrid.GridLines = True
		Me.FieldGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.FieldGrid.Location = New System.Drawing.Point(3, 48)
		Me.FieldGrid.MultiSelect = False
		Me.FieldGrid.Name = "FieldGrid"
		Me.FieldGrid.Size = New System.Drawing.Size(654, 282)
		Me.FieldGrid.TabIndex = 0
		Me.FieldGrid.UseCompatibleStateImageBehavior = False
		Me.FieldGrid.View = System.Windows.Forms.View.Details
		AddHandler Me.FieldGrid.DoubleClick, AddressOf Me.FieldGrid_DoubleClick
		'
		'flowLayoutPanel1
		'
		Me.flowLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.flowLayoutPanel1.Controls.Add(Me.Label1)
		Me.flowLayoutPanel1.Controls.Add(Me.AreaNumber)
		Me.flowLayoutPanel1.Controls.Add(Me.Label3)
		Me.flowLayoutPanel1.Controls.Add(Me.CurrentLine)
		Me.flowLayoutPanel1.Controls.Add(Me.currentLineTextBox)
		Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.flowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
		Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
		Me.flowLayoutPanel1.Size = New System.Drawing.Size(654, 32)
		Me.flowLayoutPanel1.TabIndex = 1
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(100, 25)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Field Data"
		'
		'AreaNumber
		'
		Me.AreaNumber.AcceptsTab = True
		Me.AreaNumber.Location = New System.Drawing.Point(109, 3)
		Me.AreaNumber.Name = "AreaNumber"
		Me.AreaNumber.Size = New System.Drawing.Size(100, 20)
		Me.AreaNumber.TabIndex = 2
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(215, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(119, 25)
		Me.Label3.TabIndex = 1
		Me.Label3.Text = "Current Line"
		'
		'CurrentLine
		'
		Me.CurrentLine.FormattingEnabled = True
		Me.CurrentLine.Location = New System.Drawing.Point(340, 3)
		Me.CurrentLine.Name = "CurrentLine"
		Me.CurrentLine.Size = New System.Drawing.Size(75, 21)
		Me.CurrentLine.TabIndex = 4
		Me.CurrentLine.Visible = False
		AddHandler Me.CurrentLine.SelectedIndexChanged, AddressOf Me.CurrentLine_SelectedIndexChanged
		'
		'currentLineTextBox
		'
		Me.currentLineTextBox.Location = New System.Drawing.Point(421, 3)
		Me.currentLineTextBox.Name = "currentLineTextBox"
		Me.currentLineTextBox.ReadOnly = True
		Me.currentLineTextBox.Size = New System.Drawing.Size(100, 20)
		Me.currentLineTextBox.TabIndex = 5
		'
		'FrmFieldGrid
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(660, 333)
		Me.Controls.Add(Me.groupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.Name = "FrmFieldGrid"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "FrmFieldGrid"
		AddHandler Me.Load, AddressOf Me.FrmFieldGrid_Load
        Me.groupBox1.ResumeLayout(False)
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.flowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private Label1 As System.Windows.Forms.Label
    Private FieldGrid As System.Windows.Forms.ListView
    Private AreaNumber As System.Windows.Forms.TextBox
    Private Label3 As System.Windows.Forms.Label
    Private CurrentLine As System.Windows.Forms.ComboBox
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
    Private columnHeader5 As System.Windows.Forms.ColumnHeader
    Private columnHeader6 As System.Windows.Forms.ColumnHeader
    Private columnHeader7 As System.Windows.Forms.ColumnHeader
    Private columnHeader8 As System.Windows.Forms.ColumnHeader
    Private columnHeader9 As System.Windows.Forms.ColumnHeader
    Private currentLineTextBox As System.Windows.Forms.TextBox
End Class

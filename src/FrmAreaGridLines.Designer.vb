Option Strict On
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAreaGridLines
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer = Nothing

	Private groupBox1 As System.Windows.Forms.GroupBox
	Private FieldGrid As System.Windows.Forms.ListView
	Private columnHeader1 As System.Windows.Forms.ColumnHeader
	Private columnHeader2 As System.Windows.Forms.ColumnHeader
	Private columnHeader3 As System.Windows.Forms.ColumnHeader
	Private columnHeader4 As System.Windows.Forms.ColumnHeader

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAreaGridLines))
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.FieldGrid = New System.Windows.Forms.ListView()
        Me.columnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.FieldGrid)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.[Fill]
        Me.groupBox1.Location = New System.Drawing.Point(0, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(575, 287)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'FieldGrid
        '
        Me.FieldGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FieldGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4})
        Me.FieldGrid.Dock = System.Windows.Forms.DockStyle.[Fill]
        Me.FieldGrid.FullRowSelect = True
        Me.FieldGrid.GridLines = True
        Me.FieldGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FieldGrid.Location = New System.Drawing.Point(3, 16)
        Me.FieldGrid.MultiSelect = False
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.Size = New System.Drawing.Size(569, 268)
        Me.FieldGrid.TabIndex = 0
        Me.FieldGrid.UseCompatibleStateImageBehavior = False
        Me.FieldGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.FieldGrid.DoubleClick, AddressOf Me.FieldGrid_DoubleClick
        '
        'columnHeader1
        '
        Me.columnHeader1.Text = ""
        '
        'FrmAreaGridLines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 287)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrmAreaGridLines"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        AddHandler Me.Load, AddressOf Me.FrmAreaGridLines_Load
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

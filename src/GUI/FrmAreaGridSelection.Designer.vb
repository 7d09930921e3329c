Namespace GUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAreaGridSelection
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.FieldGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.FieldGrid)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(0, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(292, 273)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'FieldGrid
        '
        Me.FieldGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4})
        Me.FieldGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldGrid.FullRowSelect = True
        Me.FieldGrid.GridLines = True
        Me.FieldGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FieldGrid.Location = New System.Drawing.Point(3, 16)
        Me.FieldGrid.MultiSelect = False
        Me.FieldGrid.Name = "FieldGrid"
        Me.FieldGrid.Size = New System.Drawing.Size(286, 254)
        Me.FieldGrid.TabIndex = 0
        Me.FieldGrid.UseCompatibleStateImageBehavior = False
        Me.FieldGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.FieldGrid.DoubleClick, New System.EventHandler(AddressOf Me.FieldGrid_DoubleClick)
        '
        'FrmAreaGridSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "FrmAreaGridSelection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmAreaGridSelection"
        AddHandler Load, New System.EventHandler(AddressOf Me.FrmAreaGridSelection_Load)
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private FieldGrid As System.Windows.Forms.ListView
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
End Class
End Namespace

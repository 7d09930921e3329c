<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOutDesign
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RelationGrid = New System.Windows.Forms.ListView
        Me.colParent = New System.Windows.Forms.ColumnHeader
        Me.colChild = New System.Windows.Forms.ColumnHeader
        Me.colPriority = New System.Windows.Forms.ColumnHeader
        Me.lblParent = New System.Windows.Forms.Label
        Me.cmbParent = New System.Windows.Forms.ComboBox
        Me.lblChild = New System.Windows.Forms.Label
        Me.cmbChild = New System.Windows.Forms.ComboBox
        Me.lblPriority = New System.Windows.Forms.Label
        Me.txtPriority = New System.Windows.Forms.TextBox
        Me.BO_ADD = New System.Windows.Forms.Button
        Me.BO_DEL = New System.Windows.Forms.Button
        Me.BO_CLOSE = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RelationGrid
        '
        Me.RelationGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colParent, Me.colChild, Me.colPriority})
        Me.RelationGrid.FullRowSelect = True
        Me.RelationGrid.GridLines = True
        Me.RelationGrid.HideSelection = False
        Me.RelationGrid.Location = New System.Drawing.Point(12, 12)
        Me.RelationGrid.MultiSelect = False
        Me.RelationGrid.Name = "RelationGrid"
        Me.RelationGrid.Size = New System.Drawing.Size(396, 200)
        Me.RelationGrid.TabIndex = 0
        Me.RelationGrid.UseCompatibleStateImageBehavior = False
        Me.RelationGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.RelationGrid.ColumnClick, AddressOf Me.RelationGrid_ColumnClick
        '
        'colParent
        '
        Me.colParent.Width = 150
        '
        'colChild
        '
        Me.colChild.Width = 150
        '
        'colPriority
        '
        Me.colPriority.Width = 80
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(12, 222)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(0, 13)
        Me.lblParent.TabIndex = 1
        '
        'cmbParent
        '
        Me.cmbParent.DisplayMember = "DisplayValue"
        Me.cmbParent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParent.Location = New System.Drawing.Point(12, 240)
        Me.cmbParent.Name = "cmbParent"
        Me.cmbParent.Size = New System.Drawing.Size(150, 21)
        Me.cmbParent.TabIndex = 2
        '
        'lblChild
        '
        Me.lblChild.AutoSize = True
        Me.lblChild.Location = New System.Drawing.Point(170, 222)
        Me.lblChild.Name = "lblChild"
        Me.lblChild.Size = New System.Drawing.Size(0, 13)
        Me.lblChild.TabIndex = 3
        '
        'cmbChild
        '
        Me.cmbChild.DisplayMember = "DisplayValue"
        Me.cmbChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChild.Location = New System.Drawing.Point(170, 240)
        Me.cmbChild.Name = "cmbChild"
        Me.cmbChild.Size = New System.Drawing.Size(150, 21)
        Me.cmbChild.TabIndex = 4
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.Location = New System.Drawing.Point(328, 222)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(0, 13)
        Me.lblPriority.TabIndex = 5
        '
        'txtPriority
        '
        Me.txtPriority.Location = New System.Drawing.Point(328, 240)
        Me.txtPriority.MaxLength = 6
        Me.txtPriority.Name = "txtPriority"
        Me.txtPriority.Size = New System.Drawing.Size(80, 20)
        Me.txtPriority.TabIndex = 6
        Me.txtPriority.Text = "1"
        '
        'BO_ADD
        '
        Me.BO_ADD.Location = New System.Drawing.Point(12, 276)
        Me.BO_ADD.Name = "BO_ADD"
        Me.BO_ADD.Size = New System.Drawing.Size(90, 23)
        Me.BO_ADD.TabIndex = 7
        AddHandler Me.BO_ADD.Click, AddressOf Me.BO_ADD_Click
        '
        'BO_DEL
        '
        Me.BO_DEL.Location = New System.Drawing.Point(108, 276)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(90, 23)
        Me.BO_DEL.TabIndex = 8
        AddHandler Me.BO_DEL.Click, AddressOf Me.BO_DEL_Click
        '
        'BO_CLOSE
        '
        Me.BO_CLOSE.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BO_CLOSE.Location = New System.Drawing.Point(318, 276)
        Me.BO_CLOSE.Name = "BO_CLOSE"
        Me.BO_CLOSE.Size = New System.Drawing.Size(90, 23)
        Me.BO_CLOSE.TabIndex = 9
        '
        'FrmOutDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BO_CLOSE
        Me.ClientSize = New System.Drawing.Size(420, 311)
        Me.Controls.Add(Me.RelationGrid)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.cmbParent)
        Me.Controls.Add(Me.lblChild)
        Me.Controls.Add(Me.cmbChild)
        Me.Controls.Add(Me.lblPriority)
        Me.Controls.Add(Me.txtPriority)
        Me.Controls.Add(Me.BO_ADD)
        Me.Controls.Add(Me.BO_DEL)
        Me.Controls.Add(Me.BO_CLOSE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOutDesign"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmOutDesign"
        AddHandler Load, AddressOf Me.FrmOutDesign_Load
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private RelationGrid As System.Windows.Forms.ListView
    Private colParent As System.Windows.Forms.ColumnHeader
    Private colChild As System.Windows.Forms.ColumnHeader
    Private colPriority As System.Windows.Forms.ColumnHeader
    Private lblParent As System.Windows.Forms.Label
    Private cmbParent As System.Windows.Forms.ComboBox
    Private lblChild As System.Windows.Forms.Label
    Private cmbChild As System.Windows.Forms.ComboBox
    Private lblPriority As System.Windows.Forms.Label
    Private txtPriority As System.Windows.Forms.TextBox
    Private BO_ADD As System.Windows.Forms.Button
    Private BO_DEL As System.Windows.Forms.Button
    Private BO_CLOSE As System.Windows.Forms.Button
End Class

Namespace GUI
Partial Class XMLEditor2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (Not components Is Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	#Region "Windows Form Designer generated code"

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	Private Sub InitializeComponent()
		Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
		Me.typeComboBox = New System.Windows.Forms.ComboBox()
		Me.addButton = New System.Windows.Forms.Button()
		Me.renameButton = New System.Windows.Forms.Button()
		Me.deleteButton = New System.Windows.Forms.Button()
		Me.treeView1 = New System.Windows.Forms.TreeView()
		Me.flowLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		' 
		' flowLayoutPanel1
		' 
		Me.flowLayoutPanel1.Controls.Add(Me.typeComboBox)
		Me.flowLayoutPanel1.Controls.Add(Me.addButton)
		Me.flowLayoutPanel1.Controls.Add(Me.renameButton)
		Me.flowLayoutPanel1.Controls.Add(Me.deleteButton)
		Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.flowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
		Me.flowLayoutPanel1.Size = New System.Drawing.Size(467, 41)
		Me.flowLayoutPanel1.TabIndex = 0
		' 
		' typeComboBox
		' 
		Me.typeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.typeComboBox.Location = New System.Drawing.Point(3, 9)
		Me.typeComboBox.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
		Me.typeComboBox.Name = "typeComboBox"
		Me.typeComboBox.Size = New System.Drawing.Size(121, 21)
		Me.typeComboBox.TabIndex = 0
		' 
		' addButton
		' 
		Me.addButton.Location = New System.Drawing.Point(130, 3)
		Me.addButton.Name = "addButton"
		Me.addButton.Size = New System.Drawing.Size(75, 34)
		Me.addButton.TabIndex = 1
		Me.addButton.Text = "Add"
		Me.addButton.UseVisualStyleBackColor = True
		AddHandler Me.addButton.Click, AddressOf Me.addButton_Click
		' 
		' renameButton
		' 
		Me.renameButton.Location = New System.Drawing.Point(211, 3)
		Me.renameButton.Name = "renameButton"
		Me.renameButton.Size = New System.Drawing.Size(75, 34)
		Me.renameButton.TabIndex = 2
		Me.renameButton.Text = "Rename"
		Me.renameButton.UseVisualStyleBackColor = True
		AddHandler Me.renameButton.Click, AddressOf Me.renameButton_Click
		' 
		' deleteButton
		' 
		Me.deleteButton.Location = New System.Drawing.Point(292, 3)
		Me.deleteButton.Name = "deleteButton"
		Me.deleteButton.Size = New System.Drawing.Size(75, 34)
		Me.deleteButton.TabIndex = 3
		Me.deleteButton.Text = "Delete"
		Me.deleteButton.UseVisualStyleBackColor = True
		AddHandler Me.deleteButton.Click, AddressOf Me.deleteButton_Click
		' 
		' treeView1
		' 
		Me.treeView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.treeView1.HideSelection = False
		Me.treeView1.Location = New System.Drawing.Point(0, 41)
		Me.treeView1.Name = "treeView1"
		Me.treeView1.Size = New System.Drawing.Size(467, 324)
		Me.treeView1.TabIndex = 1
		' 
		' XMLEditor2
		' 
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(467, 365)
		Me.Controls.Add(Me.treeView1)
		Me.Controls.Add(Me.flowLayoutPanel1)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "XMLEditor2"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "XML Structure Details"
		AddHandler Me.Load, AddressOf Me.XMLEditor2_Load
		Me.flowLayoutPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub

	#End Region

	Private components As System.ComponentModel.IContainer = Nothing
	Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
	Private typeComboBox As System.Windows.Forms.ComboBox
	Private addButton As System.Windows.Forms.Button
	Private renameButton As System.Windows.Forms.Button
	Private deleteButton As System.Windows.Forms.Button
	Private treeView1 As System.Windows.Forms.TreeView
End Class
End Namespace

Namespace GUI
Partial Class NewXMLStructureDialog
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
		Dim dataGridViewCellStyle As New System.Windows.Forms.DataGridViewCellStyle()
		Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(NewXMLStructureDialog))
		Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
		Me.newButton = New System.Windows.Forms.Button()
		Me.copyButton = New System.Windows.Forms.Button()
		Me.deleteButton = New System.Windows.Forms.Button()
		Me.detailsButton = New System.Windows.Forms.Button()
		Me.dataGridView1 = New System.Windows.Forms.DataGridView()
		Me.XSDESC = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.xSXMID = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.primaryKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.panel1 = New System.Windows.Forms.Panel()
		Me.flowLayoutPanel1.SuspendLayout()
		CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panel1.SuspendLayout()
		Me.SuspendLayout()
		' 
		' flowLayoutPanel1
		' 
		Me.flowLayoutPanel1.Controls.Add(Me.newButton)
		Me.flowLayoutPanel1.Controls.Add(Me.copyButton)
		Me.flowLayoutPanel1.Controls.Add(Me.deleteButton)
		Me.flowLayoutPanel1.Controls.Add(Me.detailsButton)
		Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.flowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
		Me.flowLayoutPanel1.Size = New System.Drawing.Size(467, 41)
		Me.flowLayoutPanel1.TabIndex = 0
		' 
		' newButton
		' 
		Me.newButton.Location = New System.Drawing.Point(3, 3)
		Me.newButton.Name = "newButton"
		Me.newButton.Size = New System.Drawing.Size(75, 34)
		Me.newButton.TabIndex = 1
		Me.newButton.Text = "New"
		Me.newButton.UseVisualStyleBackColor = True
		AddHandler Me.newButton.Click, AddressOf Me.newButton_Click
		' 
		' copyButton
		' 
		Me.copyButton.Location = New System.Drawing.Point(84, 3)
		Me.copyButton.Name = "copyButton"
		Me.copyButton.Size = New System.Drawing.Size(75, 34)
		Me.copyButton.TabIndex = 0
		Me.copyButton.Text = "Copy"
		Me.copyButton.UseVisualStyleBackColor = True
		AddHandler Me.copyButton.Click, AddressOf Me.copyButton_Click
		' 
		' deleteButton
		' 
		Me.deleteButton.Location = New System.Drawing.Point(165, 3)
		Me.deleteButton.Name = "deleteButton"
		Me.deleteButton.Size = New System.Drawing.Size(75, 32)
		Me.deleteButton.TabIndex = 3
		Me.deleteButton.Text = "Delete"
		Me.deleteButton.UseVisualStyleBackColor = True
		AddHandler Me.deleteButton.Click, AddressOf Me.deleteButton_Click
		' 
		' detailsButton
		' 
		Me.detailsButton.Location = New System.Drawing.Point(246, 3)
		Me.detailsButton.Name = "detailsButton"
		Me.detailsButton.Size = New System.Drawing.Size(75, 34)
		Me.detailsButton.TabIndex = 2
		Me.detailsButton.Text = "Details"
		Me.detailsButton.UseVisualStyleBackColor = True
		AddHandler Me.detailsButton.Click, AddressOf Me.detailsButton_Click
		' 
		' dataGridView1
		' 
		dataGridViewCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.dataGridView1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle
		Me.dataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		Me.dataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
		Me.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.XSDESC, Me.xSXMID, Me.primaryKey})
		Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dataGridView1.Location = New System.Drawing.Point(0, 0)
		Me.dataGridView1.MultiSelect = False
		Me.dataGridView1.Name = "dataGridView1"
		Me.dataGridView1.RowHeadersVisible = False
		Me.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dataGridView1.Size = New System.Drawing.Size(467, 224)
		Me.dataGridView1.TabIndex = 1
		AddHandler Me.dataGridView1.CellValueChanged, AddressOf Me.dataGridView1_CellValueChanged
		AddHandler Me.dataGridView1.DoubleClick, AddressOf Me.dataGridView1_DoubleClick
		' 
		' XSDESC
		' 
		Me.XSDESC.DataPropertyName = "XSDESC"
		Me.XSDESC.FillWeight = 54.16244F
		Me.XSDESC.HeaderText = "Description"
		Me.XSDESC.Name = "XSDESC"
		' 
		' xSXMID
		' 
		Me.xSXMID.DataPropertyName = "XSXMID"
		Me.xSXMID.FillWeight = 55.83756F
		Me.xSXMID.HeaderText = "ID"
		Me.xSXMID.Name = "xSXMID"
		Me.xSXMID.ReadOnly = True
		Me.xSXMID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		' 
		' primaryKey
		' 
		Me.primaryKey.DataPropertyName = "XSID"
		Me.primaryKey.HeaderText = "Column1"
		Me.primaryKey.Name = "primaryKey"
		Me.primaryKey.ReadOnly = True
		Me.primaryKey.Visible = False
		' 
		' panel1
		' 
		Me.panel1.Controls.Add(Me.dataGridView1)
		Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panel1.Location = New System.Drawing.Point(0, 41)
		Me.panel1.Name = "panel1"
		Me.panel1.Size = New System.Drawing.Size(467, 224)
		Me.panel1.TabIndex = 2
		' 
		' NewXMLStructureDialog
		' 
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(467, 265)
		Me.Controls.Add(Me.panel1)
		Me.Controls.Add(Me.flowLayoutPanel1)
		Me.Icon = DirectCast(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "NewXMLStructureDialog"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "XML Structure"
		AddHandler Me.Load, AddressOf Me.NewXMLStructureDialog_Load
		Me.flowLayoutPanel1.ResumeLayout(False)
		CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub

	#End Region

	Private components As System.ComponentModel.IContainer = Nothing
	Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
	Private copyButton As System.Windows.Forms.Button
	Private newButton As System.Windows.Forms.Button
	Private detailsButton As System.Windows.Forms.Button
	Private dataGridView1 As System.Windows.Forms.DataGridView
	Private panel1 As System.Windows.Forms.Panel
	Private xSDESCColumn As System.Windows.Forms.DataGridViewTextBoxColumn
	Private xSXMIDColumn As System.Windows.Forms.DataGridViewTextBoxColumn
	Private primaryKey As System.Windows.Forms.DataGridViewTextBoxColumn
	Private XSDESC As System.Windows.Forms.DataGridViewTextBoxColumn
	Private xSXMID As System.Windows.Forms.DataGridViewTextBoxColumn
	Private deleteButton As System.Windows.Forms.Button
End Class
End Namespace

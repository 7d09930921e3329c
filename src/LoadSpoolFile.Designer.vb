Partial Class LoadSpoolFile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.BO_LOAD = New System.Windows.Forms.Button()
        Me.BO_SAVE = New System.Windows.Forms.Button()
        Me.BO_PROP = New System.Windows.Forms.Button()
        Me.BO_DESIGN = New System.Windows.Forms.Button()
        Me.BoExit = New System.Windows.Forms.Button()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbDesign = New System.Windows.Forms.ComboBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.flowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.panel2 = New System.Windows.Forms.Panel()
        Me.Ruler = New System.Windows.Forms.DataGridView()
        Me.lblAreaDesc = New System.Windows.Forms.Label()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.lblField = New System.Windows.Forms.Label()
        Me.lblFieldDesc = New System.Windows.Forms.Label()
        Me.txtArea = New System.Windows.Forms.TextBox()
        Me.txtField = New System.Windows.Forms.TextBox()
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OPCNEWA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCEDITA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCDELA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCINSA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCCLEA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCCOPYA = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCPARENT = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OPCNEWF = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCEDITF = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCDELF = New System.Windows.Forms.ToolStripMenuItem()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.dataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SpoolGrid = New System.Windows.Forms.ListView()
        Me.columnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RulerMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OPCNEWFR = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCEDITFR = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPCDELFR = New System.Windows.Forms.ToolStripMenuItem()
        Me.groupBox1.SuspendLayout()
        Me.flowLayoutPanel1.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.flowLayoutPanel2.SuspendLayout()
        Me.panel2.SuspendLayout()
        CType(Me.Ruler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextMenuStrip1.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RulerMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel1)
        Me.groupBox1.Controls.Add(Me.panel1)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBox1.Location = New System.Drawing.Point(0, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(855, 100)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'flowLayoutPanel1
        '
        Me.flowLayoutPanel1.Controls.Add(Me.BO_LOAD)
        Me.flowLayoutPanel1.Controls.Add(Me.BO_SAVE)
        Me.flowLayoutPanel1.Controls.Add(Me.BO_PROP)
        Me.flowLayoutPanel1.Controls.Add(Me.BO_DESIGN)
        Me.flowLayoutPanel1.Controls.Add(Me.BoExit)
        Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowLayoutPanel1.Location = New System.Drawing.Point(318, 16)
        Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
        Me.flowLayoutPanel1.Size = New System.Drawing.Size(534, 81)
        Me.flowLayoutPanel1.TabIndex = 0
        '
        'BO_LOAD
        '
        Me.BO_LOAD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BO_LOAD.Location = New System.Drawing.Point(3, 3)
        Me.BO_LOAD.Name = "BO_LOAD"
        Me.BO_LOAD.Size = New System.Drawing.Size(75, 75)
        Me.BO_LOAD.TabIndex = 0
        Me.BO_LOAD.Text = "Load Design"
        Me.BO_LOAD.UseVisualStyleBackColor = True
        AddHandler Me.BO_LOAD.Click, AddressOf Me.BO_LOAD_Click
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(84, 3)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(75, 75)
        Me.BO_SAVE.TabIndex = 1
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE.Click, AddressOf Me.BO_SAVE_Click
        '
        'BO_PROP
        '
        Me.BO_PROP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BO_PROP.Location = New System.Drawing.Point(165, 3)
        Me.BO_PROP.Name = "BO_PROP"
        Me.BO_PROP.Size = New System.Drawing.Size(75, 75)
        Me.BO_PROP.TabIndex = 2
        Me.BO_PROP.Text = "Properties"
        Me.BO_PROP.UseVisualStyleBackColor = True
        AddHandler Me.BO_PROP.Click, AddressOf Me.BO_PROP_Click
        '
        'BO_DESIGN
        '
        Me.BO_DESIGN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BO_DESIGN.Location = New System.Drawing.Point(246, 3)
        Me.BO_DESIGN.Name = "BO_DESIGN"
        Me.BO_DESIGN.Size = New System.Drawing.Size(75, 75)
        Me.BO_DESIGN.TabIndex = 3
        Me.BO_DESIGN.Text = "Design"
        Me.BO_DESIGN.UseVisualStyleBackColor = True
        AddHandler Me.BO_DESIGN.Click, AddressOf Me.BO_DESIGN_Click
        '
        'BoExit
        '
        Me.BoExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BoExit.Location = New System.Drawing.Point(327, 3)
        Me.BoExit.Name = "BoExit"
        Me.BoExit.Size = New System.Drawing.Size(75, 75)
        Me.BoExit.TabIndex = 4
        Me.BoExit.Text = "Exit"
        Me.BoExit.UseVisualStyleBackColor = True
        AddHandler Me.BoExit.Click, AddressOf Me.BoExit_Click
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.Label6)
        Me.panel1.Controls.Add(Me.CmbDesign)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.panel1.Location = New System.Drawing.Point(3, 16)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(315, 81)
        Me.panel1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Design"
        '
        'CmbDesign
        '
        Me.CmbDesign.FormattingEnabled = True
        Me.CmbDesign.Location = New System.Drawing.Point(13, 28)
        Me.CmbDesign.Name = "CmbDesign"
        Me.CmbDesign.Size = New System.Drawing.Size(243, 21)
        Me.CmbDesign.TabIndex = 0
        AddHandler Me.CmbDesign.SelectedIndexChanged, AddressOf Me.CmbDesign_SelectedIndexChanged_1
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.flowLayoutPanel2)
        Me.groupBox2.Controls.Add(Me.panel2)
        Me.groupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.groupBox2.Location = New System.Drawing.Point(0, 391)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(855, 178)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.TabStop = False
        AddHandler Me.groupBox2.Enter, AddressOf Me.groupBox2_Enter
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.Check1)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(849, 30)
        Me.flowLayoutPanel2.TabIndex = 10
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.Location = New System.Drawing.Point(3, 3)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(46, 17)
        Me.Check1.TabIndex = 3
        Me.Check1.Text = "*****"
        Me.Check1.UseVisualStyleBackColor = True
        AddHandler Me.Check1.CheckedChanged, AddressOf Me.Check1_CheckedChanged
        '
        'panel2
        '
        Me.panel2.Controls.Add(Me.Ruler)
        Me.panel2.Controls.Add(Me.lblAreaDesc)
        Me.panel2.Controls.Add(Me.lblArea)
        Me.panel2.Controls.Add(Me.lblField)
        Me.panel2.Controls.Add(Me.lblFieldDesc)
        Me.panel2.Controls.Add(Me.txtArea)
        Me.panel2.Controls.Add(Me.txtField)
        Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel2.Location = New System.Drawing.Point(3, 46)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(849, 129)
        Me.panel2.TabIndex = 11
        '
        'Ruler
        '
        Me.Ruler.AllowUserToAddRows = False
        Me.Ruler.AllowUserToDeleteRows = False
        Me.Ruler.AllowUserToResizeColumns = False
        Me.Ruler.AllowUserToResizeRows = False
        Me.Ruler.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Ruler.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Ruler.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Ruler.Location = New System.Drawing.Point(0, 72)
        Me.Ruler.Name = "Ruler"
        Me.Ruler.ReadOnly = True
        Me.Ruler.RowHeadersVisible = False
        Me.Ruler.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Ruler.Size = New System.Drawing.Size(849, 57)
        Me.Ruler.TabIndex = 0
        AddHandler Me.Ruler.CellMouseClick, AddressOf Me.Ruler_CellMouseClick
        AddHandler Me.Ruler.MouseClick, AddressOf Me.Ruler_MouseClick
        '
        'lblAreaDesc
        '
        Me.lblAreaDesc.Location = New System.Drawing.Point(121, 46)
        Me.lblAreaDesc.Name = "lblAreaDesc"
        Me.lblAreaDesc.Size = New System.Drawing.Size(90, 13)
        Me.lblAreaDesc.TabIndex = 8
        Me.lblAreaDesc.Text = "AreaDesc"
        '
        'lblArea
        '
        Me.lblArea.Location = New System.Drawing.Point(152, 16)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(90, 13)
        Me.lblArea.TabIndex = 7
        Me.lblArea.Text = "Area"
        '
        'lblField
        '
        Me.lblField.Location = New System.Drawing.Point(121, 16)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(90, 13)
        Me.lblField.TabIndex = 6
        Me.lblField.Text = "Field"
        '
        'lblFieldDesc
        '
        Me.lblFieldDesc.Location = New System.Drawing.Point(121, 46)
        Me.lblFieldDesc.Name = "lblFieldDesc"
        Me.lblFieldDesc.Size = New System.Drawing.Size(90, 13)
        Me.lblFieldDesc.TabIndex = 5
        Me.lblFieldDesc.Text = "label1"
        '
        'txtArea
        '
        Me.txtArea.Location = New System.Drawing.Point(248, 39)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(166, 20)
        Me.txtArea.TabIndex = 1
        '
        'txtField
        '
        Me.txtField.Location = New System.Drawing.Point(248, 13)
        Me.txtField.Name = "txtField"
        Me.txtField.Size = New System.Drawing.Size(166, 20)
        Me.txtField.TabIndex = 0
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OPCNEWA, Me.OPCEDITA, Me.OPCDELA, Me.OPCINSA, Me.OPCCLEA, Me.OPCCOPYA, Me.OPCPARENT, Me.toolStripSeparator1, Me.OPCNEWF, Me.OPCEDITF, Me.OPCDELF})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(187, 252)
        AddHandler Me.contextMenuStrip1.Opening, AddressOf Me.contextMenuStrip1_Opening
        '
        'OPCNEWA
        '
        Me.OPCNEWA.Name = "OPCNEWA"
        Me.OPCNEWA.Size = New System.Drawing.Size(186, 22)
        Me.OPCNEWA.Text = "New Area"
        AddHandler Me.OPCNEWA.Click, AddressOf Me.OPCNEWA_Click
        '
        'OPCEDITA
        '
        Me.OPCEDITA.Name = "OPCEDITA"
        Me.OPCEDITA.Size = New System.Drawing.Size(186, 22)
        Me.OPCEDITA.Text = "Edit Area"
        AddHandler Me.OPCEDITA.Click, AddressOf Me.OPCEDITA_Click
        '
        'OPCDELA
        '
        Me.OPCDELA.Name = "OPCDELA"
        Me.OPCDELA.Size = New System.Drawing.Size(186, 22)
        Me.OPCDELA.Text = "Delete Area"
        AddHandler Me.OPCDELA.Click, AddressOf Me.OPCDELA_Click
        '
        'OPCINSA
        '
        Me.OPCINSA.Name = "OPCINSA"
        Me.OPCINSA.Size = New System.Drawing.Size(186, 22)
        Me.OPCINSA.Text = "Insert Existing Area"
        AddHandler Me.OPCINSA.Click, AddressOf Me.OPCINSA_Click
        '
        'OPCCLEA
        '
        Me.OPCCLEA.Name = "OPCCLEA"
        Me.OPCCLEA.Size = New System.Drawing.Size(186, 22)
        Me.OPCCLEA.Text = "Clear Existing Area"
        AddHandler Me.OPCCLEA.Click, AddressOf Me.OPCCLEA_Click
        '
        'OPCCOPYA
        '
        Me.OPCCOPYA.Name = "OPCCOPYA"
        Me.OPCCOPYA.Size = New System.Drawing.Size(186, 22)
        Me.OPCCOPYA.Text = "Copy Area"
        AddHandler Me.OPCCOPYA.Click, AddressOf Me.OPCCOPYA_Click
        '
        'OPCPARENT
        '
        Me.OPCPARENT.Name = "OPCPARENT"
        Me.OPCPARENT.Size = New System.Drawing.Size(186, 22)
        Me.OPCPARENT.Text = "Define Area Relations"
        AddHandler Me.OPCPARENT.Click, AddressOf Me.OPCPARENT_Click
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'OPCNEWF
        '
        Me.OPCNEWF.Name = "OPCNEWF"
        Me.OPCNEWF.Size = New System.Drawing.Size(186, 22)
        Me.OPCNEWF.Text = "New Field"
        AddHandler Me.OPCNEWF.Click, AddressOf Me.OPCNEWF_Click
        '
        'OPCEDITF
        '
        Me.OPCEDITF.Name = "OPCEDITF"
        Me.OPCEDITF.Size = New System.Drawing.Size(186, 22)
        Me.OPCEDITF.Text = "Edit Field"
        AddHandler Me.OPCEDITF.Click, AddressOf Me.OPCEDITF_Click
        '
        'OPCDELF
        '
        Me.OPCDELF.Name = "OPCDELF"
        Me.OPCDELF.Size = New System.Drawing.Size(186, 22)
        Me.OPCDELF.Text = "Delete Field"
        AddHandler Me.OPCDELF.Click, AddressOf Me.OPCDELF_Click
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.dataGridView1)
        Me.groupBox3.Controls.Add(Me.SpoolGrid)
        Me.groupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox3.Location = New System.Drawing.Point(0, 100)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(855, 291)
        Me.groupBox3.TabIndex = 2
        Me.groupBox3.TabStop = False
        '
        'dataGridView1
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView1.ContextMenuStrip = Me.contextMenuStrip1
        Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.dataGridView1.MultiSelect = False
        Me.dataGridView1.Name = "dataGridView1"
        Me.dataGridView1.RowHeadersVisible = False
        Me.dataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dataGridView1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridView1.Size = New System.Drawing.Size(849, 272)
        Me.dataGridView1.TabIndex = 1
        AddHandler Me.dataGridView1.CellMouseClick, AddressOf Me.dataGridView1_CellMouseClick
        AddHandler Me.dataGridView1.CellDoubleClick, AddressOf Me.dataGridView1_CellDoubleClick
        AddHandler Me.dataGridView1.DoubleClick, AddressOf Me.dataGridView1_DoubleClick
        AddHandler Me.dataGridView1.MouseDoubleClick, AddressOf Me.dataGridView1_MouseDoubleClick
        AddHandler Me.dataGridView1.RowContextMenuStripNeeded, AddressOf Me.dataGridView1_RowContextMenuStripNeeded
        AddHandler Me.dataGridView1.ColumnAdded, AddressOf Me.dataGridView1_ColumnAdded
        '
        'SpoolGrid
        '
        Me.SpoolGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5, Me.columnHeader6, Me.columnHeader7, Me.columnHeader8, Me.columnHeader9})
        Me.SpoolGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpoolGrid.FullRowSelect = True
        Me.SpoolGrid.GridLines = True
        Me.SpoolGrid.Location = New System.Drawing.Point(3, 16)
        Me.SpoolGrid.Name = "SpoolGrid"
        Me.SpoolGrid.ShowItemToolTips = True
        Me.SpoolGrid.Size = New System.Drawing.Size(849, 272)
        Me.SpoolGrid.TabIndex = 0
        Me.SpoolGrid.UseCompatibleStateImageBehavior = False
        '
        'RulerMenuStrip
        '
        Me.RulerMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OPCNEWFR, Me.OPCEDITFR, Me.OPCDELFR})
        Me.RulerMenuStrip.Name = "RulerMenuStrip"
        Me.RulerMenuStrip.Size = New System.Drawing.Size(136, 70)
        '
        'OPCNEWFR
        '
        Me.OPCNEWFR.Name = "OPCNEWFR"
        Me.OPCNEWFR.Size = New System.Drawing.Size(135, 22)
        Me.OPCNEWFR.Text = "New Field"
        AddHandler Me.OPCNEWFR.Click, AddressOf Me.OPCNEWFR_Click
        '
        'OPCEDITFR
        '
        Me.OPCEDITFR.Name = "OPCEDITFR"
        Me.OPCEDITFR.Size = New System.Drawing.Size(135, 22)
        Me.OPCEDITFR.Text = "Edit Field"
        AddHandler Me.OPCEDITFR.Click, AddressOf Me.OPCEDITFR_Click
        '
        'OPCDELFR
        '
        Me.OPCDELFR.Name = "OPCDELFR"
        Me.OPCDELFR.Size = New System.Drawing.Size(135, 22)
        Me.OPCDELFR.Text = "Delete Field"
        AddHandler Me.OPCDELFR.Click, AddressOf Me.OPCDELFR_Click
        '
        'LoadSpoolFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(855, 569)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "LoadSpoolFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Identigy and Design"
        AddHandler Me.Load, AddressOf Me.LoadSpoolFile_Load
        AddHandler Me.Activated, AddressOf Me.LoadSpoolFile_Activated
        Me.groupBox1.ResumeLayout(False)
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.flowLayoutPanel2.ResumeLayout(False)
        Me.flowLayoutPanel2.PerformLayout()
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        CType(Me.Ruler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RulerMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private groupBox3 As System.Windows.Forms.GroupBox
    Private panel1 As System.Windows.Forms.Panel
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private BO_LOAD As System.Windows.Forms.Button
    Private BO_SAVE As System.Windows.Forms.Button
    Private BO_PROP As System.Windows.Forms.Button
    Private BO_DESIGN As System.Windows.Forms.Button
    Private BoExit As System.Windows.Forms.Button
    Private Label6 As System.Windows.Forms.Label
    Private CmbDesign As System.Windows.Forms.ComboBox
    Private txtArea As System.Windows.Forms.TextBox
    Private txtField As System.Windows.Forms.TextBox
    Private SpoolGrid As System.Windows.Forms.ListView
    Private Check1 As System.Windows.Forms.CheckBox
    Private lblField As System.Windows.Forms.Label
    Private lblFieldDesc As System.Windows.Forms.Label
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
    Private columnHeader5 As System.Windows.Forms.ColumnHeader
    Private columnHeader6 As System.Windows.Forms.ColumnHeader
    Private columnHeader7 As System.Windows.Forms.ColumnHeader
    Private columnHeader8 As System.Windows.Forms.ColumnHeader
    Private columnHeader9 As System.Windows.Forms.ColumnHeader
    Private dataGridView1 As System.Windows.Forms.DataGridView
    Private lblAreaDesc As System.Windows.Forms.Label
    Private lblArea As System.Windows.Forms.Label
    Private Ruler As System.Windows.Forms.DataGridView
    Private contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private OPCNEWA As System.Windows.Forms.ToolStripMenuItem
    Private OPCEDITA As System.Windows.Forms.ToolStripMenuItem
    Private OPCDELA As System.Windows.Forms.ToolStripMenuItem
    Private OPCINSA As System.Windows.Forms.ToolStripMenuItem
    Private OPCCLEA As System.Windows.Forms.ToolStripMenuItem
    Private OPCCOPYA As System.Windows.Forms.ToolStripMenuItem
    Private OPCPARENT As System.Windows.Forms.ToolStripMenuItem
    Private toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private OPCNEWF As System.Windows.Forms.ToolStripMenuItem
    Private OPCEDITF As System.Windows.Forms.ToolStripMenuItem
    Private OPCDELF As System.Windows.Forms.ToolStripMenuItem
    Private panel2 As System.Windows.Forms.Panel
    Private flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private RulerMenuStrip As System.Windows.Forms.ContextMenuStrip
    Private OPCNEWFR As System.Windows.Forms.ToolStripMenuItem
    Private OPCEDITFR As System.Windows.Forms.ToolStripMenuItem
    Private OPCDELFR As System.Windows.Forms.ToolStripMenuItem
End Class

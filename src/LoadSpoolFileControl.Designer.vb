Partial Class LoadSpoolFileControl
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta per il Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.BO_LOAD = New System.Windows.Forms.Button
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.BO_PROP = New System.Windows.Forms.Button
        Me.BO_DESIGN = New System.Windows.Forms.Button
        Me.BoExit = New System.Windows.Forms.Button
        Me.panel1 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbDesign = New System.Windows.Forms.ComboBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.flowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.lblField = New System.Windows.Forms.Label
        Me.txtField = New System.Windows.Forms.TextBox
        Me.lblArea = New System.Windows.Forms.Label
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.CmbType = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmdFormatField = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.NumFraction = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PosEnd = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.panel2 = New System.Windows.Forms.Panel
        Me.Ruler = New System.Windows.Forms.DataGridView
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OPCNEWA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCEDITA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCDELA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCINSA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCCLEA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCCOPYA = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCPARENT = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.OPCNEWF = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCEDITF = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCDELF = New System.Windows.Forms.ToolStripMenuItem
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.dataGridView1 = New System.Windows.Forms.DataGridView
        Me.SpoolGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.RulerMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OPCNEWFR = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCEDITFR = New System.Windows.Forms.ToolStripMenuItem
        Me.OPCDELFR = New System.Windows.Forms.ToolStripMenuItem
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAutoGenerateFields = New System.Windows.Forms.ToolStripMenuItem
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
        Me.groupBox1.Visible = False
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
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(84, 3)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(75, 75)
        Me.BO_SAVE.TabIndex = 1
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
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
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.flowLayoutPanel2)
        Me.groupBox2.Controls.Add(Me.panel2)
        Me.groupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.groupBox2.Location = New System.Drawing.Point(0, 430)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(855, 139)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.TabStop = False
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.Check1)
        Me.flowLayoutPanel2.Controls.Add(Me.chkAutoSave)
        Me.flowLayoutPanel2.Controls.Add(Me.lblField)
        Me.flowLayoutPanel2.Controls.Add(Me.txtField)
        Me.flowLayoutPanel2.Controls.Add(Me.lblArea)
        Me.flowLayoutPanel2.Controls.Add(Me.txtArea)
        Me.flowLayoutPanel2.Controls.Add(Me.label1)
        Me.flowLayoutPanel2.Controls.Add(Me.CmbType)
        Me.flowLayoutPanel2.Controls.Add(Me.Label7)
        Me.flowLayoutPanel2.Controls.Add(Me.CmdFormatField)
        Me.flowLayoutPanel2.Controls.Add(Me.Label8)
        Me.flowLayoutPanel2.Controls.Add(Me.NumFraction)
        Me.flowLayoutPanel2.Controls.Add(Me.Label4)
        Me.flowLayoutPanel2.Controls.Add(Me.PosEnd)
        Me.flowLayoutPanel2.Controls.Add(Me.btnSave)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(849, 53)
        Me.flowLayoutPanel2.TabIndex = 10
        '
        'Check1
        '
        Me.Check1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Check1.AutoSize = True
        Me.Check1.Location = New System.Drawing.Point(3, 5)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(46, 17)
        Me.Check1.TabIndex = 3
        Me.Check1.Text = "*****"
        Me.Check1.UseVisualStyleBackColor = True
        '
        'chkAutoSave
        '
        Me.chkAutoSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoSave.AutoSize = True
        Me.chkAutoSave.Location = New System.Drawing.Point(55, 5)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(73, 17)
        Me.chkAutoSave.TabIndex = 23
        Me.chkAutoSave.Text = "auto save"
        Me.chkAutoSave.UseVisualStyleBackColor = True
        '
        'lblField
        '
        Me.lblField.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblField.Location = New System.Drawing.Point(134, 7)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(35, 13)
        Me.lblField.TabIndex = 6
        Me.lblField.Text = "Field"
        Me.lblField.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtField
        '
        Me.txtField.Location = New System.Drawing.Point(175, 3)
        Me.txtField.Name = "txtField"
        Me.txtField.Size = New System.Drawing.Size(166, 20)
        Me.txtField.TabIndex = 0
        '
        'lblArea
        '
        Me.lblArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArea.Location = New System.Drawing.Point(347, 7)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(35, 13)
        Me.lblArea.TabIndex = 7
        Me.lblArea.Text = "Area"
        Me.lblArea.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblArea.Visible = False
        '
        'txtArea
        '
        Me.txtArea.Location = New System.Drawing.Point(388, 3)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(166, 20)
        Me.txtArea.TabIndex = 1
        '
        'label1
        '
        Me.label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(560, 7)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(31, 13)
        Me.label1.TabIndex = 18
        Me.label1.Text = "Type"
        '
        'CmbType
        '
        Me.CmbType.FormattingEnabled = True
        Me.CmbType.Location = New System.Drawing.Point(597, 3)
        Me.CmbType.Name = "CmbType"
        Me.CmbType.Size = New System.Drawing.Size(126, 21)
        Me.CmbType.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(729, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Field Format"
        '
        'CmdFormatField
        '
        Me.CmdFormatField.FormattingEnabled = True
        Me.CmdFormatField.Location = New System.Drawing.Point(3, 30)
        Me.CmdFormatField.Name = "CmdFormatField"
        Me.CmdFormatField.Size = New System.Drawing.Size(126, 21)
        Me.CmdFormatField.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(135, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Num. Frac"
        '
        'NumFraction
        '
        Me.NumFraction.AcceptsTab = True
        Me.NumFraction.Location = New System.Drawing.Point(197, 30)
        Me.NumFraction.Name = "NumFraction"
        Me.NumFraction.Size = New System.Drawing.Size(66, 20)
        Me.NumFraction.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(269, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "To"
        '
        'PosEnd
        '
        Me.PosEnd.Location = New System.Drawing.Point(295, 30)
        Me.PosEnd.Name = "PosEnd"
        Me.PosEnd.Size = New System.Drawing.Size(68, 20)
        Me.PosEnd.TabIndex = 24
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(369, 30)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(87, 20)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'panel2
        '
        Me.panel2.Controls.Add(Me.Ruler)
        Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel2.Location = New System.Drawing.Point(3, 69)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(849, 67)
        Me.panel2.TabIndex = 11
        '
        'Ruler
        '
        Me.Ruler.AllowUserToAddRows = False
        Me.Ruler.AllowUserToDeleteRows = False
        Me.Ruler.AllowUserToResizeColumns = False
        Me.Ruler.AllowUserToResizeRows = False
        Me.Ruler.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader
        Me.Ruler.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.Ruler.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Ruler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ruler.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Ruler.Location = New System.Drawing.Point(0, 0)
        Me.Ruler.Name = "Ruler"
        Me.Ruler.ReadOnly = True
        Me.Ruler.RowHeadersVisible = False
        Me.Ruler.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Ruler.Size = New System.Drawing.Size(849, 67)
        Me.Ruler.TabIndex = 0
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OPCNEWA, Me.OPCEDITA, Me.OPCDELA, Me.OPCINSA, Me.OPCCLEA, Me.OPCCOPYA, Me.OPCPARENT, Me.toolStripSeparator1, Me.OPCNEWF, Me.OPCEDITF, Me.OPCDELF, Me.btnAutoGenerateFields})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(187, 274)
        '
        'OPCNEWA
        '
        Me.OPCNEWA.Name = "OPCNEWA"
        Me.OPCNEWA.Size = New System.Drawing.Size(186, 22)
        Me.OPCNEWA.Text = "New Area"
        '
        'OPCEDITA
        '
        Me.OPCEDITA.Name = "OPCEDITA"
        Me.OPCEDITA.Size = New System.Drawing.Size(186, 22)
        Me.OPCEDITA.Text = "Edit Area"
        '
        'OPCDELA
        '
        Me.OPCDELA.Name = "OPCDELA"
        Me.OPCDELA.Size = New System.Drawing.Size(186, 22)
        Me.OPCDELA.Text = "Delete Area"
        '
        'OPCINSA
        '
        Me.OPCINSA.Name = "OPCINSA"
        Me.OPCINSA.Size = New System.Drawing.Size(186, 22)
        Me.OPCINSA.Text = "Insert Existing Area"
        '
        'OPCCLEA
        '
        Me.OPCCLEA.Name = "OPCCLEA"
        Me.OPCCLEA.Size = New System.Drawing.Size(186, 22)
        Me.OPCCLEA.Text = "Clear Existing Area"
        '
        'OPCCOPYA
        '
        Me.OPCCOPYA.Name = "OPCCOPYA"
        Me.OPCCOPYA.Size = New System.Drawing.Size(186, 22)
        Me.OPCCOPYA.Text = "Copy Area"
        '
        'OPCPARENT
        '
        Me.OPCPARENT.Name = "OPCPARENT"
        Me.OPCPARENT.Size = New System.Drawing.Size(186, 22)
        Me.OPCPARENT.Text = "Define Area Relations"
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
        '
        'OPCEDITF
        '
        Me.OPCEDITF.Name = "OPCEDITF"
        Me.OPCEDITF.Size = New System.Drawing.Size(186, 22)
        Me.OPCEDITF.Text = "Edit Field"
        '
        'OPCDELF
        '
        Me.OPCDELF.Name = "OPCDELF"
        Me.OPCDELF.Size = New System.Drawing.Size(186, 22)
        Me.OPCDELF.Text = "Delete Field"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.dataGridView1)
        Me.groupBox3.Controls.Add(Me.SpoolGrid)
        Me.groupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox3.Location = New System.Drawing.Point(0, 100)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(855, 330)
        Me.groupBox3.TabIndex = 2
        Me.groupBox3.TabStop = False
        '
        'dataGridView1
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.dataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dataGridView1.ContextMenuStrip = Me.contextMenuStrip1
        Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.dataGridView1.MultiSelect = False
        Me.dataGridView1.Name = "dataGridView1"
        Me.dataGridView1.RowHeadersVisible = False
        Me.dataGridView1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridView1.Size = New System.Drawing.Size(849, 311)
        Me.dataGridView1.TabIndex = 1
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
        Me.SpoolGrid.Size = New System.Drawing.Size(849, 311)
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
        '
        'OPCEDITFR
        '
        Me.OPCEDITFR.Name = "OPCEDITFR"
        Me.OPCEDITFR.Size = New System.Drawing.Size(135, 22)
        Me.OPCEDITFR.Text = "Edit Field"
        '
        'OPCDELFR
        '
        Me.OPCDELFR.Name = "OPCDELFR"
        Me.OPCDELFR.Size = New System.Drawing.Size(135, 22)
        Me.OPCDELFR.Text = "Delete Field"
        '
        'btnAutoGenerateFields
        '
        Me.btnAutoGenerateFields.Name = "btnAutoGenerateFields"
        Me.btnAutoGenerateFields.Size = New System.Drawing.Size(186, 22)
        Me.btnAutoGenerateFields.Text = "Auto Generate Fields"
        '
        'LoadSpoolFileControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "LoadSpoolFileControl"
        Me.Size = New System.Drawing.Size(855, 569)
        Me.groupBox1.ResumeLayout(False)
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.flowLayoutPanel2.ResumeLayout(False)
        Me.flowLayoutPanel2.PerformLayout()
        Me.panel2.ResumeLayout(False)
        CType(Me.Ruler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RulerMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BO_LOAD As System.Windows.Forms.Button
    Friend WithEvents BO_SAVE As System.Windows.Forms.Button
    Friend WithEvents BO_PROP As System.Windows.Forms.Button
    Friend WithEvents BO_DESIGN As System.Windows.Forms.Button
    Friend WithEvents BoExit As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbDesign As System.Windows.Forms.ComboBox
    Friend WithEvents txtArea As System.Windows.Forms.TextBox
    Friend WithEvents txtField As System.Windows.Forms.TextBox
    Friend WithEvents SpoolGrid As System.Windows.Forms.ListView
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents columnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents dataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents Ruler As System.Windows.Forms.DataGridView
    Friend WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OPCNEWA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCEDITA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCDELA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCINSA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCCLEA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCCOPYA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCPARENT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OPCNEWF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCEDITF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCDELF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panel2 As System.Windows.Forms.Panel
    Friend WithEvents flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RulerMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OPCNEWFR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCEDITFR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPCDELFR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmdFormatField As System.Windows.Forms.ComboBox
    Friend WithEvents CmbType As System.Windows.Forms.ComboBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumFraction As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PosEnd As System.Windows.Forms.TextBox
    Friend WithEvents btnAutoGenerateFields As System.Windows.Forms.ToolStripMenuItem

End Class

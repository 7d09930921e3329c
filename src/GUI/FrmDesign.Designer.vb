Namespace GUI
Partial Class FrmDesign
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDesign))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Id = New System.Windows.Forms.TextBox
        Me.ShortName = New System.Windows.Forms.TextBox
        Me.Description = New System.Windows.Forms.TextBox
        Me.BO_NEW = New System.Windows.Forms.Button
        Me.BO_AREAFIELD = New System.Windows.Forms.Button
        Me.BO_DEL = New System.Windows.Forms.Button
        Me.BO_COPY = New System.Windows.Forms.Button
        Me.OutputGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ODescrSh = New System.Windows.Forms.TextBox
        Me.ODescr = New System.Windows.Forms.TextBox
        Me.ODesignId = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.panel2 = New System.Windows.Forms.Panel
        Me.label7 = New System.Windows.Forms.Label
        Me.xmlCreateButton = New System.Windows.Forms.Button
        Me.BoStyles = New System.Windows.Forms.Button
        Me.xmlComboBox = New System.Windows.Forms.ComboBox
        Me.flowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.panel1 = New System.Windows.Forms.Panel
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.BO_SAVE1 = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.panel2.SuspendLayout()
        Me.flowLayoutPanel2.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.flowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Design Id"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Short Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Description"
        '
        'Id
        '
        Me.Id.Location = New System.Drawing.Point(87, 12)
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Id.Size = New System.Drawing.Size(128, 20)
        Me.Id.TabIndex = 8
        '
        'ShortName
        '
        Me.ShortName.Location = New System.Drawing.Point(87, 39)
        Me.ShortName.Name = "ShortName"
        Me.ShortName.ReadOnly = True
        Me.ShortName.Size = New System.Drawing.Size(128, 20)
        Me.ShortName.TabIndex = 9
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(87, 67)
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Size = New System.Drawing.Size(221, 20)
        Me.Description.TabIndex = 10
        '
        'BO_NEW
        '
        Me.BO_NEW.Location = New System.Drawing.Point(3, 3)
        Me.BO_NEW.Name = "BO_NEW"
        Me.BO_NEW.Size = New System.Drawing.Size(75, 34)
        Me.BO_NEW.TabIndex = 0
        Me.BO_NEW.Text = "New"
        Me.BO_NEW.UseVisualStyleBackColor = True
        AddHandler Me.BO_NEW.Click, AddressOf Me.BO_NEW_Click
        '
        'BO_AREAFIELD
        '
        Me.BO_AREAFIELD.Location = New System.Drawing.Point(246, 3)
        Me.BO_AREAFIELD.Name = "BO_AREAFIELD"
        Me.BO_AREAFIELD.Size = New System.Drawing.Size(114, 34)
        Me.BO_AREAFIELD.TabIndex = 3
        Me.BO_AREAFIELD.Text = "Add Area and Fields"
        Me.BO_AREAFIELD.UseVisualStyleBackColor = True
        AddHandler Me.BO_AREAFIELD.Click, AddressOf Me.BO_AREAFIELD_Click
        '
        'BO_DEL
        '
        Me.BO_DEL.Location = New System.Drawing.Point(165, 3)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(75, 34)
        Me.BO_DEL.TabIndex = 2
        Me.BO_DEL.Text = "Delete"
        Me.BO_DEL.UseVisualStyleBackColor = True
        AddHandler Me.BO_DEL.Click, AddressOf Me.BO_DEL_Click
        '
        'BO_COPY
        '
        Me.BO_COPY.Location = New System.Drawing.Point(84, 3)
        Me.BO_COPY.Name = "BO_COPY"
        Me.BO_COPY.Size = New System.Drawing.Size(75, 34)
        Me.BO_COPY.TabIndex = 1
        Me.BO_COPY.Text = "Copy Design"
        Me.BO_COPY.UseVisualStyleBackColor = True
        AddHandler Me.BO_COPY.Click, AddressOf Me.BO_COPY_Click
        '
        'OutputGrid
        '
        Me.OutputGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.OutputGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader6, Me.columnHeader4})
        Me.OutputGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputGrid.FullRowSelect = True
        Me.OutputGrid.GridLines = True
        Me.OutputGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.OutputGrid.Location = New System.Drawing.Point(3, 56)
        Me.OutputGrid.MultiSelect = False
        Me.OutputGrid.Name = "OutputGrid"
        Me.OutputGrid.Size = New System.Drawing.Size(569, 173)
        Me.OutputGrid.TabIndex = 18
        Me.OutputGrid.UseCompatibleStateImageBehavior = False
        Me.OutputGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.OutputGrid.SelectedIndexChanged, AddressOf Me.OutputGrid_SelectedIndexChanged
        AddHandler Me.OutputGrid.DoubleClick, AddressOf Me.OutputGrid_DoubleClick
        AddHandler Me.OutputGrid.Click, AddressOf Me.OutputGrid_Click
        '
        'columnHeader1
        '
        Me.columnHeader1.Width = 106
        '
        'columnHeader2
        '
        Me.columnHeader2.Width = 146
        '
        'columnHeader3
        '
        Me.columnHeader3.Width = 79
        '
        'columnHeader6
        '
        Me.columnHeader6.Width = 80
        '
        'columnHeader4
        '
        Me.columnHeader4.Width = 94
        '
        'ODescrSh
        '
        Me.ODescrSh.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ODescrSh.Location = New System.Drawing.Point(103, 31)
        Me.ODescrSh.MaxLength = 10
        Me.ODescrSh.Name = "ODescrSh"
        Me.ODescrSh.Size = New System.Drawing.Size(128, 20)
        Me.ODescrSh.TabIndex = 0
        '
        'ODescr
        '
        Me.ODescr.Location = New System.Drawing.Point(103, 57)
        Me.ODescr.Name = "ODescr"
        Me.ODescr.Size = New System.Drawing.Size(307, 20)
        Me.ODescr.TabIndex = 1
        '
        'ODesignId
        '
        Me.ODesignId.Location = New System.Drawing.Point(103, 5)
        Me.ODesignId.Name = "ODesignId"
        Me.ODesignId.ReadOnly = True
        Me.ODesignId.Size = New System.Drawing.Size(128, 20)
        Me.ODesignId.TabIndex = 22
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Description"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Design Id"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.OutputGrid)
        Me.groupBox1.Controls.Add(Me.panel2)
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel2)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(0, 100)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(575, 337)
        Me.groupBox1.TabIndex = 27
        Me.groupBox1.TabStop = False
        '
        'panel2
        '
        Me.panel2.Controls.Add(Me.label7)
        Me.panel2.Controls.Add(Me.xmlCreateButton)
        Me.panel2.Controls.Add(Me.BoStyles)
        Me.panel2.Controls.Add(Me.xmlComboBox)
        Me.panel2.Controls.Add(Me.Label6)
        Me.panel2.Controls.Add(Me.Label4)
        Me.panel2.Controls.Add(Me.Label5)
        Me.panel2.Controls.Add(Me.ODescrSh)
        Me.panel2.Controls.Add(Me.ODescr)
        Me.panel2.Controls.Add(Me.ODesignId)
        Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel2.Location = New System.Drawing.Point(3, 229)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(569, 105)
        Me.panel2.TabIndex = 26
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(3, 81)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(75, 13)
        Me.label7.TabIndex = 32
        Me.label7.Text = "XML Structure"
        '
        'xmlCreateButton
        '
        Me.xmlCreateButton.Location = New System.Drawing.Point(472, 72)
        Me.xmlCreateButton.Name = "xmlCreateButton"
        Me.xmlCreateButton.Size = New System.Drawing.Size(93, 30)
        Me.xmlCreateButton.TabIndex = 4
        Me.xmlCreateButton.Text = "New Structure"
        Me.xmlCreateButton.UseVisualStyleBackColor = True
        AddHandler Me.xmlCreateButton.Click, AddressOf Me.xmlCreateButton_Click
        '
        'BoStyles
        '
        Me.BoStyles.Location = New System.Drawing.Point(472, 5)
        Me.BoStyles.Name = "BoStyles"
        Me.BoStyles.Size = New System.Drawing.Size(93, 32)
        Me.BoStyles.TabIndex = 3
        Me.BoStyles.Text = "Styles"
        Me.BoStyles.UseVisualStyleBackColor = True
        AddHandler Me.BoStyles.Click, AddressOf Me.BoStyles_Click
        '
        'xmlComboBox
        '
        Me.xmlComboBox.FormattingEnabled = True
        Me.xmlComboBox.Location = New System.Drawing.Point(103, 81)
        Me.xmlComboBox.Name = "xmlComboBox"
        Me.xmlComboBox.Size = New System.Drawing.Size(307, 21)
        Me.xmlComboBox.TabIndex = 2
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.BO_NEW)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_COPY)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_DEL)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_AREAFIELD)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(569, 40)
        Me.flowLayoutPanel2.TabIndex = 18
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.Description)
        Me.panel1.Controls.Add(Me.Id)
        Me.panel1.Controls.Add(Me.ShortName)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(575, 100)
        Me.panel1.TabIndex = 28
        '
        'flowLayoutPanel1
        '
        Me.flowLayoutPanel1.Controls.Add(Me.BO_SAVE1)
        Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flowLayoutPanel1.Location = New System.Drawing.Point(0, 437)
        Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
        Me.flowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.flowLayoutPanel1.Size = New System.Drawing.Size(575, 50)
        Me.flowLayoutPanel1.TabIndex = 29
        '
        'BO_SAVE1
        '
        Me.BO_SAVE1.Location = New System.Drawing.Point(475, 3)
        Me.BO_SAVE1.Name = "BO_SAVE1"
        Me.BO_SAVE1.Size = New System.Drawing.Size(97, 47)
        Me.BO_SAVE1.TabIndex = 0
        Me.BO_SAVE1.Text = "Save"
        Me.BO_SAVE1.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE1.Click, AddressOf Me.BO_SAVE1_Click
        '
        'FrmDesign
        '
        Me.AcceptButton = Me.BO_SAVE1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 487)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.flowLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output Design Update"
        AddHandler Me.Load, AddressOf Me.FrmDesign_Load
        Me.groupBox1.ResumeLayout(False)
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        Me.flowLayoutPanel2.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private Label1 As System.Windows.Forms.Label
    Private Label2 As System.Windows.Forms.Label
    Private Label3 As System.Windows.Forms.Label
    Private Id As System.Windows.Forms.TextBox
    Private ShortName As System.Windows.Forms.TextBox
    Private Description As System.Windows.Forms.TextBox
    Private BO_NEW As System.Windows.Forms.Button
    Private BO_AREAFIELD As System.Windows.Forms.Button
    Private BO_DEL As System.Windows.Forms.Button
    Private BO_COPY As System.Windows.Forms.Button
    Private OutputGrid As System.Windows.Forms.ListView
    Private ODescrSh As System.Windows.Forms.TextBox
    Private ODescr As System.Windows.Forms.TextBox
    Private ODesignId As System.Windows.Forms.TextBox
    Private Label6 As System.Windows.Forms.Label
    Private Label5 As System.Windows.Forms.Label
    Private Label4 As System.Windows.Forms.Label
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private panel1 As System.Windows.Forms.Panel
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private BO_SAVE1 As System.Windows.Forms.Button
    Private panel2 As System.Windows.Forms.Panel
    Private BoStyles As System.Windows.Forms.Button
    Private flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader6 As System.Windows.Forms.ColumnHeader
    Private xmlComboBox As System.Windows.Forms.ComboBox
    Private label7 As System.Windows.Forms.Label
    Private xmlCreateButton As System.Windows.Forms.Button
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
End Class
End Namespace

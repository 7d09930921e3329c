Namespace GUI
Partial Class FrmDesignAreaFields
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
        Me.panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ODesignId = New System.Windows.Forms.TextBox
        Me.ODescrSh = New System.Windows.Forms.TextBox
        Me.ODescr = New System.Windows.Forms.TextBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.AreaFieldGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.flowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.BO_ADD = New System.Windows.Forms.Button
        Me.BO_ADDALLFIELD = New System.Windows.Forms.Button
        Me.BO_DEL = New System.Windows.Forms.Button
        Me.BO_DELAREA = New System.Windows.Forms.Button
        Me.panel2 = New System.Windows.Forms.Panel
        Me.LblArea = New System.Windows.Forms.Label
        Me.AreaText = New System.Windows.Forms.TextBox
        Me.LblField = New System.Windows.Forms.Label
        Me.FieldText = New System.Windows.Forms.TextBox
        Me.LblSequence = New System.Windows.Forms.Label
        Me.Sequence = New System.Windows.Forms.TextBox
        Me.LblColumn = New System.Windows.Forms.Label
        Me.ColumnNum = New System.Windows.Forms.TextBox
        Me.LblBlankLines = New System.Windows.Forms.Label
        Me.BlankLines = New System.Windows.Forms.TextBox
        Me.LblStyle = New System.Windows.Forms.Label
        Me.StyleCombo = New System.Windows.Forms.ComboBox
        Me.LblXmlPosition = New System.Windows.Forms.Label
        Me.XmlPositionCombo = New System.Windows.Forms.ComboBox
        Me.LblOutputFormat = New System.Windows.Forms.Label
        Me.FormatCombo = New System.Windows.Forms.ComboBox
        Me.IgnoreFlag = New System.Windows.Forms.CheckBox
        Me.BreakLine = New System.Windows.Forms.CheckBox
        Me.RepeatParent = New System.Windows.Forms.CheckBox
        Me.OnlyOneOcc = New System.Windows.Forms.CheckBox
        Me.flowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.panel1.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.flowLayoutPanel2.SuspendLayout()
        Me.panel2.SuspendLayout()
        Me.flowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.ODesignId)
        Me.panel1.Controls.Add(Me.ODescrSh)
        Me.panel1.Controls.Add(Me.ODescr)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(900, 64)
        Me.panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Output Design Id"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(250, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Short Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Description"
        '
        'ODesignId
        '
        Me.ODesignId.Location = New System.Drawing.Point(110, 9)
        Me.ODesignId.Name = "ODesignId"
        Me.ODesignId.ReadOnly = True
        Me.ODesignId.Size = New System.Drawing.Size(120, 20)
        Me.ODesignId.TabIndex = 1
        '
        'ODescrSh
        '
        Me.ODescrSh.Location = New System.Drawing.Point(340, 9)
        Me.ODescrSh.Name = "ODescrSh"
        Me.ODescrSh.ReadOnly = True
        Me.ODescrSh.Size = New System.Drawing.Size(128, 20)
        Me.ODescrSh.TabIndex = 3
        '
        'ODescr
        '
        Me.ODescr.Location = New System.Drawing.Point(110, 36)
        Me.ODescr.Name = "ODescr"
        Me.ODescr.ReadOnly = True
        Me.ODescr.Size = New System.Drawing.Size(358, 20)
        Me.ODescr.TabIndex = 5
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.AreaFieldGrid)
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel2)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(0, 64)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(900, 306)
        Me.groupBox1.TabIndex = 1
        Me.groupBox1.TabStop = False
        '
        'AreaFieldGrid
        '
        Me.AreaFieldGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5, Me.columnHeader6, Me.columnHeader7, Me.columnHeader8, Me.columnHeader9, Me.columnHeader10, Me.columnHeader11, Me.columnHeader12, Me.columnHeader13, Me.columnHeader14})
        Me.AreaFieldGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreaFieldGrid.FullRowSelect = True
        Me.AreaFieldGrid.GridLines = True
        Me.AreaFieldGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.AreaFieldGrid.HideSelection = False
        Me.AreaFieldGrid.Location = New System.Drawing.Point(3, 56)
        Me.AreaFieldGrid.MultiSelect = False
        Me.AreaFieldGrid.Name = "AreaFieldGrid"
        Me.AreaFieldGrid.Size = New System.Drawing.Size(894, 247)
        Me.AreaFieldGrid.TabIndex = 1
        Me.AreaFieldGrid.UseCompatibleStateImageBehavior = False
        Me.AreaFieldGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.AreaFieldGrid.SelectedIndexChanged, AddressOf Me.AreaFieldGrid_SelectedIndexChanged
        '
        'columnHeader1
        '
        Me.columnHeader1.Width = 45
        '
        'columnHeader2
        '
        Me.columnHeader2.Width = 90
        '
        'columnHeader3
        '
        Me.columnHeader3.Width = 45
        '
        'columnHeader4
        '
        Me.columnHeader4.Width = 100
        '
        'columnHeader5
        '
        Me.columnHeader5.Width = 65
        '
        'columnHeader6
        '
        Me.columnHeader6.Width = 50
        '
        'columnHeader7
        '
        Me.columnHeader7.Width = 65
        '
        'columnHeader8
        '
        Me.columnHeader8.Width = 65
        '
        'columnHeader9
        '
        Me.columnHeader9.Width = 55
        '
        'columnHeader10
        '
        Me.columnHeader10.Width = 85
        '
        'columnHeader11
        '
        Me.columnHeader11.Width = 70
        '
        'columnHeader12
        '
        Me.columnHeader12.Width = 70
        '
        'columnHeader13
        '
        Me.columnHeader13.Width = 85
        '
        'columnHeader14
        '
        Me.columnHeader14.Width = 110
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.BO_ADD)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_ADDALLFIELD)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_DEL)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_DELAREA)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(894, 40)
        Me.flowLayoutPanel2.TabIndex = 0
        '
        'BO_ADD
        '
        Me.BO_ADD.Location = New System.Drawing.Point(3, 3)
        Me.BO_ADD.Name = "BO_ADD"
        Me.BO_ADD.Size = New System.Drawing.Size(100, 34)
        Me.BO_ADD.TabIndex = 0
        Me.BO_ADD.Text = "Add Field"
        Me.BO_ADD.UseVisualStyleBackColor = True
        AddHandler Me.BO_ADD.Click, AddressOf Me.BO_ADD_Click
        '
        'BO_ADDALLFIELD
        '
        Me.BO_ADDALLFIELD.Location = New System.Drawing.Point(109, 3)
        Me.BO_ADDALLFIELD.Name = "BO_ADDALLFIELD"
        Me.BO_ADDALLFIELD.Size = New System.Drawing.Size(100, 34)
        Me.BO_ADDALLFIELD.TabIndex = 1
        Me.BO_ADDALLFIELD.Text = "Add All Fields"
        Me.BO_ADDALLFIELD.UseVisualStyleBackColor = True
        AddHandler Me.BO_ADDALLFIELD.Click, AddressOf Me.BO_ADDALLFIELD_Click
        '
        'BO_DEL
        '
        Me.BO_DEL.Location = New System.Drawing.Point(215, 3)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(100, 34)
        Me.BO_DEL.TabIndex = 2
        Me.BO_DEL.Text = "Delete"
        Me.BO_DEL.UseVisualStyleBackColor = True
        AddHandler Me.BO_DEL.Click, AddressOf Me.BO_DEL_Click
        '
        'BO_DELAREA
        '
        Me.BO_DELAREA.Location = New System.Drawing.Point(321, 3)
        Me.BO_DELAREA.Name = "BO_DELAREA"
        Me.BO_DELAREA.Size = New System.Drawing.Size(100, 34)
        Me.BO_DELAREA.TabIndex = 3
        Me.BO_DELAREA.Text = "Remove Area"
        Me.BO_DELAREA.UseVisualStyleBackColor = True
        AddHandler Me.BO_DELAREA.Click, AddressOf Me.BO_DELAREA_Click
        '
        'panel2
        '
        Me.panel2.Controls.Add(Me.LblArea)
        Me.panel2.Controls.Add(Me.AreaText)
        Me.panel2.Controls.Add(Me.LblField)
        Me.panel2.Controls.Add(Me.FieldText)
        Me.panel2.Controls.Add(Me.LblSequence)
        Me.panel2.Controls.Add(Me.Sequence)
        Me.panel2.Controls.Add(Me.LblColumn)
        Me.panel2.Controls.Add(Me.ColumnNum)
        Me.panel2.Controls.Add(Me.LblBlankLines)
        Me.panel2.Controls.Add(Me.BlankLines)
        Me.panel2.Controls.Add(Me.LblStyle)
        Me.panel2.Controls.Add(Me.StyleCombo)
        Me.panel2.Controls.Add(Me.LblXmlPosition)
        Me.panel2.Controls.Add(Me.XmlPositionCombo)
        Me.panel2.Controls.Add(Me.LblOutputFormat)
        Me.panel2.Controls.Add(Me.FormatCombo)
        Me.panel2.Controls.Add(Me.IgnoreFlag)
        Me.panel2.Controls.Add(Me.BreakLine)
        Me.panel2.Controls.Add(Me.RepeatParent)
        Me.panel2.Controls.Add(Me.OnlyOneOcc)
        Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel2.Enabled = False
        Me.panel2.Location = New System.Drawing.Point(0, 370)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(900, 120)
        Me.panel2.TabIndex = 2
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.Location = New System.Drawing.Point(3, 9)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.Size = New System.Drawing.Size(29, 13)
        Me.LblArea.TabIndex = 0
        Me.LblArea.Text = "Area"
        '
        'AreaText
        '
        Me.AreaText.Location = New System.Drawing.Point(110, 6)
        Me.AreaText.Name = "AreaText"
        Me.AreaText.ReadOnly = True
        Me.AreaText.Size = New System.Drawing.Size(200, 20)
        Me.AreaText.TabIndex = 1
        '
        'LblField
        '
        Me.LblField.AutoSize = True
        Me.LblField.Location = New System.Drawing.Point(330, 9)
        Me.LblField.Name = "LblField"
        Me.LblField.Size = New System.Drawing.Size(29, 13)
        Me.LblField.TabIndex = 2
        Me.LblField.Text = "Field"
        '
        'FieldText
        '
        Me.FieldText.Location = New System.Drawing.Point(430, 6)
        Me.FieldText.Name = "FieldText"
        Me.FieldText.ReadOnly = True
        Me.FieldText.Size = New System.Drawing.Size(200, 20)
        Me.FieldText.TabIndex = 3
        '
        'LblSequence
        '
        Me.LblSequence.AutoSize = True
        Me.LblSequence.Location = New System.Drawing.Point(3, 36)
        Me.LblSequence.Name = "LblSequence"
        Me.LblSequence.Size = New System.Drawing.Size(56, 13)
        Me.LblSequence.TabIndex = 4
        Me.LblSequence.Text = "Sequence"
        '
        'Sequence
        '
        Me.Sequence.Location = New System.Drawing.Point(110, 33)
        Me.Sequence.MaxLength = 6
        Me.Sequence.Name = "Sequence"
        Me.Sequence.Size = New System.Drawing.Size(60, 20)
        Me.Sequence.TabIndex = 5
        '
        'LblColumn
        '
        Me.LblColumn.AutoSize = True
        Me.LblColumn.Location = New System.Drawing.Point(180, 36)
        Me.LblColumn.Name = "LblColumn"
        Me.LblColumn.Size = New System.Drawing.Size(42, 13)
        Me.LblColumn.TabIndex = 6
        Me.LblColumn.Text = "Column"
        '
        'ColumnNum
        '
        Me.ColumnNum.Location = New System.Drawing.Point(250, 33)
        Me.ColumnNum.MaxLength = 3
        Me.ColumnNum.Name = "ColumnNum"
        Me.ColumnNum.Size = New System.Drawing.Size(60, 20)
        Me.ColumnNum.TabIndex = 7
        '
        'LblBlankLines
        '
        Me.LblBlankLines.AutoSize = True
        Me.LblBlankLines.Location = New System.Drawing.Point(330, 36)
        Me.LblBlankLines.Name = "LblBlankLines"
        Me.LblBlankLines.Size = New System.Drawing.Size(62, 13)
        Me.LblBlankLines.TabIndex = 8
        Me.LblBlankLines.Text = "Blank Lines"
        '
        'BlankLines
        '
        Me.BlankLines.Location = New System.Drawing.Point(430, 33)
        Me.BlankLines.MaxLength = 2
        Me.BlankLines.Name = "BlankLines"
        Me.BlankLines.Size = New System.Drawing.Size(60, 20)
        Me.BlankLines.TabIndex = 9
        '
        'LblStyle
        '
        Me.LblStyle.AutoSize = True
        Me.LblStyle.Location = New System.Drawing.Point(3, 63)
        Me.LblStyle.Name = "LblStyle"
        Me.LblStyle.Size = New System.Drawing.Size(30, 13)
        Me.LblStyle.TabIndex = 10
        Me.LblStyle.Text = "Style"
        '
        'StyleCombo
        '
        Me.StyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StyleCombo.Location = New System.Drawing.Point(110, 60)
        Me.StyleCombo.Name = "StyleCombo"
        Me.StyleCombo.Size = New System.Drawing.Size(200, 21)
        Me.StyleCombo.TabIndex = 11
        '
        'LblXmlPosition
        '
        Me.LblXmlPosition.AutoSize = True
        Me.LblXmlPosition.Location = New System.Drawing.Point(330, 63)
        Me.LblXmlPosition.Name = "LblXmlPosition"
        Me.LblXmlPosition.Size = New System.Drawing.Size(69, 13)
        Me.LblXmlPosition.TabIndex = 12
        Me.LblXmlPosition.Text = "XML Position"
        '
        'XmlPositionCombo
        '
        Me.XmlPositionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.XmlPositionCombo.Location = New System.Drawing.Point(430, 60)
        Me.XmlPositionCombo.Name = "XmlPositionCombo"
        Me.XmlPositionCombo.Size = New System.Drawing.Size(200, 21)
        Me.XmlPositionCombo.TabIndex = 13
        '
        'LblOutputFormat
        '
        Me.LblOutputFormat.AutoSize = True
        Me.LblOutputFormat.Location = New System.Drawing.Point(3, 90)
        Me.LblOutputFormat.Name = "LblOutputFormat"
        Me.LblOutputFormat.Size = New System.Drawing.Size(74, 13)
        Me.LblOutputFormat.TabIndex = 14
        Me.LblOutputFormat.Text = "Output Format"
        '
        'FormatCombo
        '
        Me.FormatCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatCombo.Location = New System.Drawing.Point(110, 87)
        Me.FormatCombo.Name = "FormatCombo"
        Me.FormatCombo.Size = New System.Drawing.Size(200, 21)
        Me.FormatCombo.TabIndex = 15
        '
        'IgnoreFlag
        '
        Me.IgnoreFlag.AutoSize = True
        Me.IgnoreFlag.Location = New System.Drawing.Point(660, 6)
        Me.IgnoreFlag.Name = "IgnoreFlag"
        Me.IgnoreFlag.Size = New System.Drawing.Size(56, 17)
        Me.IgnoreFlag.TabIndex = 16
        Me.IgnoreFlag.Text = "Ignore"
        Me.IgnoreFlag.UseVisualStyleBackColor = True
        '
        'BreakLine
        '
        Me.BreakLine.AutoSize = True
        Me.BreakLine.Location = New System.Drawing.Point(660, 33)
        Me.BreakLine.Name = "BreakLine"
        Me.BreakLine.Size = New System.Drawing.Size(76, 17)
        Me.BreakLine.TabIndex = 17
        Me.BreakLine.Text = "Break Line"
        Me.BreakLine.UseVisualStyleBackColor = True
        '
        'RepeatParent
        '
        Me.RepeatParent.AutoSize = True
        Me.RepeatParent.Location = New System.Drawing.Point(660, 60)
        Me.RepeatParent.Name = "RepeatParent"
        Me.RepeatParent.Size = New System.Drawing.Size(94, 17)
        Me.RepeatParent.TabIndex = 18
        Me.RepeatParent.Text = "Repeat Parent"
        Me.RepeatParent.UseVisualStyleBackColor = True
        '
        'OnlyOneOcc
        '
        Me.OnlyOneOcc.AutoSize = True
        Me.OnlyOneOcc.Location = New System.Drawing.Point(660, 87)
        Me.OnlyOneOcc.Name = "OnlyOneOcc"
        Me.OnlyOneOcc.Size = New System.Drawing.Size(124, 17)
        Me.OnlyOneOcc.TabIndex = 19
        Me.OnlyOneOcc.Text = "Only One Occurrence"
        Me.OnlyOneOcc.UseVisualStyleBackColor = True
        '
        'flowLayoutPanel1
        '
        Me.flowLayoutPanel1.Controls.Add(Me.BO_SAVE)
        Me.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flowLayoutPanel1.Location = New System.Drawing.Point(0, 490)
        Me.flowLayoutPanel1.Name = "flowLayoutPanel1"
        Me.flowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.flowLayoutPanel1.Size = New System.Drawing.Size(900, 50)
        Me.flowLayoutPanel1.TabIndex = 3
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(800, 3)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(97, 44)
        Me.BO_SAVE.TabIndex = 0
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE.Click, AddressOf Me.BO_SAVE_Click
        '
        'FrmDesignAreaFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 540)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.panel2)
        Me.Controls.Add(Me.flowLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDesignAreaFields"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output Design Area Fields"
        AddHandler Me.Load, AddressOf Me.FrmDesignAreaFields_Load
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.flowLayoutPanel2.ResumeLayout(False)
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        Me.flowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private panel1 As System.Windows.Forms.Panel
    Private Label1 As System.Windows.Forms.Label
    Private Label2 As System.Windows.Forms.Label
    Private Label3 As System.Windows.Forms.Label
    Private ODesignId As System.Windows.Forms.TextBox
    Private ODescrSh As System.Windows.Forms.TextBox
    Private ODescr As System.Windows.Forms.TextBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private AreaFieldGrid As System.Windows.Forms.ListView
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
    Private columnHeader5 As System.Windows.Forms.ColumnHeader
    Private columnHeader6 As System.Windows.Forms.ColumnHeader
    Private columnHeader7 As System.Windows.Forms.ColumnHeader
    Private columnHeader8 As System.Windows.Forms.ColumnHeader
    Private columnHeader9 As System.Windows.Forms.ColumnHeader
    Private columnHeader10 As System.Windows.Forms.ColumnHeader
    Private columnHeader11 As System.Windows.Forms.ColumnHeader
    Private columnHeader12 As System.Windows.Forms.ColumnHeader
    Private columnHeader13 As System.Windows.Forms.ColumnHeader
    Private columnHeader14 As System.Windows.Forms.ColumnHeader
    Private flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private BO_ADD As System.Windows.Forms.Button
    Private BO_ADDALLFIELD As System.Windows.Forms.Button
    Private BO_DEL As System.Windows.Forms.Button
    Private BO_DELAREA As System.Windows.Forms.Button
    Private panel2 As System.Windows.Forms.Panel
    Private LblArea As System.Windows.Forms.Label
    Private AreaText As System.Windows.Forms.TextBox
    Private LblField As System.Windows.Forms.Label
    Private FieldText As System.Windows.Forms.TextBox
    Private LblSequence As System.Windows.Forms.Label
    Private Sequence As System.Windows.Forms.TextBox
    Private LblColumn As System.Windows.Forms.Label
    Private ColumnNum As System.Windows.Forms.TextBox
    Private LblBlankLines As System.Windows.Forms.Label
    Private BlankLines As System.Windows.Forms.TextBox
    Private LblStyle As System.Windows.Forms.Label
    Private StyleCombo As System.Windows.Forms.ComboBox
    Private LblXmlPosition As System.Windows.Forms.Label
    Private XmlPositionCombo As System.Windows.Forms.ComboBox
    Private LblOutputFormat As System.Windows.Forms.Label
    Private FormatCombo As System.Windows.Forms.ComboBox
    Private IgnoreFlag As System.Windows.Forms.CheckBox
    Private BreakLine As System.Windows.Forms.CheckBox
    Private RepeatParent As System.Windows.Forms.CheckBox
    Private OnlyOneOcc As System.Windows.Forms.CheckBox
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private BO_SAVE As System.Windows.Forms.Button
End Class
End Namespace

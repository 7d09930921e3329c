Namespace GUI
Partial Class FrmStyles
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Id = New System.Windows.Forms.TextBox
        Me.Description = New System.Windows.Forms.TextBox
        Me.ODesignId = New System.Windows.Forms.TextBox
        Me.ODescr = New System.Windows.Forms.TextBox
        Me.BO_NEW = New System.Windows.Forms.Button
        Me.BO_DEL = New System.Windows.Forms.Button
        Me.StyleGrid = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.OStyleName = New System.Windows.Forms.TextBox
        Me.OStyleDesc = New System.Windows.Forms.TextBox
        Me.OFontName = New System.Windows.Forms.TextBox
        Me.OFontSize = New System.Windows.Forms.TextBox
        Me.OFontType = New System.Windows.Forms.TextBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.panel2 = New System.Windows.Forms.Panel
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
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Description"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Output Design"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Description"
        '
        'Id
        '
        Me.Id.Location = New System.Drawing.Point(103, 9)
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Id.Size = New System.Drawing.Size(128, 20)
        Me.Id.TabIndex = 4
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(103, 36)
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Size = New System.Drawing.Size(307, 20)
        Me.Description.TabIndex = 5
        '
        'ODesignId
        '
        Me.ODesignId.Location = New System.Drawing.Point(103, 63)
        Me.ODesignId.Name = "ODesignId"
        Me.ODesignId.ReadOnly = True
        Me.ODesignId.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ODesignId.Size = New System.Drawing.Size(128, 20)
        Me.ODesignId.TabIndex = 6
        '
        'ODescr
        '
        Me.ODescr.Location = New System.Drawing.Point(103, 90)
        Me.ODescr.Name = "ODescr"
        Me.ODescr.ReadOnly = True
        Me.ODescr.Size = New System.Drawing.Size(307, 20)
        Me.ODescr.TabIndex = 7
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
        'BO_DEL
        '
        Me.BO_DEL.Location = New System.Drawing.Point(84, 3)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(75, 34)
        Me.BO_DEL.TabIndex = 1
        Me.BO_DEL.Text = "Delete"
        Me.BO_DEL.UseVisualStyleBackColor = True
        AddHandler Me.BO_DEL.Click, AddressOf Me.BO_DEL_Click
        '
        'StyleGrid
        '
        Me.StyleGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StyleGrid.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.columnHeader5})
        Me.StyleGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StyleGrid.FullRowSelect = True
        Me.StyleGrid.GridLines = True
        Me.StyleGrid.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.StyleGrid.HideSelection = False
        Me.StyleGrid.Location = New System.Drawing.Point(3, 56)
        Me.StyleGrid.MultiSelect = False
        Me.StyleGrid.Name = "StyleGrid"
        Me.StyleGrid.Size = New System.Drawing.Size(569, 146)
        Me.StyleGrid.TabIndex = 18
        Me.StyleGrid.UseCompatibleStateImageBehavior = False
        Me.StyleGrid.View = System.Windows.Forms.View.Details
        AddHandler Me.StyleGrid.SelectedIndexChanged, AddressOf Me.StyleGrid_SelectedIndexChanged
        '
        'columnHeader1
        '
        Me.columnHeader1.Width = 100
        '
        'columnHeader2
        '
        Me.columnHeader2.Width = 180
        '
        'columnHeader3
        '
        Me.columnHeader3.Width = 150
        '
        'columnHeader4
        '
        Me.columnHeader4.Width = 60
        '
        'columnHeader5
        '
        Me.columnHeader5.Width = 70
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Style Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Description"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Font Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Font Size"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(240, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Font Type"
        '
        'OStyleName
        '
        Me.OStyleName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.OStyleName.Enabled = False
        Me.OStyleName.Location = New System.Drawing.Point(103, 5)
        Me.OStyleName.MaxLength = 10
        Me.OStyleName.Name = "OStyleName"
        Me.OStyleName.Size = New System.Drawing.Size(128, 20)
        Me.OStyleName.TabIndex = 0
        '
        'OStyleDesc
        '
        Me.OStyleDesc.Enabled = False
        Me.OStyleDesc.Location = New System.Drawing.Point(103, 31)
        Me.OStyleDesc.MaxLength = 30
        Me.OStyleDesc.Name = "OStyleDesc"
        Me.OStyleDesc.Size = New System.Drawing.Size(307, 20)
        Me.OStyleDesc.TabIndex = 1
        '
        'OFontName
        '
        Me.OFontName.Enabled = False
        Me.OFontName.Location = New System.Drawing.Point(103, 57)
        Me.OFontName.MaxLength = 30
        Me.OFontName.Name = "OFontName"
        Me.OFontName.Size = New System.Drawing.Size(307, 20)
        Me.OFontName.TabIndex = 2
        '
        'OFontSize
        '
        Me.OFontSize.Enabled = False
        Me.OFontSize.Location = New System.Drawing.Point(103, 83)
        Me.OFontSize.MaxLength = 3
        Me.OFontSize.Name = "OFontSize"
        Me.OFontSize.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.OFontSize.Size = New System.Drawing.Size(60, 20)
        Me.OFontSize.TabIndex = 3
        '
        'OFontType
        '
        Me.OFontType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.OFontType.Enabled = False
        Me.OFontType.Location = New System.Drawing.Point(350, 83)
        Me.OFontType.MaxLength = 1
        Me.OFontType.Name = "OFontType"
        Me.OFontType.Size = New System.Drawing.Size(60, 20)
        Me.OFontType.TabIndex = 4
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.StyleGrid)
        Me.groupBox1.Controls.Add(Me.panel2)
        Me.groupBox1.Controls.Add(Me.flowLayoutPanel2)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupBox1.Location = New System.Drawing.Point(0, 120)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(575, 317)
        Me.groupBox1.TabIndex = 27
        Me.groupBox1.TabStop = False
        '
        'panel2
        '
        Me.panel2.Controls.Add(Me.Label5)
        Me.panel2.Controls.Add(Me.Label6)
        Me.panel2.Controls.Add(Me.Label7)
        Me.panel2.Controls.Add(Me.Label8)
        Me.panel2.Controls.Add(Me.Label9)
        Me.panel2.Controls.Add(Me.OStyleName)
        Me.panel2.Controls.Add(Me.OStyleDesc)
        Me.panel2.Controls.Add(Me.OFontName)
        Me.panel2.Controls.Add(Me.OFontSize)
        Me.panel2.Controls.Add(Me.OFontType)
        Me.panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel2.Location = New System.Drawing.Point(3, 202)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(569, 112)
        Me.panel2.TabIndex = 26
        '
        'flowLayoutPanel2
        '
        Me.flowLayoutPanel2.Controls.Add(Me.BO_NEW)
        Me.flowLayoutPanel2.Controls.Add(Me.BO_DEL)
        Me.flowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.flowLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.flowLayoutPanel2.Name = "flowLayoutPanel2"
        Me.flowLayoutPanel2.Size = New System.Drawing.Size(569, 40)
        Me.flowLayoutPanel2.TabIndex = 18
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.Label4)
        Me.panel1.Controls.Add(Me.Id)
        Me.panel1.Controls.Add(Me.Description)
        Me.panel1.Controls.Add(Me.ODesignId)
        Me.panel1.Controls.Add(Me.ODescr)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(575, 120)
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
        Me.BO_SAVE1.Enabled = False
        Me.BO_SAVE1.Location = New System.Drawing.Point(475, 3)
        Me.BO_SAVE1.Name = "BO_SAVE1"
        Me.BO_SAVE1.Size = New System.Drawing.Size(97, 47)
        Me.BO_SAVE1.TabIndex = 0
        Me.BO_SAVE1.Text = "Save"
        Me.BO_SAVE1.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE1.Click, AddressOf Me.BO_SAVE1_Click
        '
        'FrmStyles
        '
        Me.AcceptButton = Me.BO_SAVE1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 487)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.flowLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStyles"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output Styles"
        AddHandler Me.Load, AddressOf Me.FrmStyles_Load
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
    Private Label4 As System.Windows.Forms.Label
    Private Id As System.Windows.Forms.TextBox
    Private Description As System.Windows.Forms.TextBox
    Private ODesignId As System.Windows.Forms.TextBox
    Private ODescr As System.Windows.Forms.TextBox
    Private BO_NEW As System.Windows.Forms.Button
    Private BO_DEL As System.Windows.Forms.Button
    Private StyleGrid As System.Windows.Forms.ListView
    Private columnHeader1 As System.Windows.Forms.ColumnHeader
    Private columnHeader2 As System.Windows.Forms.ColumnHeader
    Private columnHeader3 As System.Windows.Forms.ColumnHeader
    Private columnHeader4 As System.Windows.Forms.ColumnHeader
    Private columnHeader5 As System.Windows.Forms.ColumnHeader
    Private Label5 As System.Windows.Forms.Label
    Private Label6 As System.Windows.Forms.Label
    Private Label7 As System.Windows.Forms.Label
    Private Label8 As System.Windows.Forms.Label
    Private Label9 As System.Windows.Forms.Label
    Private OStyleName As System.Windows.Forms.TextBox
    Private OStyleDesc As System.Windows.Forms.TextBox
    Private OFontName As System.Windows.Forms.TextBox
    Private OFontSize As System.Windows.Forms.TextBox
    Private OFontType As System.Windows.Forms.TextBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private panel2 As System.Windows.Forms.Panel
    Private flowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private panel1 As System.Windows.Forms.Panel
    Private flowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private BO_SAVE1 As System.Windows.Forms.Button
End Class
End Namespace

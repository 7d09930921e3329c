<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmField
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
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.AreaNumber = New System.Windows.Forms.TextBox
        Me.Id = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.BO_VIEW = New System.Windows.Forms.Button
        Me.FormatField = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmdFormatField = New System.Windows.Forms.ComboBox
        Me.CmbType = New System.Windows.Forms.ComboBox
        Me.NumFraction = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.PosEnd = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Lenght = New System.Windows.Forms.TextBox
        Me.PosStart = New System.Windows.Forms.TextBox
        Me.FLine = New System.Windows.Forms.TextBox
        Me.FName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.BO_DEL = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.AreaNumber)
        Me.groupBox1.Controls.Add(Me.Id)
        Me.groupBox1.Controls.Add(Me.Label1)
        Me.groupBox1.Controls.Add(Me.Label9)
        Me.groupBox1.Location = New System.Drawing.Point(12, 12)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(460, 48)
        Me.groupBox1.TabIndex = 2
        Me.groupBox1.TabStop = False
        '
        'AreaNumber
        '
        Me.AreaNumber.Location = New System.Drawing.Point(125, 19)
        Me.AreaNumber.Name = "AreaNumber"
        Me.AreaNumber.ReadOnly = True
        Me.AreaNumber.Size = New System.Drawing.Size(66, 20)
        Me.AreaNumber.TabIndex = 10
        '
        'Id
        '
        Me.Id.Location = New System.Drawing.Point(296, 19)
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.Size = New System.Drawing.Size(52, 20)
        Me.Id.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(231, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Number"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(41, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Area Number"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.BO_VIEW)
        Me.groupBox2.Controls.Add(Me.FormatField)
        Me.groupBox2.Controls.Add(Me.Label7)
        Me.groupBox2.Controls.Add(Me.CmdFormatField)
        Me.groupBox2.Controls.Add(Me.CmbType)
        Me.groupBox2.Controls.Add(Me.NumFraction)
        Me.groupBox2.Controls.Add(Me.Label8)
        Me.groupBox2.Controls.Add(Me.PosEnd)
        Me.groupBox2.Controls.Add(Me.Label4)
        Me.groupBox2.Controls.Add(Me.Lenght)
        Me.groupBox2.Controls.Add(Me.PosStart)
        Me.groupBox2.Controls.Add(Me.FLine)
        Me.groupBox2.Controls.Add(Me.FName)
        Me.groupBox2.Controls.Add(Me.Label6)
        Me.groupBox2.Controls.Add(Me.Label3)
        Me.groupBox2.Controls.Add(Me.Label5)
        Me.groupBox2.Controls.Add(Me.Label10)
        Me.groupBox2.Controls.Add(Me.Label2)
        Me.groupBox2.Location = New System.Drawing.Point(12, 69)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(460, 195)
        Me.groupBox2.TabIndex = 0
        Me.groupBox2.TabStop = False
        '
        'BO_VIEW
        '
        Me.BO_VIEW.Image = Global.PC_Designer.Properties.Resources.color_line1
        Me.BO_VIEW.Location = New System.Drawing.Point(350, 66)
        Me.BO_VIEW.Name = "BO_VIEW"
        Me.BO_VIEW.Size = New System.Drawing.Size(46, 24)
        Me.BO_VIEW.TabIndex = 4
        Me.BO_VIEW.UseVisualStyleBackColor = True
        AddHandler Me.BO_VIEW.Click, AddressOf Me.BO_VIEW_Click
        '
        'FormatField
        '
        Me.FormatField.Location = New System.Drawing.Point(404, 157)
        Me.FormatField.Name = "FormatField"
        Me.FormatField.Size = New System.Drawing.Size(50, 20)
        Me.FormatField.TabIndex = 9
        AddHandler Me.FormatField.TextChanged, AddressOf Me.FormatField_TextChanged
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(53, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Field Format"
        '
        'CmdFormatField
        '
        Me.CmdFormatField.FormattingEnabled = True
        Me.CmdFormatField.Location = New System.Drawing.Point(125, 157)
        Me.CmdFormatField.Name = "CmdFormatField"
        Me.CmdFormatField.Size = New System.Drawing.Size(126, 21)
        Me.CmdFormatField.TabIndex = 8
        '
        'CmbType
        '
        Me.CmbType.FormattingEnabled = True
        Me.CmbType.Location = New System.Drawing.Point(125, 130)
        Me.CmbType.Name = "CmbType"
        Me.CmbType.Size = New System.Drawing.Size(126, 21)
        Me.CmbType.TabIndex = 7
        AddHandler Me.CmbType.SelectedIndexChanged, AddressOf Me.CmbType_SelectedIndexChanged
        '
        'NumFraction
        '
        Me.NumFraction.AcceptsTab = True
        Me.NumFraction.Location = New System.Drawing.Point(280, 98)
        Me.NumFraction.Name = "NumFraction"
        Me.NumFraction.Size = New System.Drawing.Size(66, 20)
        Me.NumFraction.TabIndex = 6
        AddHandler Me.NumFraction.TextChanged, AddressOf Me.NumFraction_TextChanged
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(195, 101)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Num. Frac"
        '
        'PosEnd
        '
        Me.PosEnd.Location = New System.Drawing.Point(280, 66)
        Me.PosEnd.Name = "PosEnd"
        Me.PosEnd.Size = New System.Drawing.Size(68, 20)
        Me.PosEnd.TabIndex = 3
        AddHandler Me.PosEnd.TextChanged, AddressOf Me.PosEnd_TextChanged
        '
        'Label4
        '
        Me.Label4.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(195, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "To"
        '
        'Lenght
        '
        Me.Lenght.Location = New System.Drawing.Point(125, 98)
        Me.Lenght.Name = "Lenght"
        Me.Lenght.Size = New System.Drawing.Size(50, 20)
        Me.Lenght.TabIndex = 5
        AddHandler Me.Lenght.TextChanged, AddressOf Me.Lenght_TextChanged
        AddHandler Me.Lenght.Enter, AddressOf Me.Lenght_Enter
        '
        'PosStart
        '
        Me.PosStart.Location = New System.Drawing.Point(125, 70)
        Me.PosStart.Name = "PosStart"
        Me.PosStart.Size = New System.Drawing.Size(50, 20)
        Me.PosStart.TabIndex = 2
        AddHandler Me.PosStart.TextChanged, AddressOf Me.PosStart_TextChanged
        '
        'FLine
        '
        Me.FLine.AcceptsReturn = True
        Me.FLine.Location = New System.Drawing.Point(125, 42)
        Me.FLine.Name = "FLine"
        Me.FLine.Size = New System.Drawing.Size(50, 20)
        Me.FLine.TabIndex = 1
        AddHandler Me.FLine.TextChanged, AddressOf Me.FLine_TextChanged
        '
        'FName
        '
        Me.FName.Location = New System.Drawing.Point(125, 14)
        Me.FName.Name = "FName"
        Me.FName.Size = New System.Drawing.Size(223, 20)
        Me.FName.TabIndex = 0
        AddHandler Me.FName.TextChanged, AddressOf Me.FName_TextChanged
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(53, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Pos. Start"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(53, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Length"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(53, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "**Field Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(53, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Line"
        '
        'BO_SAVE
        '
        Me.BO_SAVE.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BO_SAVE.Location = New System.Drawing.Point(385, 270)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(87, 34)
        Me.BO_SAVE.TabIndex = 1
        Me.BO_SAVE.Text = "button1"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE.Click, AddressOf Me.BO_SAVE_Click
        '
        'BO_DEL
        '
        Me.BO_DEL.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BO_DEL.Location = New System.Drawing.Point(308, 270)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(75, 34)
        Me.BO_DEL.TabIndex = 3
        Me.BO_DEL.Text = "Delete"
        Me.BO_DEL.UseVisualStyleBackColor = True
        AddHandler Me.BO_DEL.Click, AddressOf Me.BO_DEL_Click
        '
        'FrmField
        '
        Me.AcceptButton = Me.BO_SAVE
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 306)
        Me.Controls.Add(Me.BO_DEL)
        Me.Controls.Add(Me.BO_SAVE)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmField"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmField"
        AddHandler Me.Load, AddressOf Me.FrmField_Load
        AddHandler Me.FormClosing, AddressOf Me.FrmField_FormClosing
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private Label1 As System.Windows.Forms.Label
    Private Label9 As System.Windows.Forms.Label
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private PosStart As System.Windows.Forms.TextBox
    Private FLine As System.Windows.Forms.TextBox
    Private FName As System.Windows.Forms.TextBox
    Private Label6 As System.Windows.Forms.Label
    Private Label3 As System.Windows.Forms.Label
    Private Label5 As System.Windows.Forms.Label
    Private Label10 As System.Windows.Forms.Label
    Private Label2 As System.Windows.Forms.Label
    Private AreaNumber As System.Windows.Forms.TextBox
    Private Id As System.Windows.Forms.TextBox
    Private FormatField As System.Windows.Forms.TextBox
    Private Label7 As System.Windows.Forms.Label
    Private CmdFormatField As System.Windows.Forms.ComboBox
    Private CmbType As System.Windows.Forms.ComboBox
    Private NumFraction As System.Windows.Forms.TextBox
    Private Label8 As System.Windows.Forms.Label
    Private PosEnd As System.Windows.Forms.TextBox
    Private Label4 As System.Windows.Forms.Label
    Private Lenght As System.Windows.Forms.TextBox
    Private BO_SAVE As System.Windows.Forms.Button
    Private BO_VIEW As System.Windows.Forms.Button
    Private BO_DEL As System.Windows.Forms.Button
End Class

Namespace GUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmArea
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FrmArea))
        Me.Id = New System.Windows.Forms.TextBox()
        Me.AName = New System.Windows.Forms.TextBox()
        Me.Lines = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSaveClose = New System.Windows.Forms.Button()
        Me.BO_SAVECR = New System.Windows.Forms.Button()
        Me.CmbParent = New System.Windows.Forms.ComboBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.BO_View = New System.Windows.Forms.Button()
        Me.BO_DEL = New System.Windows.Forms.Button()
        Me.BO_NEW = New System.Windows.Forms.Button()
        Me.CmbCriteria = New System.Windows.Forms.ComboBox()
        Me.Oriented = New System.Windows.Forms.CheckBox()
        Me.PageTo = New System.Windows.Forms.TextBox()
        Me.LineTo = New System.Windows.Forms.TextBox()
        Me.Content = New System.Windows.Forms.TextBox()
        Me.CrFormat = New System.Windows.Forms.TextBox()
        Me.PageFrom = New System.Windows.Forms.TextBox()
        Me.LineFrom = New System.Windows.Forms.TextBox()
        Me.PosInLine = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Criteria = New System.Windows.Forms.TextBox()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Id
        '
        Me.Id.Location = New System.Drawing.Point(121, 13)
        Me.Id.Name = "Id"
        Me.Id.Size = New System.Drawing.Size(100, 20)
        Me.Id.TabIndex = 0
        '
        'AName
        '
        Me.AName.AcceptsReturn = True
        Me.AName.Location = New System.Drawing.Point(121, 39)
        Me.AName.Name = "AName"
        Me.AName.Size = New System.Drawing.Size(100, 20)
        Me.AName.TabIndex = 1
        '
        'Lines
        '
        Me.Lines.Location = New System.Drawing.Point(121, 65)
        Me.Lines.Name = "Lines"
        Me.Lines.Size = New System.Drawing.Size(100, 20)
        Me.Lines.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Number"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Lines"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.Label1)
        Me.groupBox1.Controls.Add(Me.Id)
        Me.groupBox1.Controls.Add(Me.Label4)
        Me.groupBox1.Controls.Add(Me.AName)
        Me.groupBox1.Controls.Add(Me.Lines)
        Me.groupBox1.Controls.Add(Me.Label2)
        Me.groupBox1.Location = New System.Drawing.Point(8, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(441, 100)
        Me.groupBox1.TabIndex = 27
        Me.groupBox1.TabStop = False
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnSaveClose)
        Me.groupBox2.Controls.Add(Me.BO_SAVECR)
        Me.groupBox2.Controls.Add(Me.CmbParent)
        Me.groupBox2.Controls.Add(Me.cmdHelp)
        Me.groupBox2.Controls.Add(Me.BO_View)
        Me.groupBox2.Controls.Add(Me.BO_DEL)
        Me.groupBox2.Controls.Add(Me.BO_NEW)
        Me.groupBox2.Controls.Add(Me.CmbCriteria)
        Me.groupBox2.Controls.Add(Me.Oriented)
        Me.groupBox2.Controls.Add(Me.PageTo)
        Me.groupBox2.Controls.Add(Me.LineTo)
        Me.groupBox2.Controls.Add(Me.Content)
        Me.groupBox2.Controls.Add(Me.CrFormat)
        Me.groupBox2.Controls.Add(Me.PageFrom)
        Me.groupBox2.Controls.Add(Me.LineFrom)
        Me.groupBox2.Controls.Add(Me.PosInLine)
        Me.groupBox2.Controls.Add(Me.Label11)
        Me.groupBox2.Controls.Add(Me.Label9)
        Me.groupBox2.Controls.Add(Me.Label12)
        Me.groupBox2.Controls.Add(Me.Label10)
        Me.groupBox2.Controls.Add(Me.Label8)
        Me.groupBox2.Controls.Add(Me.Label7)
        Me.groupBox2.Controls.Add(Me.Label6)
        Me.groupBox2.Controls.Add(Me.Label5)
        Me.groupBox2.Controls.Add(Me.Criteria)
        Me.groupBox2.Location = New System.Drawing.Point(10, 108)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(441, 275)
        Me.groupBox2.TabIndex = 28
        Me.groupBox2.TabStop = False
        '
        'btnSaveClose
        '
        Me.btnSaveClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSaveClose.Location = New System.Drawing.Point(327, 236)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(108, 23)
        Me.btnSaveClose.TabIndex = 36
        Me.btnSaveClose.Text = "Save and Close"
        Me.btnSaveClose.UseVisualStyleBackColor = True
        '
        'BO_SAVECR
        '
        Me.BO_SAVECR.Location = New System.Drawing.Point(263, 236)
        Me.BO_SAVECR.Name = "BO_SAVECR"
        Me.BO_SAVECR.Size = New System.Drawing.Size(58, 23)
        Me.BO_SAVECR.TabIndex = 0
        Me.BO_SAVECR.Text = "Save"
        Me.BO_SAVECR.UseVisualStyleBackColor = True
        '
        'CmbParent
        '
        Me.CmbParent.FormattingEnabled = True
        Me.CmbParent.Location = New System.Drawing.Point(333, 129)
        Me.CmbParent.Name = "CmbParent"
        Me.CmbParent.Size = New System.Drawing.Size(57, 21)
        Me.CmbParent.TabIndex = 11
        Me.CmbParent.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Image = CType(Global.PC_Designer.Properties.Resources.contents, System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(366, 78)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(20, 23)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'BO_View
        '
        Me.BO_View.Image = CType(Global.PC_Designer.Properties.Resources.color_line1, System.Drawing.Image)
        Me.BO_View.Location = New System.Drawing.Point(366, 52)
        Me.BO_View.Name = "BO_View"
        Me.BO_View.Size = New System.Drawing.Size(20, 23)
        Me.BO_View.TabIndex = 5
        Me.BO_View.UseVisualStyleBackColor = True
        '
        'BO_DEL
        '
        Me.BO_DEL.Location = New System.Drawing.Point(203, 236)
        Me.BO_DEL.Name = "BO_DEL"
        Me.BO_DEL.Size = New System.Drawing.Size(54, 23)
        Me.BO_DEL.TabIndex = 2
        Me.BO_DEL.Text = "Delete"
        Me.BO_DEL.UseVisualStyleBackColor = True
        '
        'BO_NEW
        '
        Me.BO_NEW.Location = New System.Drawing.Point(140, 236)
        Me.BO_NEW.Name = "BO_NEW"
        Me.BO_NEW.Size = New System.Drawing.Size(57, 23)
        Me.BO_NEW.TabIndex = 1
        Me.BO_NEW.Text = "New"
        Me.BO_NEW.UseVisualStyleBackColor = True
        '
        'CmbCriteria
        '
        Me.CmbCriteria.FormattingEnabled = True
        Me.CmbCriteria.Location = New System.Drawing.Point(95, 24)
        Me.CmbCriteria.Name = "CmbCriteria"
        Me.CmbCriteria.Size = New System.Drawing.Size(264, 21)
        Me.CmbCriteria.TabIndex = 0
        '
        'Oriented
        '
        Me.Oriented.AutoSize = True
        Me.Oriented.Location = New System.Drawing.Point(95, 110)
        Me.Oriented.Name = "Oriented"
        Me.Oriented.Size = New System.Drawing.Size(15, 14)
        Me.Oriented.TabIndex = 8
        Me.Oriented.UseVisualStyleBackColor = True
        '
        'PageTo
        '
        Me.PageTo.Location = New System.Drawing.Point(201, 136)
        Me.PageTo.Name = "PageTo"
        Me.PageTo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PageTo.Size = New System.Drawing.Size(40, 20)
        Me.PageTo.TabIndex = 10
        '
        'LineTo
        '
        Me.LineTo.Location = New System.Drawing.Point(201, 167)
        Me.LineTo.Name = "LineTo"
        Me.LineTo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LineTo.Size = New System.Drawing.Size(40, 20)
        Me.LineTo.TabIndex = 13
        '
        'Content
        '
        Me.Content.Location = New System.Drawing.Point(95, 55)
        Me.Content.Name = "Content"
        Me.Content.Size = New System.Drawing.Size(265, 20)
        Me.Content.TabIndex = 4
        '
        'CrFormat
        '
        Me.CrFormat.Location = New System.Drawing.Point(95, 81)
        Me.CrFormat.Name = "CrFormat"
        Me.CrFormat.Size = New System.Drawing.Size(265, 20)
        Me.CrFormat.TabIndex = 6
        '
        'PageFrom
        '
        Me.PageFrom.Location = New System.Drawing.Point(95, 133)
        Me.PageFrom.Name = "PageFrom"
        Me.PageFrom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PageFrom.Size = New System.Drawing.Size(40, 20)
        Me.PageFrom.TabIndex = 9
        '
        'LineFrom
        '
        Me.LineFrom.Location = New System.Drawing.Point(95, 164)
        Me.LineFrom.Name = "LineFrom"
        Me.LineFrom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LineFrom.Size = New System.Drawing.Size(40, 20)
        Me.LineFrom.TabIndex = 12
        '
        'PosInLine
        '
        Me.PosInLine.Location = New System.Drawing.Point(95, 192)
        Me.PosInLine.Name = "PosInLine"
        Me.PosInLine.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PosInLine.Size = New System.Drawing.Size(40, 20)
        Me.PosInLine.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(175, 171)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "To"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(175, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "To"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 196)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Pos in Line"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Line From"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 137)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Page From"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Field Format"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Content Scan"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Critria"
        '
        'Criteria
        '
        Me.Criteria.Location = New System.Drawing.Point(281, 189)
        Me.Criteria.Name = "Criteria"
        Me.Criteria.Size = New System.Drawing.Size(79, 20)
        Me.Criteria.TabIndex = 3
        '
        'FrmArea
        '
        Me.AcceptButton = Me.BO_SAVECR
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 392)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmArea"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmArea"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Id As System.Windows.Forms.TextBox
    Private WithEvents AName As System.Windows.Forms.TextBox
    Private WithEvents Lines As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents groupBox1 As GroupBox
    Private WithEvents groupBox2 As GroupBox
    Private WithEvents BO_DEL As Button
    Private WithEvents BO_NEW As Button
    Private WithEvents CmbCriteria As ComboBox
    Private WithEvents Oriented As CheckBox
    Private WithEvents PageTo As TextBox
    Private WithEvents LineTo As TextBox
    Private WithEvents Content As TextBox
    Private WithEvents CrFormat As TextBox
    Private WithEvents PageFrom As TextBox
    Private WithEvents LineFrom As TextBox
    Private WithEvents PosInLine As TextBox
    Private WithEvents Label11 As Label
    Private WithEvents Label9 As Label
    Private WithEvents Label12 As Label
    Private WithEvents Label10 As Label
    Private WithEvents Label8 As Label
    Private WithEvents Label7 As Label
    Private WithEvents Label6 As Label
    Private WithEvents Label5 As Label
    Private WithEvents Criteria As TextBox
    Private WithEvents cmdHelp As Button
    Private WithEvents BO_View As Button
    Private WithEvents BO_SAVECR As Button
    Private WithEvents CmbParent As ComboBox
    Private WithEvents btnSaveClose As Button
End Class
End Namespace

Namespace GUI
Partial Class ConfigLanguage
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.LanguageCombo = New System.Windows.Forms.ComboBox
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.Label1)
        Me.groupBox1.Controls.Add(Me.pictureBox1)
        Me.groupBox1.Controls.Add(Me.LanguageCombo)
        Me.groupBox1.Location = New System.Drawing.Point(2, 1)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(303, 84)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(129, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Language Selection"
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = Global.PC_Designer.Properties.Resources.user
        Me.pictureBox1.Location = New System.Drawing.Point(19, 11)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(68, 65)
        Me.pictureBox1.TabIndex = 1
        Me.pictureBox1.TabStop = False
        '
        'LanguageCombo
        '
        Me.LanguageCombo.FormattingEnabled = True
        Me.LanguageCombo.Location = New System.Drawing.Point(129, 33)
        Me.LanguageCombo.Name = "LanguageCombo"
        Me.LanguageCombo.Size = New System.Drawing.Size(153, 21)
        Me.LanguageCombo.TabIndex = 0
        AddHandler Me.LanguageCombo.SelectedIndexChanged, AddressOf Me.LanguageCombo_SelectedIndexChanged
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(230, 91)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(75, 28)
        Me.BO_SAVE.TabIndex = 0
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE.Click, AddressOf Me.BO_SAVE_Click
        '
        'ConfigLanguage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 121)
        Me.Controls.Add(Me.BO_SAVE)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ConfigLanguage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Language"
        AddHandler Me.Load, AddressOf Me.ConfigLanguage_Load
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private pictureBox1 As System.Windows.Forms.PictureBox
    Private LanguageCombo As System.Windows.Forms.ComboBox
    Private BO_SAVE As System.Windows.Forms.Button
    Private Label1 As System.Windows.Forms.Label
End Class
End Namespace

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDesignOnly
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Id As System.Windows.Forms.TextBox
    Private WithEvents ShortName As System.Windows.Forms.TextBox
    Private WithEvents Description As System.Windows.Forms.TextBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents BO_SAVE As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Id = New System.Windows.Forms.TextBox
        Me.ShortName = New System.Windows.Forms.TextBox
        Me.Description = New System.Windows.Forms.TextBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Design ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Short Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Description"
        '
        'Id
        '
        Me.Id.Location = New System.Drawing.Point(99, 19)
        Me.Id.Name = "Id"
        Me.Id.Size = New System.Drawing.Size(68, 20)
        Me.Id.TabIndex = 3
        '
        'ShortName
        '
        Me.ShortName.Location = New System.Drawing.Point(99, 44)
        Me.ShortName.Name = "ShortName"
        Me.ShortName.Size = New System.Drawing.Size(124, 20)
        Me.ShortName.TabIndex = 4
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(99, 70)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(219, 20)
        Me.Description.TabIndex = 5
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.ShortName)
        Me.groupBox1.Controls.Add(Me.Description)
        Me.groupBox1.Controls.Add(Me.Id)
        Me.groupBox1.Controls.Add(Me.Label3)
        Me.groupBox1.Controls.Add(Me.Label2)
        Me.groupBox1.Controls.Add(Me.Label1)
        Me.groupBox1.Location = New System.Drawing.Point(1, 3)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(328, 104)
        Me.groupBox1.TabIndex = 6
        Me.groupBox1.TabStop = False
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(232, 113)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(97, 27)
        Me.BO_SAVE.TabIndex = 7
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        '
        'FrmDesignOnly
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(358, 148)
        Me.Controls.Add(Me.BO_SAVE)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmDesignOnly"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Design"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

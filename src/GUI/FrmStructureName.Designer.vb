Namespace GUI
Partial Class FrmStructureName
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
        Me.txtName = New System.Windows.Forms.TextBox
        Me.BO_OK = New System.Windows.Forms.Button
        Me.BO_CANCEL = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.Label1)
        Me.groupBox1.Controls.Add(Me.txtName)
        Me.groupBox1.Location = New System.Drawing.Point(2, 1)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(303, 70)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(16, 36)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(270, 20)
        Me.txtName.TabIndex = 0
        '
        'BO_OK
        '
        Me.BO_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BO_OK.Location = New System.Drawing.Point(149, 77)
        Me.BO_OK.Name = "BO_OK"
        Me.BO_OK.Size = New System.Drawing.Size(75, 28)
        Me.BO_OK.TabIndex = 1
        Me.BO_OK.Text = "OK"
        Me.BO_OK.UseVisualStyleBackColor = True
        AddHandler Me.BO_OK.Click, AddressOf Me.BO_OK_Click
        '
        'BO_CANCEL
        '
        Me.BO_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BO_CANCEL.Location = New System.Drawing.Point(230, 77)
        Me.BO_CANCEL.Name = "BO_CANCEL"
        Me.BO_CANCEL.Size = New System.Drawing.Size(75, 28)
        Me.BO_CANCEL.TabIndex = 2
        Me.BO_CANCEL.Text = "Cancel"
        Me.BO_CANCEL.UseVisualStyleBackColor = True
        '
        'FrmStructureName
        '
        Me.AcceptButton = Me.BO_OK
        Me.CancelButton = Me.BO_CANCEL
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 111)
        Me.Controls.Add(Me.BO_CANCEL)
        Me.Controls.Add(Me.BO_OK)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmStructureName"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "XML Structure Name"
        AddHandler Me.Load, AddressOf Me.FrmStructureName_Load
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private Label1 As System.Windows.Forms.Label
    Private txtName As System.Windows.Forms.TextBox
    Private BO_OK As System.Windows.Forms.Button
    Private BO_CANCEL As System.Windows.Forms.Button
End Class
End Namespace

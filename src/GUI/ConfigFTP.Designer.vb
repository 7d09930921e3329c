Namespace GUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigFTP
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BO_SAVE = New System.Windows.Forms.Button
        Me.RemoteHost = New System.Windows.Forms.TextBox
        Me.RemoteHostUser = New System.Windows.Forms.TextBox
        Me.RemoteHostPass = New System.Windows.Forms.TextBox
        Me.RemoteHostPath = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.label5 = New System.Windows.Forms.Label
        Me.RemoteHostPassConfirm = New System.Windows.Forms.TextBox
        Me.Error = New System.Windows.Forms.Label
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BO_SAVE
        '
        Me.BO_SAVE.Location = New System.Drawing.Point(264, 205)
        Me.BO_SAVE.Name = "BO_SAVE"
        Me.BO_SAVE.Size = New System.Drawing.Size(91, 34)
        Me.BO_SAVE.TabIndex = 0
        Me.BO_SAVE.Text = "Save"
        Me.BO_SAVE.UseVisualStyleBackColor = True
        AddHandler Me.BO_SAVE.Click, New System.EventHandler(AddressOf Me.BO_SAVE_Click)
        '
        'RemoteHost
        '
        Me.RemoteHost.Location = New System.Drawing.Point(13, 32)
        Me.RemoteHost.Name = "RemoteHost"
        Me.RemoteHost.Size = New System.Drawing.Size(324, 20)
        Me.RemoteHost.TabIndex = 0
        AddHandler Me.RemoteHost.TextChanged, New System.EventHandler(AddressOf Me.RemoteHost_TextChanged)
        AddHandler Me.RemoteHost.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.ConfigFTP_KeyPress)
        '
        'RemoteHostUser
        '
        Me.RemoteHostUser.Location = New System.Drawing.Point(13, 71)
        Me.RemoteHostUser.Name = "RemoteHostUser"
        Me.RemoteHostUser.Size = New System.Drawing.Size(324, 20)
        Me.RemoteHostUser.TabIndex = 1
        AddHandler Me.RemoteHostUser.TextChanged, New System.EventHandler(AddressOf Me.RemoteHostUser_TextChanged)
        AddHandler Me.RemoteHostUser.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.ConfigFTP_KeyPress)
        '
        'RemoteHostPass
        '
        Me.RemoteHostPass.Location = New System.Drawing.Point(13, 110)
        Me.RemoteHostPass.Name = "RemoteHostPass"
        Me.RemoteHostPass.Size = New System.Drawing.Size(127, 20)
        Me.RemoteHostPass.TabIndex = 2
        Me.RemoteHostPass.UseSystemPasswordChar = True
        AddHandler Me.RemoteHostPass.TextChanged, New System.EventHandler(AddressOf Me.RemoteHostPass_TextChanged)
        AddHandler Me.RemoteHostPass.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.ConfigFTP_KeyPress)
        '
        'RemoteHostPath
        '
        Me.RemoteHostPath.Location = New System.Drawing.Point(13, 152)
        Me.RemoteHostPath.Name = "RemoteHostPath"
        Me.RemoteHostPath.Size = New System.Drawing.Size(322, 20)
        Me.RemoteHostPath.TabIndex = 4
        AddHandler Me.RemoteHostPath.TextChanged, New System.EventHandler(AddressOf Me.RemoteHostPath_TextChanged)
        AddHandler Me.RemoteHostPath.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.ConfigFTP_KeyPress)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "IP Host"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "User"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Password"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Base Path"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label5)
        Me.groupBox1.Controls.Add(Me.RemoteHostPassConfirm)
        Me.groupBox1.Controls.Add(Me.Label8)
        Me.groupBox1.Controls.Add(Me.Label4)
        Me.groupBox1.Controls.Add(Me.RemoteHost)
        Me.groupBox1.Controls.Add(Me.RemoteHostPath)
        Me.groupBox1.Controls.Add(Me.Label10)
        Me.groupBox1.Controls.Add(Me.RemoteHostPass)
        Me.groupBox1.Controls.Add(Me.Label9)
        Me.groupBox1.Controls.Add(Me.RemoteHostUser)
        Me.groupBox1.Location = New System.Drawing.Point(12, 12)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(343, 187)
        Me.groupBox1.TabIndex = 9
        Me.groupBox1.TabStop = False
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(161, 94)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(91, 13)
        Me.label5.TabIndex = 10
        Me.label5.Text = "Confirm Password"
        '
        'RemoteHostPassConfirm
        '
        Me.RemoteHostPassConfirm.Location = New System.Drawing.Point(164, 110)
        Me.RemoteHostPassConfirm.Name = "RemoteHostPassConfirm"
        Me.RemoteHostPassConfirm.Size = New System.Drawing.Size(127, 20)
        Me.RemoteHostPassConfirm.TabIndex = 3
        Me.RemoteHostPassConfirm.UseSystemPasswordChar = True
        '
        'Error
        '
        Me.Error.AutoSize = True
        Me.Error.Location = New System.Drawing.Point(12, 216)
        Me.Error.Name = "Error"
        Me.Error.Size = New System.Drawing.Size(0, 13)
        Me.Error.TabIndex = 10
        '
        'ConfigFTP
        '
        Me.AcceptButton = Me.BO_SAVE
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 251)
        Me.Controls.Add(Me.Error)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.BO_SAVE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ConfigFTP"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FTP Server"
        AddHandler Load, New System.EventHandler(AddressOf Me.ConfigFTP_Load)
        AddHandler Activated, New System.EventHandler(AddressOf Me.ConfigFTP_Activated)
        AddHandler KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.ConfigFTP_KeyPress)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private BO_SAVE As System.Windows.Forms.Button
    Private RemoteHost As System.Windows.Forms.TextBox
    Private RemoteHostUser As System.Windows.Forms.TextBox
    Private RemoteHostPass As System.Windows.Forms.TextBox
    Private RemoteHostPath As System.Windows.Forms.TextBox
    Private Label8 As System.Windows.Forms.Label
    Private Label9 As System.Windows.Forms.Label
    Private Label10 As System.Windows.Forms.Label
    Private Label4 As System.Windows.Forms.Label
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private label5 As System.Windows.Forms.Label
    Private RemoteHostPassConfirm As System.Windows.Forms.TextBox
    Private [Error] As System.Windows.Forms.Label
End Class
End Namespace

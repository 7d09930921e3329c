Option Strict On
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPutData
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
    Private components As System.ComponentModel.IContainer = Nothing

    Private groupBox1 As System.Windows.Forms.GroupBox
    Private RemoteHostUser As System.Windows.Forms.TextBox
    Private RemoteHost As System.Windows.Forms.TextBox
    Private RemoteHostPath As System.Windows.Forms.TextBox
    Private Label4 As System.Windows.Forms.Label
    Private Label9 As System.Windows.Forms.Label
    Private Label8 As System.Windows.Forms.Label
    Private BO_SEND As System.Windows.Forms.Button
    Private LabelStatus As System.Windows.Forms.Label
    Private pictureBox1 As System.Windows.Forms.PictureBox
    Private ultraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Private timer1 As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim PercentSetting1 As Infragistics.Win.UltraWinProgressBar.PercentSetting = New Infragistics.Win.UltraWinProgressBar.PercentSetting
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.RemoteHostUser = New System.Windows.Forms.TextBox
        Me.RemoteHost = New System.Windows.Forms.TextBox
        Me.RemoteHostPath = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.BO_SEND = New System.Windows.Forms.Button
        Me.LabelStatus = New System.Windows.Forms.Label
        Me.ultraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.groupBox1.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.pictureBox1)
        Me.groupBox1.Controls.Add(Me.RemoteHostUser)
        Me.groupBox1.Controls.Add(Me.RemoteHost)
        Me.groupBox1.Controls.Add(Me.RemoteHostPath)
        Me.groupBox1.Controls.Add(Me.Label4)
        Me.groupBox1.Controls.Add(Me.Label9)
        Me.groupBox1.Controls.Add(Me.Label8)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBox1.Location = New System.Drawing.Point(0, 0)
        Me.groupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.groupBox1.Size = New System.Drawing.Size(568, 145)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = Global.PC_Designer.Properties.Resources.Copy_of_mail_receive
        Me.pictureBox1.Location = New System.Drawing.Point(417, 41)
        Me.pictureBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(100, 79)
        Me.pictureBox1.TabIndex = 6
        Me.pictureBox1.TabStop = False
        '
        'RemoteHostUser
        '
        Me.RemoteHostUser.Location = New System.Drawing.Point(149, 60)
        Me.RemoteHostUser.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RemoteHostUser.Name = "RemoteHostUser"
        Me.RemoteHostUser.ReadOnly = True
        Me.RemoteHostUser.Size = New System.Drawing.Size(259, 22)
        Me.RemoteHostUser.TabIndex = 1
        '
        'RemoteHost
        '
        Me.RemoteHost.Location = New System.Drawing.Point(149, 26)
        Me.RemoteHost.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RemoteHost.Name = "RemoteHost"
        Me.RemoteHost.ReadOnly = True
        Me.RemoteHost.Size = New System.Drawing.Size(259, 22)
        Me.RemoteHost.TabIndex = 0
        '
        'RemoteHostPath
        '
        Me.RemoteHostPath.Location = New System.Drawing.Point(149, 95)
        Me.RemoteHostPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RemoteHostPath.Name = "RemoteHostPath"
        Me.RemoteHostPath.ReadOnly = True
        Me.RemoteHostPath.Size = New System.Drawing.Size(259, 22)
        Me.RemoteHostPath.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 98)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Base Path"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 65)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 17)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "User"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 26)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 17)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "IP Host"
        '
        'BO_SEND
        '
        Me.BO_SEND.Location = New System.Drawing.Point(411, 153)
        Me.BO_SEND.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BO_SEND.Name = "BO_SEND"
        Me.BO_SEND.Size = New System.Drawing.Size(157, 34)
        Me.BO_SEND.TabIndex = 0
        Me.BO_SEND.Text = "Send Data To Host"
        Me.BO_SEND.UseVisualStyleBackColor = True
        AddHandler Me.BO_SEND.Click, AddressOf Me.BO_SEND_Click
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoEllipsis = True
        Me.LabelStatus.Location = New System.Drawing.Point(19, 162)
        Me.LabelStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(384, 17)
        Me.LabelStatus.TabIndex = 2
        '
        'ultraProgressBar1
        '
        Me.ultraProgressBar1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ultraProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ultraProgressBar1.Location = New System.Drawing.Point(0, 194)
        Me.ultraProgressBar1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ultraProgressBar1.Name = "ultraProgressBar1"
        PercentSetting1.Percent = 0
        Me.ultraProgressBar1.PercentSettings.Add(PercentSetting1)
        Me.ultraProgressBar1.Size = New System.Drawing.Size(568, 28)
        Me.ultraProgressBar1.TabIndex = 1
        Me.ultraProgressBar1.Text = "[Formatted]"
        Me.ultraProgressBar1.Visible = False
        '
        'FrmPutData
        '
        Me.AcceptButton = Me.BO_SEND
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 222)
        Me.Controls.Add(Me.ultraProgressBar1)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.BO_SEND)
        Me.Controls.Add(Me.groupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FrmPutData"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Data To Host"
        AddHandler Me.Load, AddressOf Me.FrmPutData_Load
        AddHandler Me.Activated, AddressOf Me.FrmPutData_Activated
        AddHandler Me.FormClosing, AddressOf Me.FrmPutData_FormClosing
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

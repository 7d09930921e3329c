<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmContent
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContent))
		Me.txtContent = New System.Windows.Forms.TextBox
		Me.BO_SAVE = New System.Windows.Forms.Button
		Me.label23 = New System.Windows.Forms.Label
		Me.groupBox1 = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.groupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtContent
		'
		Me.txtContent.Location = New System.Drawing.Point(6, 80)
		Me.txtContent.Multiline = True
		Me.txtContent.Name = "txtContent"
		Me.txtContent.Size = New System.Drawing.Size(478, 149)
		Me.txtContent.TabIndex = 0
		'
		'BO_SAVE
		'
		Me.BO_SAVE.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.BO_SAVE.Image = CType(resources.GetObject("BO_SAVE.Image"), System.Drawing.Image)
		Me.BO_SAVE.Location = New System.Drawing.Point(6, 19)
		Me.BO_SAVE.Name = "BO_SAVE"
		Me.BO_SAVE.Size = New System.Drawing.Size(145, 55)
		Me.BO_SAVE.TabIndex = 1
		Me.BO_SAVE.UseVisualStyleBackColor = True
		AddHandler Me.BO_SAVE.Click, AddressOf Me.BO_SAVE_Click
		'
		'label23
		'
		Me.label23.AutoSize = True
		Me.label23.Location = New System.Drawing.Point(170, 32)
		Me.label23.Name = "label23"
		Me.label23.Size = New System.Drawing.Size(285, 13)
		Me.label23.TabIndex = 2
		Me.label23.Text = "Select Text the press button for transfer to Content to Scan"
		Me.label23.Visible = False
		'
		'groupBox1
		'
		Me.groupBox1.Controls.Add(Me.Label1)
		Me.groupBox1.Controls.Add(Me.txtContent)
		Me.groupBox1.Controls.Add(Me.label23)
		Me.groupBox1.Controls.Add(Me.BO_SAVE)
		Me.groupBox1.Location = New System.Drawing.Point(1, 3)
		Me.groupBox1.Name = "groupBox1"
		Me.groupBox1.Size = New System.Drawing.Size(495, 238)
		Me.groupBox1.TabIndex = 3
		Me.groupBox1.TabStop = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(170, 45)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(314, 23)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "label2"
		'
		'FrmContent
		'
		Me.AcceptButton = Me.BO_SAVE
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(497, 247)
		Me.Controls.Add(Me.groupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmContent"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Text to Scan"
		AddHandler Me.Load, AddressOf Me.FrmContent_Load
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private txtContent As System.Windows.Forms.TextBox
    Private BO_SAVE As System.Windows.Forms.Button
    Private label23 As System.Windows.Forms.Label
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private Label1 As System.Windows.Forms.Label
End Class

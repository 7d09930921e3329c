Namespace GUI
''' <summary>
''' Asks for the name of an XML structure or of one of its nodes. The caller sets StructureName
''' before ShowDialog and reads it back after OK.
''' </summary>
Public Class FrmStructureName
    Private ReadOnly MainForm As MainForm

    Public StructureName As String = ""

    Public Sub New()
        InitializeComponent()
        Me.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    Private Sub FrmStructureName_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Caption")
        Me.Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Me.BO_OK.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "BO_OK")
        Me.BO_CANCEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "BO_CANCEL")
        Me.txtName.Text = StructureName
    End Sub

    ''' <summary>
    ''' The button's DialogResult (OK) closes the dialog after this.
    ''' </summary>
    Private Sub BO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StructureName = Me.txtName.Text
    End Sub

End Class
End Namespace

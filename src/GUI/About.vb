Namespace GUI
''' <summary>
''' Shows the program's title and the version read from Configuration.ini, with a button that
''' closes the dialog.
''' </summary>
Public Class About
    Private ReadOnly MainForm As MainForm

    Public Sub New()
        InitializeComponent()
        Me.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "About", "About")
        Me.Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainForm", "Title")
        Me.Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2") & " " & MainForm.Param.VApplication
        Me.BO_CLOSE.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "BO_CLOSE")
    End Sub

    Private Sub BO_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

End Class
End Namespace

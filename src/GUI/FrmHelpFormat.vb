Namespace GUI
''' <summary>
''' Lists the input formats of App.config's Input section for the current language, code and text,
''' which FrmArea's format box and FrmField's format list take.
''' </summary>
Public Class FrmHelpFormat
    Private ReadOnly MainForm As MainForm

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub FrmHelpFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmHelpFormat", "Title")
        CmdClose.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmHelpFormat", "CmdClose")

        ' As in FrmField, a key is the format code followed by the two-digit language code.
        Dim currentLanguage As String = MainForm.Param.Language_TMP
        For Each DE As DictionaryEntry In MainForm.InputConfigSection
            If Not DE.Key.ToString().EndsWith(currentLanguage) Then
                Continue For
            End If
            FormatList.Items.Add(DE.Key.ToString().Substring(0, DE.Key.ToString().Length - 2)).SubItems.Add(DE.Value.ToString())
        Next
    End Sub
End Class
End Namespace

' Lets the user pick the interface language from Globals.LanSelection and save it. Load calls the
' Activated handler, which sets localized captions and fills the combo. A change of selection
' stores the chosen LangId in Param.Language_TMP, and Save writes the parameters and closes the
' form.
Imports Microsoft.VisualBasic.Compatibility
Imports PC_Designer.CLS

Namespace GUI
Public Class ConfigLanguage
    Private ReadOnly MainForm As MainForm


    Public Sub New()
        InitializeComponent()
        Me.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    ''' <summary>
    ''' Fill Combo Components on Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadCombo()

        LanguageCombo.Items.Clear()

        Dim CurrentItem As Integer = 0

        ' Entry 0 of LanSelection is skipped, so combo position equals array index minus 1. For
        ' example, if entry 2 matches the current language, position 1 is selected; with no match,
        ' position 0 stays selected.
        For Index As Integer = 1 To Globals.LanSelection.Length - 1

            LanguageCombo.Items.Add(Globals.LanSelection(Index).LangDesc)

            If Not MainForm.RegionalSettings.LanguageDesc = Globals.LanSelection(Index).LangDesc Then Continue For
            CurrentItem = Index - 1

        Next Index

        LanguageCombo.SelectedIndex = CurrentItem


    End Sub

    Private Sub LanguageCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Items.Count equals LanSelection.Length - 1 after LoadCombo, so this walks the same
        ' indices 1..Count that were added to the combo.
        For Index As Integer = 1 To LanguageCombo.Items.Count
            If Not Globals.LanSelection(Index).LangDesc = VB6.GetItemString(LanguageCombo, LanguageCombo.SelectedIndex).Trim() Then Continue For
            MainForm.Param.Language_TMP = Globals.LanSelection(Index).LangId.ToString
            Exit For
        Next Index
    End Sub

    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Save the new language            
        MainForm.Param.SaveParameters()
        Me.Close()
    End Sub

    Private Sub ConfigLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Nothing is passed for both arguments because the Activated handler does not use them.
        ConfigLanguage_Activated(Nothing, Nothing)
    End Sub

    Private Sub ConfigLanguage_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM0011")
        Me.Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Me.BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
        LoadCombo()
    End Sub


End Class
End Namespace

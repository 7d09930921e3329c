Imports PC_Designer.CLS

Public Class FrmLines
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main form whose regional settings supply the translated captions in the Load handler.
    ''' </summary>
    Private ReadOnly MainForm As GUI.MainForm

#Region "Initialisation, Closing and Clean Up"

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        'Get the main form for all needed objects
        MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub
#End Region

#Region "Events"
    Private Sub FrmLines_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Captions are looked up by this form's name, so renaming the form changes the lookup
        ' keys.
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Title")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        BO_NEXT.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_NEXT", "BO_NEXT")

        ' Set before LoadCombo, because its preselection can clear it again.
        CancelForm = True

        LoadCombo()
    End Sub
#End Region

#Region "Procedures"
    Private Sub LoadCombo()
        Combo1.Items.Clear()
        For i As Integer = 1 To 10
            Combo1.Items.Add(i.ToString())
        Next
        ' Preselects the stored count: ARLine 3 gives index 2, the item "3". ARLine must be 0 to
        ' 10, and 0 maps to index -1, which means no selection.
        Combo1.SelectedIndex = ARLine - 1
    End Sub

#End Region

    Private Sub Combo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Items hold 1 to 10 in order, so index 4 gives a count of 5.
        ARLine = Combo1.SelectedIndex + 1
        CancelForm = False
    End Sub

    Private Sub BO_NEXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ARLine = Combo1.SelectedIndex + 1
        ' With no selection, index -1 gives ARLine 0 and the dialog stays open.
        If ARLine < 1 Then
            Exit Sub
        Else
            ' Reached only once ARLine holds a count from 1 to 10.
            Me.Close()
        End If

    End Sub
End Class

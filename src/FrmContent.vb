' Dialog that shows one line of text; the user selects part of it, and the form keeps that
' selection in Content and its starting column in PosInLine. The caller reads these properties
' after the dialog closes. The title and label come from the main form's regional settings.
Imports pc_designer.GUI
Imports PC_Designer.CLS
Public Class FrmContent
    Private ReadOnly MainForm As GUI.MainForm
    Private _content As String
    Private _posInLine As Integer

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Public Property PosInLine() As Integer
        Get
            Return _posInLine
        End Get
        Set(ByVal value As Integer)
            _posInLine = value
        End Set
    End Property

    Public Property Content() As String
        Get
            Return _content
        End Get
        Set(ByVal value As String)
            _content = value
        End Set
    End Property

    Private Sub BO_SAVE_Click(ByVal sender As Object, ByVal e As EventArgs)
        _content = txtContent.SelectedText
        ' SelectionStart counts from zero, so adding one gives a one-based column: a selection
        ' starting at the first character gives 1.
        _posInLine = txtContent.SelectionStart + 1
        Me.Close()
    End Sub

    Private Sub FrmContent_Load(ByVal sender As Object, ByVal e As EventArgs)
		' The box is filled from LineContent, not from the Content property.
		txtContent.Text = LineContent
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmContent", "Title")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 1, "frmContent", "Label1")

    End Sub
End Class

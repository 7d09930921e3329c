Public Class GlobalVar
    Private Shared [Me] As GlobalVar
    Public ReadOnly MainFormDisplay As GUI.MainForm

#Region "Variables"
    Private x As Integer
#End Region

    Private Sub New()
        MainFormDisplay = New GUI.MainForm
    End Sub

    Public Shared Function GetGlobalVar() As GlobalVar
        If ([Me] Is Nothing) Then
            [Me] = New GlobalVar
        End If
        GetGlobalVar = [Me]
    End Function
End Class

''' <summary>
''' Lazily creates one shared instance whose constructor builds the single MainForm that other
''' classes reach through GetGlobalVar.
''' </summary>
Public Class GlobalVar
    Private Shared Instance As GlobalVar
    Public ReadOnly MainFormDisplay As GUI.MainForm

    Private Sub New()
        MainFormDisplay = New GUI.MainForm
    End Sub

    Public Shared Function GetGlobalVar() As GlobalVar
        If (Instance Is Nothing) Then
            Instance = New GlobalVar
        End If
        GetGlobalVar = Instance
    End Function
End Class

Namespace GUI
Public Partial Class FrmAreaGrid
    ''' <summary>
    ''' Items are never added here, so the list opens empty.
    ''' </summary>
    Public Sub New()
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
    End Sub

End Class
End Namespace

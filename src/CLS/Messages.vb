' Shows modal message boxes owned by the given control, each with an empty caption and an icon
' that marks the kind of message: information, warning, error or question. The two question boxes
' offer Yes and No and return the answer as a Boolean, while the other methods return nothing.
Namespace CLS
Public Class Messages

    Private WAcepta As Boolean
    Private WCancela As Boolean
    Private mainForm As GUI.MainForm


    Public Sub Information_Renamed(ByVal parent As Control, ByVal StringMess As String)
        MessageBox.Show(parent, StringMess, "", MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Uses the Warning icon rather than the Error one; ErrorFail is the method that shows the
    ''' Error icon.
    ''' </summary>
    Public Sub Error_Renamed(ByVal parent As Control, ByVal StringMess As String)
        MessageBox.Show(parent, StringMess, "", MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
    End Sub

    Public Sub ErrorFail(ByVal parent As Control, ByVal StringMess As String)
        MessageBox.Show(parent, StringMess, "", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
    End Sub

    Public Function Confirmation(ByVal parent As Control, ByVal StringMess As String) As Boolean

        Dim myResult As DialogResult = MessageBox.Show(parent, StringMess, "", MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question)
        ' Only Yes gives True; choosing No gives False.
        If myResult = DialogResult.Yes Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Works the same as Confirmation, so True means the user chose Yes.
    ''' </summary>
    Public Function ExitSystem(ByVal parent As Control, ByVal StringMess As String) As Boolean

        Dim myResult As DialogResult = MessageBox.Show(parent, StringMess, "", MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question)
        If myResult = DialogResult.Yes Then
            Return True
        End If
        Return False

    End Function

    Public Sub ProcessDone(ByVal parent As Control, ByVal StringMess As String)
        MessageBox.Show(parent, StringMess, "", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)
    End Sub

End Class
End Namespace

' Lets the user edit the remote host address, user, password and path stored in the main form's
' Param. Load copies the stored values into the boxes, and each box change re-runs CheckSelection
' so Save is enabled only when something new was typed. Save checks that the password matches its
' confirmation before writing the boxes to Param's _TMP properties and calling SaveParameters.
' Captions come from RegionalSettings when the form loads and again each time it is activated.
Namespace GUI
Public Class ConfigFTP
    Public LINEA As String
    Private ReadOnly MainForm As MainForm

    Public Sub New()
        InitializeComponent()
        ' Param and RegionalSettings are read through this main form reference for the whole life
        ' of the dialog.
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub


    Private Sub InicializaForm()
        ' Save is disabled first because the assignments below fire TextChanged. CheckSelection
        ' then re-enables it only if a loaded value differs from Param.
        BO_SAVE.Enabled = False
        RemoteHost.Text = MainForm.Param.RemoteHostIP
        RemoteHostUser.Text = MainForm.Param.RemoteHostUser
        RemoteHostPass.Text = MainForm.Param.RemoteHostPass
        ' The confirm box starts equal to the password, so an unedited dialog passes the match
        ' check in Save.
        RemoteHostPassConfirm.Text = MainForm.Param.RemoteHostPass
        RemoteHostPath.Text = MainForm.Param.RemoteHostPath
    End Sub

    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' On a mismatch the localized message is shown in the Error label, and the dialog
            ' stays open with nothing written.
            If RemoteHostPassConfirm.Text <> RemoteHostPass.Text Then
                [Error].Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
                Exit Sub
            End If
            ' The boxes reach Param only here, so what was not saved is never saved by another
            ' dialog. An emptied box keeps the stored value.
            With MainForm.Param
                If RemoteHost.Text.Length > 0 Then .RemoteHostIP_TMP = RemoteHost.Text
                If RemoteHostUser.Text.Length > 0 Then .RemoteHostUser_TMP = RemoteHostUser.Text
                If RemoteHostPass.Text.Length > 0 Then .RemoteHostPass_TMP = RemoteHostPass.Text
                If RemoteHostPath.Text.Length > 0 Then .RemoteHostPath_TMP = RemoteHostPath.Text
            End With
            ' Close runs only after SaveParameters returns; any exception is shown in a message
            ' box and leaves the dialog open.
            MainForm.Param.SaveParameters()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ConfigFTP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    ''' <summary>
    ''' Save is enabled while a non-empty field differs from Param. An emptied field does not
    ''' enable Save.
    ''' </summary>
    Private Sub CheckSelection()
        With MainForm.Param
            ' RemoteHostPassConfirm is not checked here, so typing only in the confirm box leaves
            ' Save disabled.
            BO_SAVE.Enabled = False


            If RemoteHost.Text.Length > 0 Then
                If RemoteHost.Text <> .RemoteHostIP Then
                    BO_SAVE.Enabled = True
                End If
            End If
            If RemoteHostUser.Text.Length > 0 Then
                If RemoteHostUser.Text <> .RemoteHostUser Then
                    BO_SAVE.Enabled = True
                End If
            End If
            If RemoteHostPass.Text.Length > 0 Then
                If RemoteHostPass.Text <> .RemoteHostPass Then
                    BO_SAVE.Enabled = True
                End If
            End If

            If RemoteHostPath.Text.Length > 0 Then
                If RemoteHostPath.Text <> .RemoteHostPath Then
                    BO_SAVE.Enabled = True
                End If
            End If
            ' DoEvents lets pending window messages, such as repainting BO_SAVE, run before the
            ' handler returns.
            System.Windows.Forms.Application.DoEvents()
        End With
    End Sub

    Private Sub ConfigFTP_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs on every activation, so the captions are set again each time the dialog regains
        ' focus; label5 takes the Label11 text.
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM0012")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label9")
        Label10.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label10")
        label5.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label11")

        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label4")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
    End Sub

    Private Sub ConfigFTP_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM0012")
        InicializaForm()
    End Sub

    Private Sub RemoteHost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckSelection()
    End Sub

    Private Sub RemoteHostUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckSelection()
    End Sub

    Private Sub RemoteHostPass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckSelection()
    End Sub

    Private Sub RemoteHostPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckSelection()
    End Sub

End Class
End Namespace

Imports PC_Designer.GUI

''' <summary>The ribbon's FTP Server and Language dialogs, saving into Configuration.ini.</summary>
Public Class SettingsTests
    ''' <summary>
    ''' The live settings file in the test output folder. TestHost copies the shipped
    ''' src/Configuration.ini over it when the UI thread first starts. Each test keeps its bytes
    ''' first and puts them back through Restore.
    ''' </summary>
    Private Shared ReadOnly IniFile As String = Path.Combine(AppDir, "Configuration.ini")

    ''' <summary>
    ''' Puts the settings back in the file, then has the main window re-read them the way it does
    ''' after its Language dialog (closed here unsaved).
    ''' </summary>
    Private Shared Sub Restore(ByVal form As MainForm, ByVal ini As Byte())
        ' The saved bytes go back first, so the reread below loads the original settings rather
        ' than the ones the test left behind.
        File.WriteAllBytes(IniFile, ini)
        ' The handler must be queued before the call below, because Language_Click shows
        ' ConfigLanguage modally and the UI thread's watcher only uses handlers already
        ' registered. Closing without saving leaves the file as just written.
        WhenShown(Of ConfigLanguage)(Sub(dialog) dialog.Close())
        ' The private handler is called directly rather than through the ribbon, so the main
        ' window re-reads the restored file and the next test starts from the original values.
        OnUi(Sub() CallPrivate(form, "Language_Click", Nothing, EventArgs.Empty))
    End Sub

    <Fact>
    Public Sub FtpServerRefusesMismatchedConfirmationThenSaves()
        ' MainWindow hands back the one main window kept by the program's global state. Every test
        ' shares it, which is why each one restores in Finally.
        Dim form = MainWindow()
        ' The whole file is kept as bytes, so Restore writes back exactly what was there and the
        ' check after the refused save can compare byte for byte.
        Dim ini = File.ReadAllBytes(IniFile)
        Try
            Dim errorText As String = Nothing
            Dim fileAfterMismatch As Byte() = Nothing
            ' This runs inside the modal ConfigFTP dialog on the UI thread, while the ribbon click
            ' below is still waiting. Results leave through captured variables because the asserts
            ' run only after OnUi returns.
            WhenShown(Of ConfigFTP)(Sub(dialog)
                                        Try
                                            Field(Of TextBox)(dialog, "RemoteHostUser").Text = "other"
                                            Field(Of TextBox)(dialog, "RemoteHostPass").Text = "newpass"
                                            ' The confirmation differs from the password ("typo"
                                            ' against "newpass"), so this first save must be
                                            ' refused.
                                            Field(Of TextBox)(dialog, "RemoteHostPassConfirm").Text = "typo"
                                            Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                            errorText = Field(Of Label)(dialog, "Error").Text
                                            ' This is read between the two saves: the refused save
                                            ' must leave the file untouched, including the user
                                            ' name typed before it.
                                            fileAfterMismatch = File.ReadAllBytes(IniFile)
                                            Field(Of TextBox)(dialog, "RemoteHostPassConfirm").Text = "newpass"
                                            Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                        Finally
                                            ' Closing in Finally matters, because a dialog left
                                            ' open would keep ClickRibbon, and so OnUi, from
                                            ' returning.
                                            dialog.Close()
                                        End Try
                                    End Sub)
            ' The click blocks inside the dialog until it closes, so the handler had to be queued
            ' beforehand.
            OnUi(Sub() ClickRibbon(form, "FTP Server"))

            Assert.Equal(Caption("ConfigFTP", "Label1"), errorText)
            Assert.Equal(ini, fileAfterMismatch)
            Dim lines = File.ReadAllLines(IniFile)
            Assert.Contains("RemoteHostUser=other", lines)
            ' The file must not hold the password as the plain line RemoteHostPass=newpass, yet a
            ' fresh Parameters must still read back "newpass".
            Assert.DoesNotContain("RemoteHostPass=newpass", lines)
            ' A new Parameters reads the settings again, so this checks what was written rather
            ' than what the dialog held.
            Dim reread = New PC_Designer.CLS.Parameters
            Assert.Equal({"other", "newpass"}, {reread.RemoteHostUser, reread.RemoteHostPass})
        Finally
            Restore(form, ini)
        End Try
    End Sub

    <Fact>
    Public Sub FtpServerSavesWhatTheBoxesShowAndAnEmptiedBoxKeepsItsValue()
        Dim form = MainWindow()
        Dim ini = File.ReadAllBytes(IniFile)
        Try
            WhenShown(Of ConfigFTP)(Sub(dialog)
                                        Try
                                            ' Typed a key at a time: a letter taken back, the path erased.
                                            For Each typed In {"pc", "pcd"}
                                                ' Each assignment raises TextChanged as a keystroke
                                                ' would. Only the final "pcd" may end up saved, not
                                                ' the partial "pc".
                                                Field(Of TextBox)(dialog, "RemoteHostUser").Text = typed
                                            Next
                                            ' The path is shortened step by step down to empty.
                                            ' The assert expects RemoteHostPath=host afterwards,
                                            ' so the emptied box keeps the value the file already
                                            ' held.
                                            For Each typed In {"hos", "ho", "h", ""}
                                                Field(Of TextBox)(dialog, "RemoteHostPath").Text = typed
                                            Next
                                            ' This box is saved under the RemoteHostIP key, as the
                                            ' assert below shows.
                                            Field(Of TextBox)(dialog, "RemoteHost").Text = "localhost:2121"
                                            Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                        Finally
                                            dialog.Close()
                                        End Try
                                    End Sub)
            OnUi(Sub() ClickRibbon(form, "FTP Server"))

            Dim lines = File.ReadAllLines(IniFile)
            Assert.Contains("RemoteHostIP=localhost:2121", lines)
            Assert.Contains("RemoteHostUser=pcd", lines)
            Assert.Contains("RemoteHostPath=host", lines)
        Finally
            Restore(form, ini)
        End Try
    End Sub

    <Fact>
    Public Sub FtpServerSavesAgainAfterASaveThatFailed()
        Dim form = MainWindow()
        Dim ini = File.ReadAllBytes(IniFile)
        ' A folder in the place of the file that saving writes first makes the save fail.
        Dim blocker = Path.Combine(AppDir, "Configuration.tmp")
        Try
            ' The folder exists before the dialog opens, so the first save runs into it. Finally
            ' removes it if the test stops early.
            Directory.CreateDirectory(blocker)
            ' BeginInvoke defers the steps until the watcher's tick has returned, so they run from
            ' the dialog's own message loop. Any modal box they open is then answered by a later
            ' tick. The first click is the blocked save; deleting the folder lets the second click
            ' succeed.
            WhenShown(Of ConfigFTP)(Sub(dialog) dialog.BeginInvoke(New Action(Sub()
                                                                                  Try
                                                                                      Field(Of TextBox)(dialog, "RemoteHostUser").Text = "other"
                                                                                      Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                                                                      Directory.Delete(blocker)
                                                                                      Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                                                                  Finally
                                                                                      dialog.Close()
                                                                                  End Try
                                                                              End Sub)))
            OnUi(Sub() ClickRibbon(form, "FTP Server"))

            ' Only the second save can have written this line, since the first was blocked.
            Assert.Contains("RemoteHostUser=other", File.ReadAllLines(IniFile))
        Finally
            ' The check is needed because the steps normally delete the folder already, and
            ' deleting a missing folder would throw before Restore ran.
            If Directory.Exists(blocker) Then Directory.Delete(blocker)
            Restore(form, ini)
        End Try
    End Sub

    <Fact>
    Public Sub WhatTheFtpServerDialogDidNotSaveTheLanguageDialogDoesNotSave()
        Dim form = MainWindow()
        Dim ini = File.ReadAllBytes(IniFile)
        Try
            WhenShown(Of ConfigFTP)(Sub(dialog)
                                        ' The host is typed, but the dialog closes without saving,
                                        ' so the value exists only in the discarded dialog.
                                        Field(Of TextBox)(dialog, "RemoteHost").Text = "unsaved.example:21"
                                        dialog.Close()
                                    End Sub)
            OnUi(Sub() ClickRibbon(form, "FTP Server"))
            WhenShown(Of ConfigLanguage)(Sub(dialog)
                                             Try
                                                 Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                             Finally
                                                 dialog.Close()
                                             End Try
                                         End Sub)
            OnUi(Sub() ClickRibbon(form, "Language"))

            ' This is compared with the shipped file that TestHost copied in at start, so
            ' RemoteHostIP must still hold its shipped value after the Language save.
            Assert.Equal(File.ReadAllLines(Path.Combine(RepoDir, "src", "Configuration.ini")).First(Function(l) l.StartsWith("RemoteHostIP=")),
                         File.ReadAllLines(IniFile).First(Function(l) l.StartsWith("RemoteHostIP=")))
        Finally
            Restore(form, ini)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsWithoutATempFolderLineGetTheTemporaryFolder()
        Dim form = MainWindow()
        Dim ini = File.ReadAllBytes(IniFile)
        Try
            ' The file is rewritten with every TempFolder= line removed, which is the case under
            ' test.
            File.WriteAllLines(IniFile, File.ReadAllLines(IniFile).Where(Function(l) Not l.StartsWith("TempFolder=")))
            WhenShown(Of ConfigLanguage)(Sub(dialog) dialog.Close())
            ' This is the same reload path Restore uses: the main window re-reads the file once
            ' its Language dialog closes.
            OnUi(Sub() CallPrivate(form, "Language_Click", Nothing, EventArgs.Empty))

            ' Expected value: the app folder with trailing "/" removed, plus "\Temporary". For
            ' example, "/app/bin/" gives "/app/bin\Temporary".
            Dim temporary = AppDir.TrimEnd("/"c) & "\Temporary"
            Assert.Equal(temporary, form.Param.TempFolder)
            ' The default must also be written back into the file, not just kept in memory.
            Assert.Contains("TempFolder=" & temporary, File.ReadAllLines(IniFile))
        Finally
            Restore(form, ini)
        End Try
    End Sub

    <Fact>
    Public Sub LanguageSwitchChangesRibbonCaptions()
        Dim form = MainWindow()
        Dim ini = File.ReadAllBytes(IniFile)
        Try
            WhenShown(Of ConfigLanguage)(Sub(dialog)
                                             Try
                                                 Dim combo = Field(Of ComboBox)(dialog, "LanguageCombo")
                                                 ' Deutsch is picked by its text. IndexOf gives -1 if
                                                 ' the combo does not list it, which leaves nothing
                                                 ' selected.
                                                 combo.SelectedIndex = combo.Items.IndexOf("Deutsch")
                                                 Field(Of Button)(dialog, "BO_SAVE").PerformClick()
                                             Finally
                                                 dialog.Close()
                                             End Try
                                         End Sub)
            OnUi(Sub() ClickRibbon(form, "Language"))

            ' The chosen language is stored as 20, the same code passed to Caption below.
            Assert.Contains("Language=20", File.ReadAllLines(IniFile))
            ' Control texts are read on the UI thread that owns the controls. For "Design
            ' Template", the first control of its parent is the one checked.
            Dim captions = OnUi(Function() {RibbonControl(form, "FTP Server").Text, RibbonControl(form, "About").Text,
                                            RibbonControl(form, "Design Template").Parent.Controls(0).Text})
            Assert.Equal({Caption("MainMenu", "ITM0012", "20"), Caption("About", "About", "20"), Caption("LoadSpoolFile", "Label6", "20")}, captions)
        Finally
            Restore(form, ini)
        End Try
    End Sub
End Class

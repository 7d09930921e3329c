Namespace CLS
''' <summary>
''' Holds the settings read from Configuration.ini in the application directory. Each setting has a
''' live field and a _TMP twin; loading fills both, while SaveParameters writes only the _TMP values
''' and then reloads, so a change staged in a _TMP field becomes live only after a save.
''' </summary>
Public Class Parameters

#Region "Variables"
    ''' <summary>
    ''' Files helper, created at the start of loading and saving and set to Nothing at the end of
    ''' each.
    ''' </summary>
    Dim Files_Renamed As Files

    Public ImportTimes As Integer
    Public ImportTimes_TMP As Integer

    Public Language As String
    Public Language_TMP As String
    Public RemoteHostIP As String
    Public RemoteHostIP_TMP As String
    Public RemoteHostPass As String
    Public RemoteHostPass_TMP As String
    Public RemoteHostPath As String
    Public RemoteHostPath_TMP As String
    Public RemoteHostUser As String
    Public RemoteHostUser_TMP As String
    Private StatusParam As Boolean
    Public TempFolder As String
    Public TempFolder_TMP As String
    Public VApplication As String
    Public VApplication_TMP As String
#End Region

#Region "Functions"
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Initialize_Renamed()
        Dim configLine As String
        Dim i As Integer
        Dim StatusFile As Boolean
        Dim StatusFolder As Boolean
        Files_Renamed = New Files
        ' The file must sit next to the executable; when it is missing, a localized message is
        ' shown and the application is asked to exit.
        StatusFile = Files_Renamed.FileExist(My.Application.Info.DirectoryPath & "\Configuration.ini")
        If Not StatusFile Then
            MessageBox.Show(GlobalVar.GetGlobalVar.MainFormDisplay.RegionalSettings.StringOutput(2, 2, "", ""))
            Application.Exit()
        End If

        ' File number 1 is also used by SaveParameters, so it has to be closed before that method
        ' is called further down.
        FileOpen(1, My.Application.Info.DirectoryPath & "\Configuration.ini", OpenMode.Input)

        Do While Not EOF(1)
            configLine = LineInput(1)
            ' Blank or whitespace-only lines are skipped.
            If configLine.Trim.Length <= 0 Then Continue Do

            ' The key is the text before the first "=", matched exactly and case-sensitively with
            ' no trimming, so " Language=x" is ignored; when a key repeats, the last line wins.
            ' Unlisted keys are ignored here but kept by SaveParameters.
            Select Case Split(configLine, "=")(0)
                Case "Language"
                    ' InStr gives the 1-based position of "=", which is also the 0-based index of
                    ' the character after it; for "Language=en" that is 9, so Substring(9, 11 - 9)
                    ' yields "en" before trimming.
                    Language = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    Language_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                Case "RemoteHostIP"
                    RemoteHostIP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    RemoteHostIP_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                Case "RemoteHostPath"
                    RemoteHostPath = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    RemoteHostPath_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                Case "RemoteHostUser"
                    RemoteHostUser = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    RemoteHostUser_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                Case "RemoteHostPass"
                    ' The stored value is in the format EncodePassword writes, and it is decoded
                    ' into both fields.
                    RemoteHostPass = DecodePassword(configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim)
                    RemoteHostPass_TMP = DecodePassword(configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim)
                Case "TempFolder"
                    TempFolder = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    TempFolder_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                Case "Import"
                    ' Integer.Parse throws on a value that is not an integer, which aborts the
                    ' load.
                    ImportTimes = Integer.Parse(configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim)
                    ImportTimes_TMP = Integer.Parse(configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim)
                Case "Version"
                    VApplication = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
                    VApplication_TMP = configLine.Substring(InStr(1, configLine, "=") + 1 - 1, configLine.Length - InStr(1, configLine, "=")).Trim
            End Select
        Loop
        FileClose(1)
        ' Only a non-empty path that exists is accepted. Otherwise a Temporary folder is created
        ' under the application directory, put in TempFolder_TMP and saved, and the reload inside
        ' SaveParameters then gives TempFolder the same path.
        StatusFolder = TempFolder <> "" AndAlso Files_Renamed.FolderExist(TempFolder)

        If TempFolder = "" OrElse Not StatusFolder Then
            Files_Renamed.CreateFolder(My.Application.Info.DirectoryPath & "\Temporary")
            TempFolder_TMP = My.Application.Info.DirectoryPath & "\Temporary"
            Call SaveParameters()
        End If
        Files_Renamed = Nothing
    End Sub

    ''' <summary>
    ''' Rewrites Configuration.ini from the _TMP fields. Lines are copied into Configuration.tmp
    ''' with the known keys replaced, then the temp file is copied over the original and deleted,
    ''' and every field is reloaded from disk.
    ''' </summary>
    Public Sub SaveParameters()
        Dim configLine As String
        Dim outputLine As String
        Dim FileTmp As String
        Dim FileName As String
        Dim TempFolderSaved As Boolean
        Files_Renamed = New Files
        FileName = My.Application.Info.DirectoryPath & "\Configuration.ini"
        FileTmp = My.Application.Info.DirectoryPath & "\Configuration.tmp"

        FileOpen(2, FileTmp, OpenMode.Output)
        FileOpen(1, FileName, OpenMode.Input)
        Do While Not EOF(1)
            configLine = LineInput(1)
            ' Blank lines are left out of the rewritten file.
            If configLine.Trim.Length <= 0 Then Continue Do

            Select Case Split(configLine, "=")(0)
                Case "Language"
                    outputLine = "Language=" & Language_TMP
                Case "RemoteHostIP"
                    outputLine = "RemoteHostIP=" & RemoteHostIP_TMP
                Case "RemoteHostPath"
                    outputLine = "RemoteHostPath=" & RemoteHostPath_TMP
                Case "RemoteHostUser"
                    outputLine = "RemoteHostUser=" & RemoteHostUser_TMP
                Case "RemoteHostPass"
                    outputLine = "RemoteHostPass=" & EncodePassword(RemoteHostPass_TMP)
                Case "TempFolder"
                    outputLine = "TempFolder=" & TempFolder_TMP
                    TempFolderSaved = True
                Case "Import"
                    outputLine = "Import=" & ImportTimes_TMP
                Case "Version"
                    outputLine = "Version=" & VApplication_TMP
                Case Else
                    ' Unknown keys and any other lines are passed through unchanged.
                    outputLine = configLine
            End Select
            PrintLine(2, outputLine)
        Loop
        ' Appends a TempFolder key when the file had none, so a newly created folder path is still
        ' written.
        If Not TempFolderSaved Then PrintLine(2, "TempFolder=" & TempFolder_TMP)
        ' Both handles are closed before FileCopy so the output is flushed and the original is no
        ' longer held open.
        FileClose(1)
        FileClose(2)
        FileCopy(FileTmp, FileName)
        Files_Renamed.FileDelete(FileTmp)
        Files_Renamed = Nothing
        ' Reloading makes the live fields match what was just written and runs the temp-folder
        ' check again.
        Call Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Each character found in the HConfidential table is replaced by its 1-based position there,
    ''' written as decimal digits. A character not in the table is written as itself followed by
    ''' "0".
    ''' </summary>
    Private Function EncodePassword(ByVal Sstring As String) As String
        Dim HConfidential As String
        Dim temp As String
        Dim i As Integer
        HConfidential = "&&&&&&&&&0123yzABCD789abcdeKLMNfghinoSTUVpqrds456uvwxEFGHIJjklmOPQRWXYZ"
        temp = ""
        For i = 1 To Sstring.Length
            If InStr(1, HConfidential, Sstring.Substring(i - 1, 1)) > 0 Then
                temp = temp & InStr(1, HConfidential, Sstring.Substring(i - 1, 1))
            Else
                temp = temp & Sstring.Substring(i - 1, 1) & "0"
            End If
        Next
        Return temp

    End Function

    ''' <summary>
    ''' Reads the input two characters at a time. A pair that is numeric and greater than zero is
    ''' used as a 1-based index into the same table EncodePassword uses. Otherwise the first
    ''' character of the pair is kept and the second is skipped, which removes the "0" marker
    ''' EncodePassword adds after characters outside the table.
    ''' </summary>
    Private Function DecodePassword(ByVal Sstring As String) As String
        Dim HConfidential As String
        Dim temp As String
        Dim i As Integer
        Dim x As Integer
        HConfidential = "&&&&&&&&&0123yzABCD789abcdeKLMNfghinoSTUVpqrds456uvwxEFGHIJjklmOPQRWXYZ"
        temp = ""
        i = 1
        Do While i <= Sstring.Length
            If (Not IsNumeric(Sstring.Substring(i - 1, 2))) OrElse Val(Sstring.Substring(i - 1, 2)) <= 0 Then
                temp = temp & Sstring.Substring(i - 1, 1)
            Else
                x = CInt(Fix(Val(Sstring.Substring(i - 1, 2))))
                temp = temp & HConfidential.Substring(x - 1, 1)
            End If
            i = i + 2
        Loop
        Return temp
    End Function

#End Region

End Class
End Namespace

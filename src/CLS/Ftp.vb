' Downloads and uploads a fixed set of files over FTP through the WinINet calls wrapped by
' Win32API, and moves a progress bar as it goes. Connect stores an internet handle and a server
' connection handle in fields, and the transfer type in dwType. The folder change and each
' single-file transfer then use those fields, so Connect has to run first. GetFiles and SendFiles
' each run the same order of steps: connect, change folder, transfer the files, then disconnect.
' ErrorOut closes and zeroes both handles whenever Connect or rcd calls it, so after such a
' failure no session stays open.
Imports Infragistics.Win

Namespace CLS
Public Class Ftp
    Dim Dispara As String
    Dim ProcessSignal As Boolean
    Dim Estado As Integer
    Public bRet As Boolean
    Private WNada As String
    Public bActiveSession As Boolean
    Public EstadoComm As Integer
    Public hOpen As Integer
    Public hConnection As Integer
    Public dwType As Integer
    Public ServerIP As String = ""
    Public ServerFolder As String = ""
    Public ServerUser As String = ""
    Public ServerPassword As String = ""
    Public frmPutData As FrmPutData
    ''' <summary>
    ''' Read once when the object is built; it supplies the localized status prefix that Put1File
    ''' and SendFiles show in frmPutData.
    ''' </summary>
    Private ReadOnly MainForm As GUI.MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    Private ReadOnly filesHelper As New Files
    Public Delegate Sub SetBarValueDelegate(ByVal obj As Object, ByVal msg As String)
    ''' <summary>
    ''' Non-bar objects are ignored, and msg must parse as an Int32, so "45" sets the bar to 45.
    ''' </summary>
    Private Sub SetBarValue(ByVal obj As Object, ByVal msg As String)
        Dim bar = TryCast(obj, Infragistics.Win.UltraWinProgressBar.UltraProgressBar)
        If bar IsNot Nothing Then
            bar.Value = Convert.ToInt32(msg)
        End If
    End Sub
    Private Sub UpdateProgressBar(ByVal bar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar, ByVal value As String)
        ' When the caller is not on the bar's thread, Invoke runs SetBarValue on the owning thread
        ' and blocks until the value is set.
        If bar.InvokeRequired Then
            Dim del As New SetBarValueDelegate(AddressOf SetBarValue)
            bar.Invoke(del, New Object() {bar, value})
        Else
            SetBarValue(bar, value)
        End If
    End Sub
    ''' <summary>
    ''' This returns True whenever the sign-on and the change to the remote folder succeed. The
    ''' result of each single download is not checked. The bar moves from 10 to 90 across the fixed
    ''' list of files.
    ''' </summary>
    Public Function GetFiles(ByVal ServerIP As String, ByVal ServerUser As String, ByVal ServerPassword As String, ByVal FileLocal As String, ByVal FileRemote As String, ByVal bar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar) As Boolean

        UpdateProgressBar(bar, Convert.ToString(10))
        If Connect(ServerIP, ServerUser, ServerPassword, True) Then
            ' A failed folder change has already gone through ErrorOut, which closed both handles,
            ' so returning here needs no DisConnect.
            If Not rcd(FileRemote) Then Return False
            Get1File("i4iodp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(20))
            Get1File("i4idfp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(30))
            Get1File("i4iifp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(35))
            Get1File("i4ii2p", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(40))
            Get1File("i4iidp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(45))
            Get1File("i4iihp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(55))
            Get1File("I4IOFP", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(60))
            bRet = Get1File("i4idsp", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(70))
            bRet = Get1File("i4isip", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(80))
            bRet = Get1File("i4isop", FileLocal)
            UpdateProgressBar(bar, Convert.ToString(90))
            Get1File("I4IXSP", FileLocal)
            bRet = True
            DisConnect()
            Return True
        Else
            Return False
        End If
    End Function
    Public Function Get1File(ByVal FileRemote As String, ByVal LocalPath As Object) As Boolean
        Dim sFile As String
        Dim bRetCD As Boolean
        Dim dwError As UInteger
        ' Names are joined directly, so LocalPath must end with a path separator. The local copy
        ' takes the upper-case name that the imports open: "C:\cfg\" and "i4iodp" give "C:\cfg\I4IODP".
        sFile = LocalPath & FileRemote.ToUpper()
        ' hConnection and dwType come from the last Connect. Passing False for the fail-if-exists
        ' argument lets an existing local copy be overwritten. With no connection the call fails
        ' and False is returned.
        bRetCD = Win32API.FtpGetFile(hConnection, (FileRemote), sFile, False, 0, dwType + &H80000000L, 0)
        dwError = Win32API.GetLastError
        Return bRetCD
    End Function
    Public Function Put1File(ByVal FileRemote As String, ByVal LocalPath As String) As Boolean
        If frmPutData IsNot Nothing Then
            ' This text appears only when a form has been attached to frmPutData. It is the
            ' localized prefix followed by the remote name.
            frmPutData.StatusMessage = MainForm.RegionalSettings.StringOutput(2, 7,
                                                                              "", "") & " " & FileRemote
        End If

        ' Lets the form repaint the new status before the blocking upload starts.
        Application.DoEvents()

        ' Only the local name is upper-cased; the remote name keeps the case it is given. With
        ' "C:\cfg\" and "i4idsp", the code reads C:\cfg\I4IDSP and stores it as i4idsp.
        Dim strFullPath = LocalPath & FileRemote.ToUpper()
        Return Win32API.FtpPutFile(hConnection, strFullPath, (FileRemote), dwType + &H80000000L, 0)
    End Function
    Public Sub SendFiles(ByVal serverIP As String, ByVal serverUser As String, ByVal serverPassword As String, ByVal FileLocal As String, ByVal FileRemote As String, ByVal progressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar)
        If frmPutData IsNot Nothing Then
            frmPutData.StatusMessage = MainForm.RegionalSettings.StringOutput(2, 7, "", "") & " " & "Connecting"
        End If
        Application.DoEvents()
        UpdateProgressBar(progressBar, Convert.ToString(15))

        Connect(serverIP, serverUser, serverPassword, True)

        If frmPutData IsNot Nothing Then
            frmPutData.StatusMessage = MainForm.RegionalSettings.StringOutput(2, 7, "", "") & " " & "ChangeDir"
        End If
        Application.DoEvents()

        rcd(FileRemote)
        UpdateProgressBar(progressBar, Convert.ToString(25))
        ' Each upload happens only when the upper-case local file exists, and missing files are
        ' skipped without a message. bRet ends up holding the result of the last upload that was
        ' attempted.
        If filesHelper.FileExist(FileLocal & "I4IDSP") Then
            bRet = Put1File("i4idsp", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(30))
        If filesHelper.FileExist(FileLocal & "I4IIHP") Then
            bRet = Put1File("i4iihp", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(45))
        If filesHelper.FileExist(FileLocal & "I4IIDP") Then
            bRet = Put1File("i4iidp", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(50))
        If filesHelper.FileExist(FileLocal & "I4II2P") Then
            bRet = Put1File("i4ii2p", FileLocal)
        End If
        ' No bar step separates this file from the previous one; the bar jumps from 50 to 65 after
        ' both.
        If filesHelper.FileExist(FileLocal & "I4IIFP") Then
            bRet = Put1File("i4iifp", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(65))
        If filesHelper.FileExist(FileLocal & "I4IDFP") Then
            bRet = Put1File("i4idfp", FileLocal)
        End If
        If filesHelper.FileExist(FileLocal & "I4IODP") Then
            bRet = Put1File("i4iodp", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(75))
        If filesHelper.FileExist(FileLocal & "I4IOFP") Then
            bRet = Put1File("I4IOFP", FileLocal)
        End If
        If filesHelper.FileExist(FileLocal & "I4IXSP") Then
            bRet = Put1File("I4IXSP", FileLocal)
        End If
        UpdateProgressBar(progressBar, Convert.ToString(85))
        ' The bar stops at 85 here, not 100.
        DisConnect()
    End Sub

    ''' <summary>
    ''' When Ascii_trans is True, dwType is 1; when it is False, dwType is 2. Every caller shown
    ''' passes True.
    ''' </summary>
    Public Function Connect(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Ascii_trans As Boolean) As Boolean
        If Not Ascii_trans Then
            dwType = 2
        Else
            dwType = 1
        End If
        ' If this returns 0, ErrorOut resets both handle fields to 0.
        hOpen = Win32API.InternetOpen("vb wininet", 1, Nothing, Nothing, 0)
        If hOpen = 0 Then
            ErrorOut(Err.LastDllError, "InternetOpen")
        End If
        ' The handle is kept in hConnection for every later folder change and transfer.
        ' bActiveSession records whether it is non-zero.
        hConnection = Win32API.InternetConnect(hOpen, Server, 0, User, Password, 1,
                                               0, 0)
        If hConnection <> 0 Then
            bActiveSession = True
        Else
            bActiveSession = False
            ' Only for error 12014 is the user shown a sign-on message. Every failure then goes
            ' through ErrorOut.
            If Err.LastDllError = 12014 Then
                MessageBox.Show("No Signon possible" & vbNewLine & "Please check User/Password" & vbNewLine & Err.Description)
            End If
            ErrorOut(Err.LastDllError, "InternetConnect")
        End If
        Return bActiveSession
    End Function
    ''' <summary>
    ''' Only the folder-change result is returned. A failed connect leaves hConnection at 0, so rcd
    ''' fails as well and returns False. On success the session stays open until DisConnect is
    ''' called.
    ''' </summary>
    Public Function TryConnection(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Folder As String) As Boolean
        Connect(Server, User, Password, True)

        Return rcd(Folder)
    End Function
    ''' <summary>
    ''' Each handle is closed only if it is non-zero, and then set to 0, so a second call, or a call
    ''' after ErrorOut, does nothing.
    ''' </summary>
    Public Sub DisConnect()
        If hConnection <> 0 Then
            Win32API.InternetCloseHandle(hConnection)
            hConnection = 0
            bActiveSession = False
        End If
        If hOpen <> 0 Then
            Win32API.InternetCloseHandle(hOpen)
        End If
        hOpen = 0
        bActiveSession = False
    End Sub
    ''' <summary>
    ''' Both events are raised only from FTP_GetProgress and FTP_PutProgress, with empty task text.
    ''' </summary>
    Public Event StatusSend(ByVal Task As String, ByVal Percent As Integer)
    Public Event StatusGet(ByVal Task As String, ByVal Percent As Integer)
    Public Function rcd(ByVal pszDir As String) As Boolean
        Dim iRC As Boolean
        iRC = False
        ' A Nothing or empty folder name equals vbNullString here. It shows a message and returns
        ' False without touching the connection.
        If (pszDir = vbNullString) Then
            MessageBox.Show("No Directory to change to")
            Return iRC
        End If
        ' If this fails, ErrorOut closes the session, so any transfer the caller attempts
        ' afterwards has no connection.
        iRC = Win32API.FtpSetCurrentDirectory(hConnection, (pszDir))
        If Not iRC Then
            ErrorOut(Err.LastDllError, "rcd")
        End If
        rcd = iRC
    End Function
    ''' <summary>
    ''' Only error 12003 fetches the server's last response. The first call returns the needed
    ''' length, and the second fills a buffer of that length plus one null character. Both handles
    ''' are closed and zeroed whatever the error code.
    ''' </summary>
    Public Sub ErrorOut(ByVal dError As Integer, ByVal szCallFunction As String)
        Dim m_Err As Integer
        Dim strerrbuff As String
        Dim strlen As Integer
        m_Err = 0
        strlen = 0
        If (dError <> 12003) Then
        Else
            Win32API.InternetGetLastResponseInfo(m_Err, vbNullString, strlen)
            strerrbuff = New String(Chr(0), strlen + 1)
            Win32API.InternetGetLastResponseInfo(m_Err, (strerrbuff), strlen)
        End If
        If hConnection <> 0 Then
            Win32API.InternetCloseHandle(hConnection)
        End If
        If hOpen <> 0 Then
            Win32API.InternetCloseHandle(hOpen)
        End If
        hConnection = 0
        hOpen = 0
        If bActiveSession Then
            bActiveSession = False
        End If
    End Sub
    ''' <summary>
    ''' Forwards the percentage as StatusGet, with empty task text.
    ''' </summary>
    Private Sub FTP_GetProgress(ByVal pctDone As Integer)

        RaiseEvent StatusGet("", pctDone)

    End Sub
    Private Sub FTP_PutProgress(ByVal pctDone As Integer)

        RaiseEvent StatusSend("", pctDone)

    End Sub
End Class
End Namespace

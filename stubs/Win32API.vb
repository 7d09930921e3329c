' Stands in for the Windows Internet (WinINet, wininet.dll) FTP functions and kernel32's
' GetLastError that CLS/Ftp.vb calls through the module Win32API. WinINet cannot be had here, so
' each call is carried out with System.Net.FtpWebRequest against the server the caller names.

Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' The WinINet FTP calls of CLS.Ftp. A handle is a small number naming an entry in a table:
''' InternetOpen gives one with no server, InternetConnect one holding the server ("host" or
''' "host:port"), the user, the password and the current remote folder. Every FTP call is a
''' request of its own, signed on with that user and password. A failed call returns 0 or False,
''' sets its error code as the thread's last DLL error (Err.LastDllError) and keeps it for
''' GetLastError, and the server's reply for InternetGetLastResponseInfo.
''' </summary>
Public Module Win32API

#Region " Constants "

    ' The low bits of dwFlags select the transfer type: FTP_TRANSFER_TYPE_ASCII (1) or
    ' FTP_TRANSFER_TYPE_BINARY (2).
    Private Const FTP_TRANSFER_TYPE_ASCII As Long = 1
    Private Const ERROR_FILE_NOT_FOUND As UInteger = 2
    Private Const ERROR_INVALID_HANDLE As UInteger = 6
    Private Const ERROR_FILE_EXISTS As UInteger = 80
    Private Const ERROR_INTERNET_EXTENDED_ERROR As UInteger = 12003
    Private Const ERROR_INTERNET_INCORRECT_PASSWORD As UInteger = 12014
    Private Const ERROR_INTERNET_CANNOT_CONNECT As UInteger = 12029

#End Region

    Private Class Session
        Public Server As String
        Public User As String
        Public Password As String
        ' "" is the sign-on folder, "a/b" a folder below it and "/a/b" a folder from the root.
        Public Folder As String = ""
    End Class

    Private ReadOnly Sessions As New Dictionary(Of Integer, Session)
    Private LastHandle As Integer
    Private LastError As UInteger
    Private LastResponse As String = ""
    ' Marshal's own setter of the last DLL error, which Mono does not make public.
    Private ReadOnly SetLastWin32Error As MethodInfo = GetType(Marshal).GetMethod("SetLastWin32Error", BindingFlags.NonPublic Or BindingFlags.Static)

#Region " WinINet "

    ''' <summary>
    ''' Returns a new handle with no server; InternetConnect takes it as its parent.
    ''' </summary>
    Public Function InternetOpen(ByVal sAgent As String, ByVal lAccessType As Integer, ByVal sProxyName As String, ByVal sProxyBypass As String, ByVal lFlags As Integer) As Integer
        Return AddHandle(New Session)
    End Function

    ''' <summary>
    ''' Signs on to sServerName ("host" or "host:port"; a nonzero nServerPort is added to a bare
    ''' host) and returns a connection handle, or 0 when the server cannot be reached or refuses
    ''' the user and password.
    ''' </summary>
    Public Function InternetConnect(ByVal hInternetSession As Integer, ByVal sServerName As String, ByVal nServerPort As Integer, ByVal sUsername As String, ByVal sPassword As String, ByVal lService As Integer, ByVal lFlags As Integer, ByVal lContext As Integer) As Integer
        If Not Sessions.ContainsKey(hInternetSession) Then
            Fail(ERROR_INVALID_HANDLE, "")
            Return 0
        End If
        Dim s As New Session With {.Server = sServerName, .User = sUsername, .Password = sPassword}
        If nServerPort <> 0 AndAlso Not sServerName.Contains(":") Then
            s.Server &= ":" & nServerPort
        End If
        If Not Send(s, "", WebRequestMethods.Ftp.PrintWorkingDirectory, True, Nothing, Nothing) Then
            Return 0
        End If
        Return AddHandle(s)
    End Function

    ''' <summary>
    ''' Changes the session's remote folder to lpszDirectory (from the sign-on folder when it starts
    ''' with "/", else from the current folder), only when the server lists that folder.
    ''' </summary>
    Public Function FtpSetCurrentDirectory(ByVal hConnect As Integer, ByVal lpszDirectory As String) As Boolean
        Dim s = Connection(hConnect)
        If s Is Nothing Then Return False
        Dim folder = RemotePath(s, lpszDirectory)
        If Not Send(s, folder & "/", WebRequestMethods.Ftp.ListDirectory, True, Nothing, Nothing) Then
            Return False
        End If
        s.Folder = folder
        Return True
    End Function

    ''' <summary>
    ''' Downloads lpszRemoteFile from the current remote folder to the local file lpszNewFile,
    ''' replacing it unless fFailIfExists is True. An ASCII transfer writes the local line ends.
    ''' The local file is written only when the whole download arrived.
    ''' </summary>
    Public Function FtpGetFile(ByVal hConnect As Integer, ByVal lpszRemoteFile As String, ByVal lpszNewFile As String, ByVal fFailIfExists As Boolean, ByVal dwFlagsAndAttributes As Integer, ByVal dwFlags As Long, ByVal dwContext As Integer) As Boolean
        Dim s = Connection(hConnect)
        If s Is Nothing Then Return False
        If fFailIfExists AndAlso File.Exists(lpszNewFile) Then
            Fail(ERROR_FILE_EXISTS, "")
            Return False
        End If
        Dim ascii = (dwFlags And 3L) = FTP_TRANSFER_TYPE_ASCII
        Dim data As Byte() = Nothing
        If Not Send(s, RemotePath(s, lpszRemoteFile), WebRequestMethods.Ftp.DownloadFile, Not ascii, Nothing, data) Then
            Return False
        End If
        If ascii Then data = LineEnds(data, Environment.NewLine)
        Try
            File.WriteAllBytes(lpszNewFile, data)
        Catch ex As Exception
            Fail(ERROR_FILE_NOT_FOUND, ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Uploads the local file lpszLocalFile into the current remote folder as lpszNewRemoteFile.
    ''' An ASCII transfer sends CR LF line ends.
    ''' </summary>
    Public Function FtpPutFile(ByVal hConnect As Integer, ByVal lpszLocalFile As String, ByVal lpszNewRemoteFile As String, ByVal dwFlags As Long, ByVal dwContext As Integer) As Boolean
        Dim s = Connection(hConnect)
        If s Is Nothing Then Return False
        Dim ascii = (dwFlags And 3L) = FTP_TRANSFER_TYPE_ASCII
        Dim data As Byte()
        Try
            data = File.ReadAllBytes(lpszLocalFile)
        Catch ex As Exception
            Fail(ERROR_FILE_NOT_FOUND, ex.Message)
            Return False
        End Try
        If ascii Then data = LineEnds(data, vbCrLf)
        Return Send(s, RemotePath(s, lpszNewRemoteFile), WebRequestMethods.Ftp.UploadFile, Not ascii, data, Nothing)
    End Function

    ''' <summary>
    ''' Forgets the handle. Returns False for a handle that is not open.
    ''' </summary>
    Public Function InternetCloseHandle(ByVal hInet As Integer) As Boolean
        If Sessions.Remove(hInet) Then Return True
        Fail(ERROR_INVALID_HANDLE, "")
        Return False
    End Function

    ''' <summary>
    ''' Gives the last failure's error code and the server's reply text. When lpszBuffer is Nothing
    ''' or lpdwBufferLength is smaller than the text, only the needed length is set and the result
    ''' is False.
    ''' </summary>
    Public Function InternetGetLastResponseInfo(ByRef lpdwError As Integer, ByRef lpszBuffer As String, ByRef lpdwBufferLength As Integer) As Boolean
        lpdwError = CInt(LastError)
        If lpszBuffer Is Nothing OrElse lpdwBufferLength < LastResponse.Length Then
            lpdwBufferLength = LastResponse.Length
            Return False
        End If
        lpszBuffer = LastResponse
        lpdwBufferLength = LastResponse.Length
        Return True
    End Function

#End Region

#Region " Kernel32 "

    ''' <summary>
    ''' The error code of the last failed call of this module, 0 before any failure.
    ''' </summary>
    Public Function GetLastError() As UInteger
        Return LastError
    End Function

#End Region

#Region " Helpers "

    Private Function AddHandle(ByVal s As Session) As Integer
        LastHandle += 1
        Sessions(LastHandle) = s
        Return LastHandle
    End Function

    ''' <summary>
    ''' The session of a connection handle, or Nothing (with ERROR_INVALID_HANDLE) for a handle that
    ''' is not open or came from InternetOpen.
    ''' </summary>
    Private Function Connection(ByVal hConnect As Integer) As Session
        Dim s As Session = Nothing
        If Sessions.TryGetValue(hConnect, s) AndAlso s.Server IsNot Nothing Then Return s
        Fail(ERROR_INVALID_HANDLE, "")
        Return Nothing
    End Function

    Private Sub Fail(ByVal code As UInteger, ByVal response As String)
        LastError = code
        LastResponse = If(response, "")
        SetLastWin32Error.Invoke(Nothing, New Object() {CInt(code)})
    End Sub

    ''' <summary>
    ''' Joins a remote name to the session's folder, or to the root when it starts with "/".
    ''' "." and ".." are resolved, so "a/../b" gives "b".
    ''' </summary>
    Private Function RemotePath(ByVal s As Session, ByVal name As String) As String
        Dim path = If(name.StartsWith("/"), name, s.Folder & "/" & name)
        Dim parts As New List(Of String)
        For Each part In path.Split("/"c)
            If part = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            ElseIf part <> "" AndAlso part <> "." Then
                parts.Add(part)
            End If
        Next
        Return If(path.StartsWith("/"), "/", "") & String.Join("/", parts)
    End Function

    ''' <summary>
    ''' Runs one FTP request on path (from RemotePath) and returns True when the server accepted
    ''' it. A path from the root starts with "%2F", the form FtpWebRequest takes. upload, when
    ''' given, is sent; download receives what the server sent. On a failure the server's reply,
    ''' or the reason no reply came, is kept for the error calls.
    ''' </summary>
    Private Function Send(ByVal s As Session, ByVal path As String, ByVal method As String, ByVal binary As Boolean, ByVal upload As Byte(), ByRef download As Byte()) As Boolean
        Try
            If path.StartsWith("/") Then path = "%2F" & path.Substring(1)
            Dim request = DirectCast(WebRequest.Create("ftp://" & s.Server & "/" & path), FtpWebRequest)
            request.Method = method
            request.Credentials = New NetworkCredential(s.User, s.Password)
            request.UseBinary = binary
            request.KeepAlive = False
            If upload IsNot Nothing Then
                Using stream = request.GetRequestStream()
                    stream.Write(upload, 0, upload.Length)
                End Using
            End If
            Using response = request.GetResponse(), received As New MemoryStream
                Dim stream = response.GetResponseStream()
                If stream IsNot Nothing Then stream.CopyTo(received)
                download = received.ToArray()
            End Using
            Return True
        Catch ex As WebException
            Dim reply = TryCast(ex.Response, FtpWebResponse)
            If reply Is Nothing OrElse reply.StatusCode = FtpStatusCode.Undefined Then
                Fail(ERROR_INTERNET_CANNOT_CONNECT, ex.Message)
            ElseIf reply.StatusCode = FtpStatusCode.NotLoggedIn Then
                Fail(ERROR_INTERNET_INCORRECT_PASSWORD, reply.StatusDescription)
            Else
                Fail(ERROR_INTERNET_EXTENDED_ERROR, reply.StatusDescription)
            End If
        Catch ex As UriFormatException
            Fail(ERROR_INTERNET_CANNOT_CONNECT, ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Rewrites every line end (CR LF or LF) as lineEnd. The bytes are read as Latin-1, so no other
    ''' byte changes.
    ''' </summary>
    Private Function LineEnds(ByVal data As Byte(), ByVal lineEnd As String) As Byte()
        Dim latin1 = Encoding.GetEncoding(28591)
        Return latin1.GetBytes(latin1.GetString(data).Replace(vbCrLf, vbLf).Replace(vbLf, lineEnd))
    End Function

#End Region

End Module

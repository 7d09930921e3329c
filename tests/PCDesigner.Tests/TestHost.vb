Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms for the tests: one UI thread for every form, fresh data files on first
''' use, the main window as Program.Main builds it, modal dialogs answered by the test, a local
''' FTP server, and calls of the forms' private handlers.
''' </summary>
Public Module TestHost
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly dialogHandlers As New List(Of Func(Of Form, Boolean))
    Private ftpServer As Process

    ''' <summary>Texts of the message boxes closed since the last call of TakeMessages.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>What the next message boxes answer (Yes, OK, ...), first in first out.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)

    Public ReadOnly Property AppDir As String = AppDomain.CurrentDomain.BaseDirectory

    Public ReadOnly Property RepoDir As String
        Get
            Dim dir = New DirectoryInfo(AppDir)
            Do Until File.Exists(Path.Combine(dir.FullName, ".ci", "run"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Get
    End Property

    ''' <summary>Runs action on the UI thread and waits for it; its exception is thrown here.</summary>
    Public Sub OnUi(ByVal action As Action)
        If uiThread Is Nothing Then StartUi()
        Dim done As New ManualResetEventSlim
        Dim failure As Exception = Nothing
        work.Add(Sub()
                     Try
                         action()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function OnUi(Of T)(ByVal func As Func(Of T)) As T
        Dim result As T
        OnUi(Sub() result = func())
        Return result
    End Function

    Private Sub StartUi()
        ' Fresh data: the configuration as shipped, no database and no downloaded files.
        File.Copy(Path.Combine(RepoDir, "src", "Configuration.ini"), Path.Combine(AppDir, "Configuration.ini"), True)
        For Each name In {"Database.mdb", "TMPDatabase.mdb"}
            If File.Exists(Path.Combine(AppDir, name)) Then File.Delete(Path.Combine(AppDir, name))
        Next
        If Directory.Exists(Path.Combine(AppDir, "Temporary")) Then Directory.Delete(Path.Combine(AppDir, "Temporary"), True)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() StopFtpServer()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() StopFtpServer()
        uiThread = New Thread(AddressOf UiLoop) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
    End Sub

    Private Sub UiLoop()
        Dim watcher As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler watcher.Tick, AddressOf AnswerDialogs
        watcher.Start()
        Do
            Dim action As Action = Nothing
            If work.TryTake(action, 10) Then action() Else Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Modal forms that show up while a handler runs: the first dialog handler that takes the form
    ''' deals with it; a message box is recorded and answered from Answers (OK when empty).
    ''' </summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Modal OrElse Not form.Visible OrElse Equals(form.Tag, "answered") Then Continue For
            ' A form whose Load handler pumps messages (Application.DoEvents) waits until it has loaded.
            If Not CBool(GetType(Form).GetProperty("IsLoaded", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)) Then Continue For
            Dim textField = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If textField IsNot Nothing Then
                Messages.Add(CStr(textField.GetValue(form)))
                form.Tag = "answered"
                Dim answer = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                ' Answered on the box's own thread: FTP sign-on messages show from a worker thread.
                form.BeginInvoke(Sub() form.DialogResult = answer)
                Continue For
            End If
            For Each handler In dialogHandlers.ToList()
                If handler(form) Then
                    dialogHandlers.Remove(handler)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>When the next modal form of type TForm shows, handle runs on it once.</summary>
    Public Sub WhenShown(Of TForm As Form)(ByVal handle As Action(Of TForm))
        dialogHandlers.Add(Function(form)
                               If Not TypeOf form Is TForm Then Return False
                               handle(DirectCast(form, TForm))
                               Return True
                           End Function)
    End Sub

    Public Function TakeMessages() As List(Of String)
        Dim taken = Messages.ToList()
        Messages.Clear()
        Return taken
    End Function

    ''' <summary>The main window as Program.Main builds it, shown so that its Load handler ran.</summary>
    Public Function MainWindow() As PC_Designer.GUI.MainForm
        Return OnUi(Function()
                        Dim form = PC_Designer.GlobalVar.GetGlobalVar.MainFormDisplay
                        If Not form.Visible Then form.Show()
                        Application.DoEvents()
                        Return form
                    End Function)
    End Function

    ''' <summary>The controls the ribbon shows in the main window's top dock area.</summary>
    Public Function RibbonControls(ByVal form As PC_Designer.GUI.MainForm) As List(Of Control)
        Dim found As New List(Of Control)
        Dim visit As Action(Of Control) = Sub(parent)
                                              For Each child As Control In parent.Controls
                                                  found.Add(child)
                                                  visit(child)
                                              Next
                                          End Sub
        visit(Field(Of Control)(form, "_MainForm_Toolbars_Dock_Area_Top"))
        Return found
    End Function

    ''' <summary>The ribbon's control for the tool or tab with this key.</summary>
    Public Function RibbonControl(ByVal form As PC_Designer.GUI.MainForm, ByVal key As String) As Control
        Return RibbonControls(form).First(Function(c) c.Tag IsNot Nothing AndAlso Equals(c.Tag.GetType().GetProperty("Key")?.GetValue(c.Tag), key))
    End Function

    ''' <summary>Clicks the ribbon's button tool with this key as a user would: on its tab.</summary>
    Public Sub ClickRibbon(ByVal form As PC_Designer.GUI.MainForm, ByVal key As String)
        Dim tab = Field(Of Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)(form, "ultraToolbarsManager1").Ribbon.Tabs _
            .FirstOrDefault(Function(t) t.Groups.Any(Function(g) g.Tools.Any(Function(tool) tool.Key = key)))
        If tab IsNot Nothing Then DirectCast(RibbonControl(form, tab.Key), Button).PerformClick()
        DirectCast(RibbonControl(form, key), Button).PerformClick()
    End Sub

    ''' <summary>The text of LanDet.dat for this caption key in the given language.</summary>
    Public Function Caption(ByVal formId As String, ByVal labelId As String, Optional ByVal language As String = "10") As String
        Return File.ReadAllLines(Path.Combine(AppDir, "LanDet.dat")).Select(Function(line) line.Split(";"c)) _
            .First(Function(f) f.Length = 6 AndAlso f(0) = language AndAlso f(1) = "1" AndAlso f(3) = formId AndAlso f(4) = labelId)(5)
    End Function

    Private importedDesign As Integer

    ''' <summary>
    ''' The design of tests/data/host, imported once per run the way Get Data From Host imports
    ''' what it downloaded (FrmGetData.FileImport over the files in TempFolder). Returns its id.
    ''' </summary>
    Public Function ImportHostDesign() As Integer
        If importedDesign > 0 Then Return importedDesign
        Dim form = MainWindow()
        For Each source In Directory.GetFiles(Path.Combine(RepoDir, "tests", "data", "host"))
            File.Copy(source, Path.Combine(form.Param.TempFolder, Path.GetFileName(source).ToUpper()), True)
        Next
        OnUi(Sub()
                 Using getData As New PC_Designer.GUI.FrmGetData
                     CallPrivate(getData, "FileImport")
                 End Using
             End Sub)
        importedDesign = PC_Designer.CLS.Globals.DSGValue
        Return importedDesign
    End Function

    ''' <summary>Calls a private method (an event handler) of target with the given arguments.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim method = target.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance) _
            .First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>Reads a private field (a control of a designer file, say) of target.</summary>
    Public Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Dim type = target.GetType()
        Do
            Dim info = type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If info IsNot Nothing Then Return DirectCast(info.GetValue(target), T)
            type = type.BaseType
        Loop
    End Function

    ''' <summary>
    ''' A real FTP server on 127.0.0.1:2121 (Configuration.ini's RemoteHostIP) for user pcd,
    ''' password secret, serving a fresh folder whose subfolder "host" holds the test host files.
    ''' Returns the served folder.
    ''' </summary>
    Public Function StartFtpServer() As String
        Dim root = Path.Combine(Path.GetTempPath(), "pcd-ftp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "host"))
        For Each source In Directory.GetFiles(Path.Combine(RepoDir, "tests", "data", "host"))
            File.Copy(source, Path.Combine(root, "host", Path.GetFileName(source)))
        Next
        StopFtpServer()
        ftpServer = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 2121 -w -d " & root & " -u pcd -P secret") With {.UseShellExecute = False, .RedirectStandardError = True})
        AddHandler ftpServer.ErrorDataReceived, Sub(s, e)
                                                 End Sub
        ftpServer.BeginErrorReadLine()
        For attempt = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", 2121)
                    Return root
                End Using
            Catch ex As Net.Sockets.SocketException
                Thread.Sleep(100)
            End Try
        Next
        Throw New InvalidOperationException("the FTP server did not start")
    End Function

    Public Sub StopFtpServer()
        If ftpServer IsNot Nothing AndAlso Not ftpServer.HasExited Then ftpServer.Kill()
        ftpServer?.WaitForExit()
        ftpServer = Nothing
    End Sub
End Module

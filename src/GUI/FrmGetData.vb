' Downloads design files from the configured FTP host into the temp folder and imports them into
' the database without blocking the UI. The send button starts a 600 ms timer and runs
' GetAndImportFiles on a thread-pool thread through BeginInvoke. When the worker ends, finished
' calls EndInvoke and clears isThreadRunning. The timer polls that flag on the UI thread, then
' shows a result message chosen by FTPHOST.bRet, reloads the design list when DSGValue is set, and
' closes the form. FormClosing refuses to close while the worker runs. FileImport loads each table
' for the new design Id and then bumps the saved import count.
Option Strict On
Option Explicit On
Imports PC_Designer.CLS
Imports PC_Designer.CLS.Globals
Imports PC_Designer.CLS.Ftp
Imports PC_Designer.CLS.CLS_XMLStructure

Namespace GUI
Public Class FrmGetData

#Region " Constructor/Destructor & Common Functions"

    Private ReadOnly MainForm As MainForm
    Private i As Long
    Public LINEA As String
    Private Record As ADODB.Recordset

    Private ReadOnly FTPHOST As New Ftp
    Private ReadOnly XMLStructure As New CLS_XMLStructure
    ''' <summary>
    ''' Written by the worker and read in its Finally block to decide whether to show the bar as
    ''' complete.
    ''' </summary>
    Private filesReceived As Boolean = False
    ''' <summary>
    ''' Shared between threads: BO_SEND_Click sets it, finished clears it on the pool thread, and
    ''' the timer and FormClosing read it on the UI thread.
    ''' </summary>
    Private isThreadRunning As Boolean = False


    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Function TryFTPServer() As Boolean

        Dim Status As Boolean = False

        ' Status is never reassigned from False, so this branch runs when TryConnection returns
        ' False.
        If Status = FTPHOST.TryConnection(MainForm.Param.RemoteHostIP, MainForm.Param.RemoteHostUser, MainForm.Param.RemoteHostPass, MainForm.Param.RemoteHostPath) Then
            MainForm.Messages.Information_Renamed(MainForm, MainForm.RegionalSettings.StringOutput(2, 5, "", ""))
        End If
        Return Status

    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread. The outer Catch keeps any exception from leaving, so EndInvoke
    ''' in finished returns and the running flag is cleared. FileImport runs only when GetFiles
    ''' returned True.
    ''' </summary>
    Private Sub GetAndImportFiles()

        Try

            Try

                ' GetFiles runs on the worker thread and is handed the progress bar, so any
                ' updates to the bar must be marshalled to the UI thread.
                filesReceived = FTPHOST.GetFiles(MainForm.Param.RemoteHostIP, MainForm.Param.RemoteHostUser, MainForm.Param.RemoteHostPass, MainForm.Param.TempFolder & "\" _
                , MainForm.Param.RemoteHostPath, ultraProgressBar1)
            Catch ex As Exception
                MessageBox.Show("Error at GetFiles!")
                Throw (ex)
            End Try

            'CHECK IF FILE WAS RECEIVE AND THEN IMPORT TO DATABASE
            Try

                ' The download result gates the import, so a failed download never touches the
                ' database.
                If filesReceived Then FileImport()
            Catch ex As Exception
                MessageBox.Show("Error at FileImport!")
                Throw (ex)
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error at GetFiles/FileImport")
        Finally
            ' The bar is set to 100 whenever files arrived, even if FileImport later failed.
            If filesReceived = True Then
                UpdateProgressBar(ultraProgressBar1, 100.ToString)
            End If
        End Try

    End Sub

    Public Delegate Sub SetBarValueDelegate(ByVal obj As Object, ByVal msg As String)

    Private Sub SetBarValue(ByVal obj As Object, ByVal msg As String)
        ' TryCast yields Nothing for any other control type, which is then ignored.
        ' Convert.ToInt32 turns "100" into 100.
        Dim ProgsBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar = TryCast(obj, Infragistics.Win.UltraWinProgressBar.UltraProgressBar)
        If Not ProgsBar Is Nothing Then
            ProgsBar.Value = Convert.ToInt32(msg)
        End If
    End Sub

    Private Sub UpdateProgressBar(ByVal bar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar, ByVal value As String)
        ' Invoke runs SetBarValue on the bar's own thread. A call made from the UI thread leaves
        ' the bar unchanged.
        If bar.InvokeRequired Then
            Dim d As New SetBarValueDelegate(AddressOf SetBarValue)
            bar.Invoke(d, New Object() {bar, value})
        End If
    End Sub

    Private Sub BO_SEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        ' Set before the timer starts, so the first tick and any close attempt already see the
        ' work as running.
        isThreadRunning = True
        timer1.Enabled = True
        timer1.Interval = 600
        ' BO_SEND is disabled below, so this handler is attached once per click-through of the
        ' form.
        AddHandler timer1.Tick, AddressOf timer1_Tick
        timer1.Start()
        ultraProgressBar1.Visible = True
        BO_SEND.Enabled = False
        Dim method As New MethodInvoker(AddressOf GetAndImportFiles)
        ' GetAndImportFiles runs on the thread pool and finished is called there when it ends.
        method.BeginInvoke(New AsyncCallback(AddressOf finished), Nothing)
    End Sub

    Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tick runs on the UI thread, so the message boxes, the combo reload and Close all stay
        ' off the worker thread.
        If Not isThreadRunning Then
            timer1.Stop()
            ' The Ftp object's bRet selects between the failure message (string 22) and the
            ' success message (string 21).
            If Not FTPHOST.bRet Then
                MessageBox.Show(Me, MainForm.RegionalSettings.StringOutput(2, 22, "", ""))
            Else
                MessageBox.Show(Me, MainForm.RegionalSettings.StringOutput(2, 21, "", ""))
            End If
            ' FileImport sets DSGValue to the imported design Id, and a nonzero value triggers a
            ' reload of the main form's design combo.
            If DSGValue <> 0 Then
                MainForm.spoolFileControl.LoadComboDesign()
                MainForm.Refresh()
            End If
            Me.Close()
        End If
    End Sub

    Private Sub finished(ByVal results As IAsyncResult)
        ' EndInvoke pairs with BeginInvoke and would rethrow an exception that left GetAndImportFiles.
        Dim caller As MethodInvoker = DirectCast(DirectCast(results, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, MethodInvoker)
        caller.EndInvoke(results)
        ' Cleared only after EndInvoke returns, so the timer cannot close the form before the
        ' worker has fully finished.
        isThreadRunning = False
    End Sub

    Private Sub FrmGetData_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Call InicializaForm()

    End Sub

    Private Sub FrmGetData_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Localized texts are reapplied each time the form is activated, not only on load.
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00020")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label9")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label4")
        BO_SEND.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_GET", "BO_GET")
    End Sub

    Private Sub InicializaForm()
        RemoteHost.Text = GlobalVar.GetGlobalVar.MainFormDisplay.Param.RemoteHostIP
        RemoteHostUser.Text = GlobalVar.GetGlobalVar.MainFormDisplay.Param.RemoteHostUser
        RemoteHostPath.Text = GlobalVar.GetGlobalVar.MainFormDisplay.Param.RemoteHostPath
    End Sub

#End Region

#Region " Save and Open "

    Private Sub FileImport()

        ' Set before each step, so the error caption names the importer that failed.
        Dim FuncName As String = ""

        Dim Design As New Design
        Dim DesignIO As New DesignIO

        Try

            FuncName = "Design"
            Design.ImportText()
            ' Design is imported first because every later importer is keyed by its new Id.
            DSGValue = Design.Id

            FuncName = "XMLStructure"
            XMLStructure.ImportText(Design.Id)

            FuncName = "DesignIO"
            DesignIO.ImportText(Design.Id)

            Dim AreaDef As New AreaDef
            FuncName = "AreaDef"
            AreaDef.ImportText(Design.Id)

            Dim Identify As New Identify
            FuncName = "Identify"
            Identify.ImportText(Design.Id)

            Dim IdentifyParent As New IdentifyParent
            FuncName = "IdentifyParent"
            IdentifyParent.ImportText(Design.Id)

            Dim IdentifyFields As New IdentifyFields
            FuncName = "IdentifyFields"
            IdentifyFields.ImportText(Design.Id)

            Dim OutputDesign As New OutputDesign

            FuncName = "OutputDesign"
            OutputDesign.ImportText(Design.Id)

            FuncName = "DesignerAreasFileds"
            Dim DesignerAreasFields As New DesignerAreasFields
            DesignerAreasFields.ImportText(Design.Id)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error from FileImport Proc: " & FuncName)
            ' The rethrow reaches GetAndImportFiles and skips the import-count update below.
            Throw ex
        End Try

        ' Reached only after every importer succeeds, so the count goes from, for example, 4 to 5
        ' and is then saved.
        MainForm.Param.ImportTimes_TMP = MainForm.Param.ImportTimes + 1
        MainForm.Param.ImportTimes = MainForm.Param.ImportTimes_TMP
        MainForm.Param.SaveParameters()

    End Sub

    Private Sub FrmGetData_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If isThreadRunning Then
            ' Keeps the form and its progress bar alive while the worker may still invoke onto
            ' them.
            e.Cancel = True
        End If
    End Sub

#End Region

    Private Sub ultraProgressBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace

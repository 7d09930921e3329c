Option Strict On
Option Explicit On
Imports PC_Designer.CLS
Imports PC_Designer.CLS.Globals

''' <summary>
''' Exports the current design (DSGValue) to the host files in the temp folder and sends them to
''' the configured FTP host on a worker thread, then closes itself once the worker has ended.
''' </summary>
Public Class FrmPutData

    Private ReadOnly MainForm As GUI.MainForm
    Private ReadOnly FTPHOST As New Ftp
    Private isThreadRunning As Boolean = False
    Private statusText As String = ""

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    ''' <summary>
    ''' The step Ftp.SendFiles is at, shown in the status line. Ftp sets it from the worker thread,
    ''' so the label is updated through Invoke, which waits until the update is done.
    ''' </summary>
    Public Property StatusMessage() As String
        Get
            Return statusText
        End Get
        Set(ByVal value As String)
            statusText = value
            If LabelStatus.InvokeRequired Then
                LabelStatus.Invoke(New MethodInvoker(AddressOf ShowStatus))
            Else
                ShowStatus()
            End If
        End Set
    End Property

    Private Sub ShowStatus()
        LabelStatus.Text = statusText
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. The Catch keeps any exception from leaving, so EndInvoke in
    ''' finished returns and the running flag is cleared; FTPHOST.bRet then stays False.
    ''' </summary>
    Private Sub PutFiles()
        Try
            FileExport()
            FTPHOST.frmPutData = Me
            FTPHOST.SendFiles(MainForm.Param.RemoteHostIP, MainForm.Param.RemoteHostUser, MainForm.Param.RemoteHostPass, MainForm.Param.TempFolder & "\" _
                , MainForm.Param.RemoteHostPath, ultraProgressBar1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error at FileExport/SendFiles")
        Finally
            ' The bar is forced to 100 only when the last upload reported success.
            If FTPHOST.bRet Then
                UpdateProgressBar(ultraProgressBar1, 100)
            End If
        End Try
    End Sub

    Private Sub SetBarValue(ByVal value As Integer)
        ultraProgressBar1.Value = value
    End Sub

    ''' <summary>
    ''' Called off the UI thread; Invoke blocks the worker until the update is done.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal bar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar, ByVal value As Integer)
        If bar.InvokeRequired Then
            bar.Invoke(New Action(Of Integer)(AddressOf SetBarValue), value)
        End If
    End Sub

    Private Sub BO_SEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no design chosen there is nothing to send.
        If DSGValue <= 0 Then
            MainForm.Messages.Error_Renamed(Me, MainForm.RegionalSettings.StringOutput(2, 15, "", ""))
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' Set before the worker starts so the first tick cannot close the form early.
        isThreadRunning = True
        timer1.Interval = 600
        AddHandler timer1.Tick, AddressOf timer1_Tick
        timer1.Start()
        ultraProgressBar1.Visible = True
        ' Disabled so this handler, and its AddHandler, run only once per dialog.
        BO_SEND.Enabled = False
        Dim method As New MethodInvoker(AddressOf PutFiles)
        method.BeginInvoke(New AsyncCallback(AddressOf finished), Nothing)
    End Sub

    ''' <summary>
    ''' Polls every 600 ms so the result message and the close happen on the UI thread.
    ''' </summary>
    Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not isThreadRunning Then
            timer1.Stop()
            If Not FTPHOST.bRet Then
                MessageBox.Show(Me, MainForm.RegionalSettings.StringOutput(2, 22, "", ""))
            Else
                MessageBox.Show(Me, MainForm.RegionalSettings.StringOutput(2, 21, "", ""))
            End If
            Me.Close()
        End If
    End Sub

    Private Sub finished(ByVal results As IAsyncResult)
        Dim caller As MethodInvoker = DirectCast(DirectCast(results, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, MethodInvoker)
        caller.EndInvoke(results)
        isThreadRunning = False
    End Sub

    Private Sub FrmPutData_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoteHost.Text = MainForm.Param.RemoteHostIP
        RemoteHostUser.Text = MainForm.Param.RemoteHostUser
        RemoteHostPath.Text = MainForm.Param.RemoteHostPath
    End Sub

    Private Sub FrmPutData_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00021")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label9")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, "ConfigFTP", "Label4")
        BO_SEND.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmPutData", "BO_SEND")
    End Sub

    ''' <summary>
    ''' Writes the host files of design DSGValue into the temp folder: each class reads the rows of
    ''' the design first, then ExportText writes what it read. FuncName names the current step in
    ''' the error caption.
    ''' </summary>
    Private Sub FileExport()
        Dim FuncName As String = ""
        Try
            FuncName = "Design"
            Dim Design As New Design
            Design.RecordRead(DSGValue)
            Design.ExportText()

            FuncName = "XMLStructure"
            Dim XMLStructure As New CLS_XMLStructure
            XMLStructure.Export(DSGValue)

            FuncName = "DesignIO"
            Dim DesignIO As New DesignIO
            DesignIO.RecordRead(DSGValue)
            DesignIO.ExportText()

            FuncName = "AreaDef"
            Dim AreaDef As New AreaDef
            AreaDef.RecordRead(DSGValue)
            AreaDef.ExportText()

            FuncName = "Identify"
            Dim Identify As New Identify
            Identify.RecordRead(DSGValue)
            Identify.ExportText()

            ' Column 2 reads every relation of the design ordered by priority alone.
            FuncName = "IdentifyParent"
            Dim IdentifyParent As New IdentifyParent
            IdentifyParent.RecordRead(DSGValue, 2, 0)
            IdentifyParent.ExportText()

            FuncName = "IdentifyFields"
            Dim IdentifyFields As New IdentifyFields
            IdentifyFields.RecordRead(DSGValue)
            IdentifyFields.ExportText()

            FuncName = "OutputDesign"
            Dim OutputDesign As New OutputDesign
            OutputDesign.RecordRead(DSGValue)
            OutputDesign.ExportText()

            FuncName = "DesignerAreasFileds"
            Dim DesignerAreasFields As New DesignerAreasFields
            DesignerAreasFields.RecordRead(DSGValue)
            DesignerAreasFields.ExportText()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error from FileExport Proc: " & FuncName)
            Throw
        End Try
    End Sub

    Private Sub FrmPutData_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is refused while the worker runs; the timer closes the form once it ends.
        If isThreadRunning Then
            e.Cancel = True
        End If
    End Sub

End Class

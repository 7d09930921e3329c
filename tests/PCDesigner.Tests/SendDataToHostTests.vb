Imports PC_Designer.GUI

''' <summary>Send Data To Host: FrmPutData against the local FTP server.</summary>
Public Class SendDataToHostTests
    Implements IDisposable

    ''' <summary>Stops the FTP server the test started, so none outlives the test run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopFtpServer()
    End Sub

    <Fact>
    Public Sub SentFilesImportBackToTheRowsOfTheDesign()
        Dim form = MainWindow()
        Dim design = ImportHostDesign()
        ' The served host folder is emptied first, so the files listed after sending come from
        ' this send alone.
        Dim served = Path.Combine(StartFtpServer(), "host")
        For Each hostFile In Directory.GetFiles(served)
            File.Delete(hostFile)
        Next
        ' The design to send is chosen through the shared DSGValue before the main window's
        ' handler runs.
        PC_Designer.CLS.Globals.DSGValue = design
        TakeMessages()

        ' The FrmPutData handler is registered before SendDataToHost_Click opens that form, so its
        ' send button is pressed once it appears.
        WhenShown(Of FrmPutData)(Sub(putData) CallPrivate(putData, "BO_SEND_Click", putData, EventArgs.Empty))
        OnUi(Sub() CallPrivate(form, "SendDataToHost_Click", form, EventArgs.Empty))

        ' Exactly one message is expected, the StringOutput text for 2, 21.
        Assert.Equal({form.RegionalSettings.StringOutput(2, 21, "", "")}, TakeMessages())
        ' An ordinal sort puts upper-case names before lower-case ones, which matches the
        ' mixed-case order of the expected list.
        Dim arrived = Directory.GetFiles(served).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal)
        Assert.Equal({"I4IOFP", "I4IXSP", "i4idfp", "i4idsp", "i4ii2p", "i4iidp", "i4iifp", "i4iihp", "i4iodp"}, arrived)
        ' The design's rows are captured before the round trip. The sent files are then copied
        ' back under upper-case names into the temp folder for FrmGetData to import.
        Dim sent = Rows(design)
        For Each hostFile In Directory.GetFiles(served)
            File.Copy(hostFile, Path.Combine(form.Param.TempFolder, Path.GetFileName(hostFile).ToUpper()), True)
        Next
        OnUi(Sub()
                 Using getData As New FrmGetData
                     CallPrivate(getData, "FileImport")
                 End Using
             End Sub)
        ' After the import, the design's sorted rows must equal those captured before sending.
        Assert.Equal(sent, Rows(design))
    End Sub

    <Fact>
    Public Sub SendWithNoDesignChosenSendsNothing()
        Dim form = MainWindow()
        ImportHostDesign()
        Dim served = Path.Combine(StartFtpServer(), "host")
        ' Each served file is snapshotted as "name|content" so the test can show that nothing was
        ' added or changed.
        Dim before = Directory.GetFiles(served).Select(Function(f) Path.GetFileName(f) & "|" & File.ReadAllText(f)).ToList()
        Dim chosen = PC_Designer.CLS.Globals.DSGValue
        PC_Designer.CLS.Globals.DSGValue = 0
        TakeMessages()
        Try
            ' The click and the Close are queued with BeginInvoke, so they run after the form is
            ' shown. Closing it lets SendDataToHost_Click return.
            WhenShown(Of FrmPutData)(Sub(putData) putData.BeginInvoke(New Action(Sub()
                                                                                    CallPrivate(putData, "BO_SEND_Click", putData, EventArgs.Empty)
                                                                                    putData.Close()
                                                                                End Sub)))
            OnUi(Sub() CallPrivate(form, "SendDataToHost_Click", form, EventArgs.Empty))
        Finally
            PC_Designer.CLS.Globals.DSGValue = chosen
        End Try

        ' With no design chosen, exactly one message is expected, the StringOutput text for 2, 15.
        Assert.Equal({form.RegionalSettings.StringOutput(2, 15, "", "")}, TakeMessages())
        Assert.Equal(before, Directory.GetFiles(served).Select(Function(f) Path.GetFileName(f) & "|" & File.ReadAllText(f)).ToList())
        ' No row may exist under design 0 after the refused send.
        Assert.Empty(Rows(0))
    End Sub

    ''' <summary>Every row of the design in the host tables, as "table|column|column|...".</summary>
    Private Shared Function Rows(ByVal design As Integer) As List(Of String)
        Dim data As New PC_Designer.CLS.DataLayer
        data.Connect()
        Dim found As New List(Of String)
        ' Each DesignColumn entry pairs a table name (Key) with the column that holds the design
        ' number (Value).
        For Each table In GetDataFromHostTests.DesignColumn
            Dim columns As New List(Of String)
            Dim info = data.Exec("pragma table_info(" & table.Key & ")")
            Do Until info.EOF
                ' In SQLite, a NULL joined with || makes the whole string NULL, so ifnull writes
                ' 'NULL' in its place.
                columns.Add("ifnull(" & CStr(info.Fields(1).Value) & ", 'NULL')")
                info.MoveNext()
            Loop
            ' For example, table T with columns A and B gives: select 'T|' || ifnull(A, 'NULL') ||
            ' '|' || ifnull(B, 'NULL') from T where <column> = <design>.
            Dim record = data.Exec("select '" & table.Key & "|' || " & String.Join(" || '|' || ", columns) & " from " & table.Key & " where " & table.Value & " = " & design)
            Do Until record.EOF
                found.Add(CStr(record.Fields(0).Value))
                record.MoveNext()
            Loop
        Next
        data.DisConnect()
        ' Sorting ordinally makes the before and after lists comparable whatever order the
        ' database returns the rows in.
        found.Sort(StringComparer.Ordinal)
        Return found
    End Function
End Class

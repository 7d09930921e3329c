Imports PC_Designer.GUI

''' <summary>Get Data From Host: FrmGetData against the local FTP server.</summary>
Public Class GetDataFromHostTests
    Implements IDisposable

    ''' <summary>Stops the FTP server the test started, so none outlives the test run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopFtpServer()
    End Sub

    ''' <summary>The host tables and the column holding the design id.</summary>
    Public Shared ReadOnly DesignColumn As New Dictionary(Of String, String) From {
        {"I4IDSP", "DSDSGN"}, {"I4IIHP", "IHDSGN"}, {"I4IIDP", "IDDSGN"}, {"I4II2P", "I2DSGN"}, {"I4IIFP", "IFDSGN"},
        {"I4IODP", "ODDSGN"}, {"I4IOFP", "OFDSGN"}, {"I4IDFP", "DFDSGN"}, {"I4IXSP", "XSDSGN"}}

    <Fact>
    Public Sub DownloadImportsEveryTableOfTheDesign()
        Dim form = MainWindow()
        StartFtpServer()
        Dim importCount = ImportSetting()
        TakeMessages()

        RunGetData(form)

        Assert.Equal({form.RegionalSettings.StringOutput(2, 21, "", "")}, TakeMessages())
        Assert.Equal(importCount + 1, ImportSetting())
        For Each table In DesignColumn.Keys
            Dim hostFile = Directory.GetFiles(Path.Combine(RepoDir, "tests", "data", "host")).First(Function(f) Path.GetFileName(f).ToUpper() = table)
            Assert.Equal(File.ReadAllLines(hostFile).Length, Count(table & " where " & DesignColumn(table) & " = 500"))
        Next
    End Sub

    <Theory>
    <InlineData("RemoteHostPass", True)>
    <InlineData("RemoteHostPath", False)>
    Public Sub WrongPasswordOrMissingFolderAddsNoDesign(ByVal setting As String, ByVal signOnMessage As Boolean)
        Dim form = MainWindow()
        StartFtpServer()
        Dim designs = Count("I4IDSP")
        Dim importCount = ImportSetting()
        TakeMessages()
        Dim value = GetType(PC_Designer.CLS.Parameters).GetField(setting)
        Dim kept = value.GetValue(form.Param)
        value.SetValue(form.Param, "wrong")
        Try
            RunGetData(form)
        Finally
            value.SetValue(form.Param, kept)
        End Try

        Dim messages = TakeMessages()
        Assert.Equal(form.RegionalSettings.StringOutput(2, 22, "", ""), messages.Last())
        ' A refused password gets the sign-on message first.
        Assert.Equal(If(signOnMessage, 2, 1), messages.Count)
        If signOnMessage Then Assert.StartsWith("No Signon possible" & vbNewLine & "Please check User/Password", messages(0))
        Assert.Equal(designs, Count("I4IDSP"))
        Assert.Equal(importCount, ImportSetting())
    End Sub

    ''' <summary>Ribbon "Get Data From Host", then the form's button; returns when the form closed.</summary>
    Private Shared Sub RunGetData(ByVal form As MainForm)
        WhenShown(Of FrmGetData)(Sub(getData) CallPrivate(getData, "BO_SEND_Click", getData, EventArgs.Empty))
        OnUi(Sub() CallPrivate(form, "GetDataFromHost_Click", form, EventArgs.Empty))
    End Sub

    Private Shared Function ImportSetting() As Integer
        Return CInt(File.ReadAllLines(Path.Combine(AppDir, "Configuration.ini")).First(Function(l) l.StartsWith("Import=")).Substring(7))
    End Function

    ''' <summary>The number of rows of "table [where ...]" in the program's database.</summary>
    Public Shared Function Count(ByVal tableAndFilter As String) As Integer
        Dim data As New PC_Designer.CLS.DataLayer
        data.Connect()
        Count = CInt(data.Exec("select count(*) from " & tableAndFilter).Fields(0).Value)
        data.DisConnect()
    End Function
End Class

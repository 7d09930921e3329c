Imports System.Runtime.InteropServices

Namespace CLS
''' <summary>
''' Shared state: every form reads and writes these fields directly, so a value that one dialog
''' sets, such as DSGValue or ARValue, is what the next form opened sees.
''' </summary>
Public Module Globals
#Region "Variables"
    Public ARCriteria As Integer
    Public ARLine As Integer
    ''' <summary>
    ''' FrmDesignAreaFields clears this to 0 and sets StatusOPR to "ALLFIELD" before it opens the
    ''' area picker, so a value still 0 afterwards means no area was picked.
    ''' </summary>
    Public ARValue As Integer
    Public CancelForm As Boolean
    Public ColEnd As Integer
    Public ColStart As Integer
    Public CurrCol As Integer
    Public CurrLine As Integer
    Public CurrPage As Integer
    ''' <summary>
    ''' The output design whose area fields FrmDesignAreaFields reads and writes, always together
    ''' with DSGValue.
    ''' </summary>
    Public DSGOutValue As Integer
    ''' <summary>
    ''' The current design; FrmPutData refuses to export when it is 0 or less.
    ''' </summary>
    Public DSGValue As Integer
    Public FieldContents As String
    Public FieldDefault As String
    Public FIValue As Integer
    Public GloDSGValue As Integer
    Public GloStatusField As String
    Public LanDetail() As LanDetTab
    Public LanSelection() As LanSelTab
    Public LineContent As String
    Public LinValue As Integer
    Public MaxColValue As Integer
    Public StatusOPR As String
#End Region

    ''' <summary>
    ''' Bound to the ANSI entry point; the StringBuilder passed must have room for nBufferLength
    ''' characters.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="GetTempPathA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function GetTempPath(ByVal nBufferLength As Integer, _
    ByVal lpBuffer As System.Text.StringBuilder) As Integer
    End Function

    <DllImport("shell32.dll", EntryPoint:="ShellExecuteA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Compacts SourceDatabase into TempDatabase, which must not exist yet, then puts the compacted
    ''' file in SourceDatabase's place. A failure leaves SourceDatabase as it was.
    ''' </summary>
    Public Sub CompactJetDatabase(ByVal SourceDatabase As String, ByVal TempDatabase As String)
        Try
            Dim Engine As New JRO.JetEngine
            Engine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SourceDatabase, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempDatabase)
            ' The compacted file is moved over SourceDatabase, and no backup copy is kept.
            System.IO.File.Replace(TempDatabase, SourceDatabase, Nothing)
        Catch

        End Try
    End Sub

    Public Class LanDetTab
        Public CodeNumber As Integer
        Public Description As String
        Public FormId As String
        Public LabelId As String
        Public RegionalCode As Integer
        Public TypeId As Integer
        End Class

    Public Class LanSelTab
        Public LangId As Integer
        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so a new entry can be shown or compared
        ''' at once.
        ''' </summary>
        Public LangDesc As String = ""
        End Class

End Module

End Namespace

' Stand-in for the members of ADODB (ActiveX Data Objects) that the program calls to reach its Jet
' database: a Connection that runs one SQL statement at a time and a Recordset holding its whole
' result. Here the database is a SQLite file (Mono.Data.Sqlite), and the Jet SQL that SQLite does not
' take (VAL in ORDER BY, a table-qualified column in UPDATE ... SET) is taken as Jet took it.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    ''' <summary>
    ''' The SQLite file named by the Data Source of a Jet connection string. Each Execute opens the
    ''' file, reads the whole result and closes the file again, so several connections can read and
    ''' write in turn, and the file can be compacted and replaced between two statements.
    ''' </summary>
    Public Class Connection
        Public ConnectionString As String
        ''' <summary>
        ''' Seconds a statement waits while another one holds the file locked.
        ''' </summary>
        Public ConnectionTimeout As Integer = 15
        Private DataSource As String

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(ValFunction))
        End Sub

        ''' <summary>
        ''' Creates the file, empty, when it does not exist yet.
        ''' </summary>
        Public Sub Open()
            DataSource = NativePath(ConnectionString)
            OpenFile().Dispose()
        End Sub

        ''' <summary>
        ''' Can be called again on a closed connection.
        ''' </summary>
        Public Sub Close()
            DataSource = Nothing
        End Sub

        ''' <summary>
        ''' Throws when the statement fails. A statement without rows (INSERT, UPDATE, DELETE, a
        ''' SELECT that finds nothing) gives an empty Recordset.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String) As Recordset
            Return Execute(CommandText, New Object() {})
        End Function

        Friend Function Execute(ByVal CommandText As String, ByVal Values() As Object) As Recordset
            Using File As SqliteConnection = OpenFile(), Command As New SqliteCommand(JetSql(CommandText), File)
                For Each Value In Values
                    Command.Parameters.Add(New SqliteParameter With {.Value = Value})
                Next
                Using Reader As SqliteDataReader = Command.ExecuteReader()
                    Return New Recordset(Reader)
                End Using
            End Using
        End Function

        Private Function OpenFile() As SqliteConnection
            If DataSource Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Dim File As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = DataSource, .DefaultTimeout = ConnectionTimeout}.ConnectionString)
            File.Open()
            Return File
        End Function

        ''' <summary>
        ''' The Data Source of a Jet connection string, its backslashes turned into the slashes the
        ''' native library needs.
        ''' </summary>
        Friend Shared Function NativePath(ByVal JetConnectionString As String) As String
            Return CStr(New DbConnectionStringBuilder With {.ConnectionString = JetConnectionString}("Data Source")).Replace("\", "/")
        End Function

        ''' <summary>
        ''' Jet takes "update T set A = 1, T.B = 2"; SQLite wants the bare column name left of "=".
        ''' </summary>
        Private Shared Function JetSql(ByVal Sql As String) As String
            Dim Update As Match = Regex.Match(Sql, "^\s*update\s+(\w+)\s+set\s", RegexOptions.IgnoreCase)
            If Not Update.Success Then Return Sql
            Return Regex.Replace(Sql, "(?<=(\sset|,)\s*)" & Update.Groups(1).Value & "\.(?=\w+\s*=)", "", RegexOptions.IgnoreCase)
        End Function
    End Class

    ''' <summary>
    ''' A statement of a connection; Execute binds the values given as Parameters to its ? marks in
    ''' order.
    ''' </summary>
    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String

        Public Function Execute(ByRef RecordsAffected As Object, ByVal Parameters() As Object) As Recordset
            Return ActiveConnection.Execute(CommandText, Parameters)
        End Function
    End Class

    ''' <summary>
    ''' The whole result of one statement. The first row is current; with no rows BOF and EOF are
    ''' both True.
    ''' </summary>
    Public Class Recordset
        Private Const NoCurrentRecord As String = "Either BOF or EOF is True, or the current record has been deleted."
        Private ReadOnly Rows As New List(Of Object())
        Private Position As Integer

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Do While Reader.Read()
                Dim Values(Reader.FieldCount - 1) As Object
                Reader.GetValues(Values)
                Rows.Add(Values)
            Loop
        End Sub

        Public ReadOnly Property BOF() As Boolean
            Get
                Return Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                Return Position >= Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' A column of the current row by its 0-based position; NULL reads as DBNull.Value.
        ''' </summary>
        Public ReadOnly Property Fields(ByVal Index As Integer) As Field
            Get
                Return New Field(Collect(Index))
            End Get
        End Property

        ''' <summary>
        ''' The same value as Fields(Index).Value.
        ''' </summary>
        Public ReadOnly Property Collect(ByVal Index As Integer) As Object
            Get
                If EOF Then Throw New InvalidOperationException(NoCurrentRecord)
                Return Rows(Position)(Index)
            End Get
        End Property

        Public Sub MoveFirst()
            If BOF Then Throw New InvalidOperationException(NoCurrentRecord)
            Position = 0
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException(NoCurrentRecord)
            Position += 1
        End Sub
    End Class

    Public Class Field
        Public ReadOnly Value As Object

        Friend Sub New(ByVal Value As Object)
            Me.Value = Value
        End Sub
    End Class

    ''' <summary>
    ''' VAL(x) in SQL, as Jet had it from Visual Basic: the number x's text starts with ("12ab" gives
    ''' 12, "ab" gives 0). NULL stays NULL.
    ''' </summary>
    <SqliteFunction(Name:="VAL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class ValFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return args(0)
            Return Val(args(0))
        End Function
    End Class

End Namespace

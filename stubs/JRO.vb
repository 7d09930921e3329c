' Stand-in for the member of JRO (Jet and Replication Objects) that the program calls to compact its
' Jet database. Here the database is a SQLite file (see ADODB.vb), compacted by SQLite's VACUUM INTO.
Imports Mono.Data.Sqlite

Namespace JRO

    Public Class JetEngine

        ''' <summary>
        ''' Writes a compacted copy of the database at the Data Source of SourceConnection to the
        ''' Data Source of DestConnection. As with Jet, the source must exist and the destination must
        ''' not.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Using Source As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = ADODB.Connection.NativePath(SourceConnection), .FailIfMissing = True}.ConnectionString), Vacuum As New SqliteCommand("VACUUM INTO @Destination", Source)
                Vacuum.Parameters.AddWithValue("@Destination", ADODB.Connection.NativePath(DestConnection))
                Source.Open()
                Vacuum.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace

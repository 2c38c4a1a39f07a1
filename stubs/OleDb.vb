' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which is Windows-only.
' Only the members DB_Class calls. The work is handed to SQLite through Mono.Data.Sqlite: the file
' named by "Data Source=" is opened, "?" parameters are bound in order, and the Jet database
' password in the connection string is not used. Jet's "ALTER TABLE t ALTER COLUMN c
' AUTOINCREMENT(seed, step)", which SQLite lacks, resets the table's counter so that the next row
' gets ID = seed.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection

        ''' <summary>
        ''' The file named by Data Source, with the code's backslashes made real path separators.
        ''' </summary>
        Friend Shared Function DataSourcePath(ByVal connect As String) As String
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(connect, "Data Source=([^;]*)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return m.Groups(1).Value.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Public Sub Open()
            ' Like Jet, a missing file is an error rather than a new empty database.
            Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataSourcePath(ConnectionString) & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Close()
                Sqlite = Nothing
            End If
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function
    End Class

    Public Class OleDbTransaction
        Friend ReadOnly Sqlite As Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal trn As Mono.Data.Sqlite.SqliteTransaction)
            Sqlite = trn
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly cmd As Mono.Data.Sqlite.SqliteCommand

        Friend Sub New(ByVal command As Mono.Data.Sqlite.SqliteCommand)
            cmd = command
        End Sub

        ''' <summary>
        ''' Positional, as in OleDb: the name is ignored and values fill the "?" marks in order.
        ''' </summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend ReadOnly Sqlite As Mono.Data.Sqlite.SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Sqlite = New Mono.Data.Sqlite.SqliteCommand(sql, connection.Sqlite)
            If transaction IsNot Nothing Then
                Sqlite.Transaction = transaction.Sqlite
            End If
            Parameters = New OleDbParameterCollection(Sqlite)

            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+\S+\s+AUTOINCREMENT\s*\(\s*(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Success Then
                Sqlite.CommandText = "DELETE FROM sqlite_sequence WHERE name = ?; INSERT INTO sqlite_sequence(name, seq) VALUES(?, ?)"
                Parameters.AddWithValue("?", m.Groups(1).Value)
                Parameters.AddWithValue("?", m.Groups(1).Value)
                Parameters.AddWithValue("?", CLng(m.Groups(2).Value) - 1)
            End If
        End Sub

        Public Property CommandTimeout As Integer
            Get
                Return Sqlite.CommandTimeout
            End Get
            Set(ByVal value As Integer)
                Sqlite.CommandTimeout = value
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly adapter As Mono.Data.Sqlite.SqliteDataAdapter

        Public Sub New(ByVal command As OleDbCommand)
            adapter = New Mono.Data.Sqlite.SqliteDataAdapter(command.Sqlite)
        End Sub

        ''' <summary>
        ''' Runs the command; a statement that returns no rows leaves the table empty.
        ''' </summary>
        Public Function Fill(ByVal table As DataTable) As Integer
            Return adapter.Fill(table)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            adapter.Dispose()
        End Sub
    End Class

End Namespace

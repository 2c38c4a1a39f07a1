' Stand-in for ADOX (COM), which is Windows-only: only what DB_Class.MDB_CRTDATABASE uses.
' Catalog.Create makes the database file; Tables.Append makes the table from its Columns in SQLite
' through Mono.Data.Sqlite; Keys.Append makes the key as a unique index. The file is the one named
' by "Data Source=", read by the OleDb stand-in in the same folder.
Namespace Global.ADOX

    Public Enum DataTypeEnum
        adInteger = 3
        adVarWChar = 202
    End Enum

    Public Enum ColumnAttributesEnum
        adColNullable = 2
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
    End Enum

    Public Class Catalog
        Public ReadOnly Tables As New Tables(Me)
        Friend Path As String

        ''' <summary>
        ''' Returns Nothing in this stub, while ADOX's Catalog.Create returns the open connection.
        ''' </summary>
        Public Function Create(ByVal connect As String) As Object
            Path = System.Data.OleDb.OleDbConnection.DataSourcePath(connect)
            Mono.Data.Sqlite.SqliteConnection.CreateFile(Path)
            Return Nothing
        End Function

        Friend Sub Execute(ByVal sql As String)
            Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path)
                con.Open()
                Using cmd As New Mono.Data.Sqlite.SqliteCommand(sql, con)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

    Public Class Tables
        Private ReadOnly catalog As Catalog
        Private ReadOnly list As New List(Of Table)

        Friend Sub New(ByVal owner As Catalog)
            catalog = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                ' A table name that is not found gives Nothing here; ADOX raises an error instead.
                Return list.Find(Function(t) t.Name = name)
            End Get
        End Property

        ''' <summary>
        ''' An AutoIncrement column becomes SQLite's counting key; a column without adColNullable
        ''' is NOT NULL, as in ADOX.
        ''' </summary>
        Public Sub Append(ByVal table As Table)
            Dim defs As New List(Of String)
            For Each col As Column In table.Columns
                Dim def As String = """" & col.Name & """ "
                If col.Type = DataTypeEnum.adInteger Then
                    def &= "INTEGER"
                Else
                    def &= "VARCHAR(" & col.DefinedSize & ")"
                End If
                If Object.Equals(col.Properties("AutoIncrement").Value, True) Then
                    def &= " PRIMARY KEY AUTOINCREMENT"
                ElseIf (col.Attributes And ColumnAttributesEnum.adColNullable) = 0 Then
                    def &= " NOT NULL"
                End If
                defs.Add(def)
            Next
            catalog.Execute("CREATE TABLE """ & table.Name & """ (" & String.Join(", ", defs) & ")")
            table.ParentCatalog = catalog
            list.Add(table)
        End Sub
    End Class

    Public Class Table
        Public Name As String
        Public ParentCatalog As Catalog
        Public ReadOnly Columns As New Columns
        Public ReadOnly Keys As New Keys(Me)
    End Class

    Public Class Columns
        Inherits List(Of Column)

        Public Overloads Sub Append(ByVal name As String, ByVal type As DataTypeEnum, Optional ByVal definedSize As Integer = 0)
            Add(New Column With {.Name = name, .Type = type, .DefinedSize = definedSize})
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return Find(Function(c) c.Name = name)
            End Get
        End Property
    End Class

    Public Class Column
        Public Name As String
        Public Type As DataTypeEnum
        Public DefinedSize As Integer
        Public Attributes As ColumnAttributesEnum
        Public ReadOnly Properties As New Properties
    End Class

    ''' <summary>
    ''' Provider properties by name, each made on first use.
    ''' </summary>
    Public Class Properties
        Private ReadOnly list As New Dictionary(Of String, [Property])

        Default Public ReadOnly Property Item(ByVal name As String) As [Property]
            Get
                If Not list.ContainsKey(name) Then
                    list(name) = New [Property]
                End If
                Return list(name)
            End Get
        End Property
    End Class

    Public Class [Property]
        Public Value As Object
    End Class

    Public Class Keys
        Private ReadOnly table As Table

        Friend Sub New(ByVal owner As Table)
            table = owner
        End Sub

        ''' <summary>
        ''' The key type is ignored, so even adKeyPrimary gives a unique index and not a primary key
        ''' as ADOX makes.
        ''' </summary>
        Public Sub Append(ByVal name As String, ByVal type As KeyTypeEnum, ByVal column As String)
            table.ParentCatalog.Execute("CREATE UNIQUE INDEX """ & name & """ ON """ & table.Name & """ (""" & column & """)")
        End Sub
    End Class

    Public Class Index
    End Class

End Namespace

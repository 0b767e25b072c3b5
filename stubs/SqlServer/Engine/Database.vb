' Stands in for a SQL Server database: one SQLite file, built from the program's T-SQL schema
' script the first time, with each column's SQL Server type kept as its declared type.
Namespace Engine

    Friend Class ColumnDef
        Public Name As String
        Public Type As TypeInfo
        Public Nullable As Boolean = True
        ''' <summary>IDENTITY: an INSERT that leaves the column out gives it the next number.</summary>
        Public Identity As Boolean
    End Class

    Friend Class TableDef
        Public Name As String
        Public Columns As New List(Of ColumnDef)
        Public Function Find(name As String) As ColumnDef
            For Each c As ColumnDef In Columns
                If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
    End Class

    Public Class Database

        Private ReadOnly _connectionString As String
        Private ReadOnly _tables As New Dictionary(Of String, TableDef)(StringComparer.OrdinalIgnoreCase)
        Private _lastTransaction As Long
        Private _lastSession As Integer = 50

        ''' <summary>Builds a fresh SQLite database from the T-SQL schema script when dbFile does not exist.</summary>
        Public Sub New(dbFile As String, schemaScript As String)
            Dim builder As New SqliteConnectionStringBuilder With {.DataSource = dbFile, .Pooling = False}
            _connectionString = builder.ToString()
            Dim nueva As Boolean = Not File.Exists(dbFile)
            If nueva Then
                Using cn As New SqliteConnection(_connectionString)
                    cn.Open()
                    Using cmd As SqliteCommand = cn.CreateCommand()
                        cmd.CommandText = "PRAGMA journal_mode=WAL"
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
            LoadSchema()
            If nueva Then
                Try
                    Using s As Session = OpenSession()
                        s.BeginTransaction()
                        For Each r As StatementResult In s.Execute(schemaScript, Nothing)
                            If r.ErrorNumber <> 0 Then Throw New Exception("Schema script: error " & r.ErrorNumber & ": " & r.ErrorMessage)
                        Next
                        s.CommitTransaction()
                    End Using
                Catch
                    Try
                        File.Delete(dbFile)
                    Catch
                    End Try
                    Throw
                End Try
            End If
        End Sub

        Public Function OpenSession() As Session
            Dim cn As New SqliteConnection(_connectionString)
            cn.Open()
            Valores.Registrar(cn)
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "PRAGMA busy_timeout=30000; PRAGMA synchronous=NORMAL"
                cmd.ExecuteNonQuery()
            End Using
            Return New Session(Me, cn, Interlocked.Increment(_lastSession))
        End Function

        Friend Function NewTransactionId() As Long
            Return Interlocked.Increment(_lastTransaction)
        End Function

        Friend Function FindTable(name As String) As TableDef
            SyncLock _tables
                Dim t As TableDef = Nothing
                _tables.TryGetValue(name, t)
                Return t
            End SyncLock
        End Function

        Friend Sub AddTable(t As TableDef)
            SyncLock _tables
                _tables(t.Name) = t
            End SyncLock
        End Sub

        Private Sub LoadSchema()
            Using cn As New SqliteConnection(_connectionString)
                cn.Open()
                Dim nombres As New List(Of String)
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%'"
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            nombres.Add(r.GetString(0))
                        End While
                    End Using
                End Using
                For Each nombre As String In nombres
                    Dim t As New TableDef With {.Name = nombre}
                    Using cmd As SqliteCommand = cn.CreateCommand()
                        cmd.CommandText = "SELECT name, type, [notnull] FROM pragma_table_info($t)"
                        cmd.Parameters.AddWithValue("$t", nombre)
                        Using r As SqliteDataReader = cmd.ExecuteReader()
                            While r.Read()
                                ' An IDENTITY column is declared "IDENTITY <type>" (see Traductor.CrearTabla).
                                Dim declarado As String = r.GetString(1)
                                Dim identidad As Boolean = declarado.StartsWith("IDENTITY ")
                                If identidad Then declarado = declarado.Substring(9)
                                t.Columns.Add(New ColumnDef With {.Name = r.GetString(0), .Type = TypeInfo.Parse(declarado), .Nullable = r.GetInt64(2) = 0, .Identity = identidad})
                            End While
                        End Using
                    End Using
                    AddTable(t)
                Next
            End Using
        End Sub

    End Class

End Namespace

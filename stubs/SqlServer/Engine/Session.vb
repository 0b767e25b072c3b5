' Stands in for a SQL Server connection: runs T-SQL batches on its own SQLite connection,
' interpreting variables, control flow, cursors and transactions here.
Namespace Engine

    Public Class Session
        Implements IDisposable

        Private Class Variable
            Public Type As TypeInfo
            Public Value As Object = DBNull.Value
        End Class

        Private Class Cursor
            Public Query As SelectStatement
            Public Rows As List(Of Object())
            Public Position As Integer
        End Class

        Private Class SalirBucle
            Inherits Exception
        End Class
        Private Class SeguirBucle
            Inherits Exception
        End Class
        Private Class SalirLote
            Inherits Exception
        End Class

        Private ReadOnly _db As Database
        Private ReadOnly _cn As SqliteConnection
        Friend ReadOnly Spid As Integer
        Private _tranCount As Integer
        Private _transactionId As Long

        Private _vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        Private _cursors As New Dictionary(Of String, Cursor)(StringComparer.OrdinalIgnoreCase)
        Private _results As List(Of StatementResult)
        Friend FetchStatus As Integer = -1
        Friend LastRowCount As Integer

        Friend Sub New(db As Database, cn As SqliteConnection, spid As Integer)
            _db = db
            _cn = cn
            Me.Spid = spid
        End Sub

        ''' <summary>0 when no transaction is open; changes when a transaction begins or ends.</summary>
        Public ReadOnly Property TransactionId As Long
            Get
                Return _transactionId
            End Get
        End Property

        Friend ReadOnly Property TranCount As Integer
            Get
                Return _tranCount
            End Get
        End Property

#Region "Transactions"

        ''' <summary>BEGIN TRAN: nested ones only count, as @@TRANCOUNT does.</summary>
        Public Sub BeginTransaction()
            If _tranCount = 0 Then
                Ejecutar("BEGIN IMMEDIATE")
                _transactionId = _db.NewTransactionId()
            End If
            _tranCount += 1
        End Sub

        ''' <summary>COMMIT: the outermost one commits.</summary>
        Public Sub CommitTransaction()
            If _tranCount = 0 Then Throw New TSqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            If _tranCount = 1 Then
                Ejecutar("COMMIT")
                _transactionId = 0
            End If
            _tranCount -= 1
        End Sub

        ''' <summary>ROLLBACK: undoes the whole transaction, whatever its nesting.</summary>
        Public Sub RollbackTransaction()
            If _tranCount = 0 Then Throw New TSqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            _tranCount = 0
            _transactionId = 0
            Try
                Ejecutar("ROLLBACK")
            Catch e As SqliteException
                ' SQLite may already have undone it (no transaction is active).
            End Try
        End Sub

        Private Sub Ejecutar(sql As String)
            Using cmd As SqliteCommand = _cn.CreateCommand()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End Using
        End Sub

#End Region

#Region "Batches"

        ''' <summary>Runs a batch (or a script of batches split by GO). An error ends it and is its last result.</summary>
        Public Function Execute(sql As String, parameters As IList(Of Parameter)) As IList(Of StatementResult)
            _results = New List(Of StatementResult)
            Dim resultados As List(Of StatementResult) = _results
            Try
                Dim parser As New TSql160Parser(True)
                Dim errores As IList(Of ParseError) = Nothing
                Dim script As TSqlScript
                Using r As New StringReader(sql)
                    script = TryCast(parser.Parse(r, errores), TSqlScript)
                End Using
                If errores IsNot Nothing AndAlso errores.Count > 0 Then
                    Throw New TSqlError(102, errores(0).Message)
                End If
                For Each lote As TSqlBatch In script.Batches
                    _vars = New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
                    _cursors = New Dictionary(Of String, Cursor)(StringComparer.OrdinalIgnoreCase)
                    FetchStatus = -1
                    If parameters IsNot Nothing Then
                        For Each p As Parameter In parameters
                            Dim nombre As String = If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)
                            Dim t As TypeInfo = Valores.TipoDeValor(p.Value)
                            If t IsNot Nothing AndAlso t.Kind = SqlType.NVarChar Then t.Length = 4000
                            _vars(nombre) = New Variable With {.Type = t, .Value = If(p.Value, DBNull.Value)}
                        Next
                    End If
                    Declarar(lote.Statements)
                    Try
                        Correr(lote.Statements)
                    Catch e As SalirLote
                    End Try
                Next
            Catch e As TSqlError
                resultados.Add(New StatementResult With {.ErrorNumber = e.Number, .ErrorMessage = e.Message})
            Catch e As SqliteException
                resultados.Add(ErrorDeSqlite(e))
            Catch e As Exception
                resultados.Add(New StatementResult With {.ErrorNumber = 50000, .ErrorMessage = e.Message})
            End Try
            Return resultados
        End Function

        ''' <summary>SQLite's errors as SQL Server reports them.</summary>
        Private Function ErrorDeSqlite(e As SqliteException) As StatementResult
            Dim m As String = e.Message
            Dim a As Integer = m.IndexOf("'"c), b As Integer = m.LastIndexOf("'"c)
            If a >= 0 AndAlso b > a Then m = m.Substring(a + 1, b - a - 1)
            Dim numero As Integer = 50000
            Dim texto As String = m
            Dim h As Integer = m.IndexOf("#"c)
            If h >= 0 Then
                Dim h2 As Integer = m.IndexOf("#"c, h + 1)
                If h2 > h AndAlso Integer.TryParse(m.Substring(h + 1, h2 - h - 1), numero) Then texto = m.Substring(h2 + 1)
            ElseIf m.StartsWith("UNIQUE constraint failed: ") Then
                Dim tabla As String = m.Substring(26).Split("."c)(0)
                numero = 2627
                texto = "Violation of PRIMARY KEY constraint 'PK_" & tabla & "'. Cannot insert duplicate key in object 'dbo." & tabla & "'."
            ElseIf m.StartsWith("NOT NULL constraint failed: ") Then
                Dim partes As String() = m.Substring(28).Split("."c)
                numero = 515
                texto = "Cannot insert the value NULL into column '" & partes.Last() & "', table 'dbo." & partes(0) & "'; column does not allow nulls. INSERT fails."
            ElseIf m.StartsWith("no such table: ") Then
                numero = 208
                texto = "Invalid object name '" & m.Substring(15) & "'."
            ElseIf m.StartsWith("no such column: ") Then
                numero = 207
                texto = "Invalid column name '" & m.Substring(16) & "'."
            ElseIf m.Contains("database is locked") OrElse m.Contains("busy") Then
                numero = 1222
                texto = "Lock request time out period exceeded."
            End If
            Return New StatementResult With {.ErrorNumber = numero, .ErrorMessage = texto}
        End Function

        ''' <summary>Every DECLARE of the batch, so that the variables exist from the start, as in T-SQL.</summary>
        Private Sub Declarar(sentencias As IEnumerable(Of TSqlStatement))
            For Each st As TSqlStatement In sentencias
                If TypeOf st Is DeclareVariableStatement Then
                    For Each d As DeclareVariableElement In CType(st, DeclareVariableStatement).Declarations
                        If d.DataType Is Nothing OrElse TypeOf d.DataType Is XmlDataTypeReference Then Throw New TSqlError(40000, "Variable type not supported.")
                        If Not _vars.ContainsKey(d.VariableName.Value) Then
                            _vars(d.VariableName.Value) = New Variable With {.Type = Traductor.TipoDeRef(d.DataType, False)}
                        End If
                    Next
                ElseIf TypeOf st Is IfStatement Then
                    Dim i As IfStatement = CType(st, IfStatement)
                    Declarar({i.ThenStatement})
                    If i.ElseStatement IsNot Nothing Then Declarar({i.ElseStatement})
                ElseIf TypeOf st Is WhileStatement Then
                    Declarar({CType(st, WhileStatement).Statement})
                ElseIf TypeOf st Is BeginEndBlockStatement Then
                    Declarar(CType(st, BeginEndBlockStatement).StatementList.Statements)
                End If
            Next
        End Sub

        Friend Function TipoDeVariable(nombre As String) As TypeInfo
            Return BuscarVariable(nombre).Type
        End Function

        Friend Function ValorDeVariable(nombre As String) As Object
            Return BuscarVariable(nombre).Value
        End Function

        Private Function BuscarVariable(nombre As String) As Variable
            Dim v As Variable = Nothing
            If Not _vars.TryGetValue(nombre, v) Then Throw New TSqlError(137, "Must declare the scalar variable """ & nombre & """.")
            Return v
        End Function

        Private Sub Asignar(nombre As String, valor As Object)
            Dim v As Variable = BuscarVariable(nombre)
            If v.Type Is Nothing Then
                v.Type = Valores.TipoDeValor(valor)
                v.Value = If(valor, DBNull.Value)
            Else
                v.Value = Valores.Convertir(valor, v.Type)
            End If
        End Sub

        Private Sub Correr(sentencias As IEnumerable(Of TSqlStatement))
            For Each st As TSqlStatement In sentencias
                Correr(st)
            Next
        End Sub

        Private Sub Correr(st As TSqlStatement)
            If TypeOf st Is SelectStatement Then
                Seleccionar(CType(st, SelectStatement))
            ElseIf TypeOf st Is InsertStatement Then
                Modificar(New Traductor(_db, Me), Function(t) t.Insertar(CType(st, InsertStatement)))
            ElseIf TypeOf st Is UpdateStatement Then
                Modificar(New Traductor(_db, Me), Function(t) t.Actualizar(CType(st, UpdateStatement)))
            ElseIf TypeOf st Is DeleteStatement Then
                Modificar(New Traductor(_db, Me), Function(t) t.Borrar(CType(st, DeleteStatement)))
            ElseIf TypeOf st Is DeclareVariableStatement Then
                For Each d As DeclareVariableElement In CType(st, DeclareVariableStatement).Declarations
                    If d.Value IsNot Nothing Then Asignar(d.VariableName.Value, Evaluar(d.Value))
                Next
            ElseIf TypeOf st Is SetVariableStatement Then
                Dim sv As SetVariableStatement = CType(st, SetVariableStatement)
                If sv.Expression Is Nothing Then Throw New TSqlError(40000, "SET form not supported.")
                Dim valor As Object
                If sv.AssignmentKind = AssignmentKind.Equals Then
                    valor = Evaluar(sv.Expression)
                Else
                    Dim op As BinaryExpressionType = BinaryExpressionType.Add
                    If sv.AssignmentKind = AssignmentKind.SubtractEquals Then op = BinaryExpressionType.Subtract
                    If sv.AssignmentKind = AssignmentKind.MultiplyEquals Then op = BinaryExpressionType.Multiply
                    If sv.AssignmentKind = AssignmentKind.DivideEquals Then op = BinaryExpressionType.Divide
                    valor = Evaluar(New BinaryExpression With {.FirstExpression = sv.Variable, .SecondExpression = sv.Expression, .BinaryExpressionType = op})
                End If
                Asignar(sv.Variable.Name, valor)
            ElseIf TypeOf st Is IfStatement Then
                Dim i As IfStatement = CType(st, IfStatement)
                If Condicion(i.Predicate) Then
                    Correr(i.ThenStatement)
                ElseIf i.ElseStatement IsNot Nothing Then
                    Correr(i.ElseStatement)
                End If
            ElseIf TypeOf st Is WhileStatement Then
                Dim w As WhileStatement = CType(st, WhileStatement)
                While Condicion(w.Predicate)
                    Try
                        Correr(w.Statement)
                    Catch e As SalirBucle
                        Exit While
                    Catch e As SeguirBucle
                    End Try
                End While
            ElseIf TypeOf st Is BeginEndBlockStatement Then
                Correr(CType(st, BeginEndBlockStatement).StatementList.Statements)
            ElseIf TypeOf st Is BreakStatement Then
                Throw New SalirBucle()
            ElseIf TypeOf st Is ContinueStatement Then
                Throw New SeguirBucle()
            ElseIf TypeOf st Is ReturnStatement Then
                Throw New SalirLote()
            ElseIf TypeOf st Is DeclareCursorStatement Then
                Dim dc As DeclareCursorStatement = CType(st, DeclareCursorStatement)
                If _cursors.ContainsKey(dc.Name.Value) Then Throw New TSqlError(16915, "A cursor with the name '" & dc.Name.Value & "' already exists.")
                _cursors(dc.Name.Value) = New Cursor With {.Query = dc.CursorDefinition.Select}
            ElseIf TypeOf st Is OpenCursorStatement Then
                Dim c As Cursor = BuscarCursor(CType(st, OpenCursorStatement).Cursor)
                If c.Rows IsNot Nothing Then Throw New TSqlError(16905, "The cursor is already open.")
                Dim t As New Traductor(_db, Me)
                Dim qo As QueryOut = t.Query(c.Query.QueryExpression, Nothing)
                c.Rows = Consultar(qo, t)
                c.Position = 0
            ElseIf TypeOf st Is FetchCursorStatement Then
                Dim f As FetchCursorStatement = CType(st, FetchCursorStatement)
                If f.FetchType IsNot Nothing AndAlso f.FetchType.Orientation <> FetchOrientation.Next AndAlso f.FetchType.Orientation <> FetchOrientation.None Then
                    Throw New TSqlError(16911, "fetch: The fetch type " & f.FetchType.Orientation.ToString() & " cannot be used with forward only cursors.")
                End If
                Dim c As Cursor = BuscarCursor(f.Cursor)
                If c.Rows Is Nothing Then Throw New TSqlError(16917, "Cursor is not open.")
                If c.Position < c.Rows.Count Then
                    Dim fila As Object() = c.Rows(c.Position)
                    c.Position += 1
                    If f.IntoVariables.Count <> fila.Length Then Throw New TSqlError(16924, "Cursorfetch: The number of variables declared in the INTO list must match that of selected columns.")
                    For i As Integer = 0 To fila.Length - 1
                        Asignar(f.IntoVariables(i).Name, fila(i))
                    Next
                    FetchStatus = 0
                Else
                    FetchStatus = -1
                End If
            ElseIf TypeOf st Is CloseCursorStatement Then
                Dim c As Cursor = BuscarCursor(CType(st, CloseCursorStatement).Cursor)
                If c.Rows Is Nothing Then Throw New TSqlError(16917, "Cursor is not open.")
                c.Rows = Nothing
            ElseIf TypeOf st Is DeallocateCursorStatement Then
                Dim id As CursorId = CType(st, DeallocateCursorStatement).Cursor
                BuscarCursor(id)
                _cursors.Remove(id.Name.Value)
            ElseIf TypeOf st Is BeginTransactionStatement Then
                BeginTransaction()
            ElseIf TypeOf st Is CommitTransactionStatement Then
                CommitTransaction()
            ElseIf TypeOf st Is RollbackTransactionStatement Then
                RollbackTransaction()
            ElseIf TypeOf st Is CreateTableStatement Then
                Dim def As TableDef = Nothing
                Dim sql As String = New Traductor(_db, Me).CrearTabla(CType(st, CreateTableStatement), def)
                Ejecutar(sql)
                _db.AddTable(def)
            ElseIf TypeOf st Is ExecuteStatement AndAlso EsBloqueo(CType(st, ExecuteStatement)) Then
                ' sp_getapplock: an open transaction here holds SQLite's write lock (BEGIN IMMEDIATE)
                ' until it ends, which keeps every other session's transaction out, so the lock is
                ' granted at once. Outside a transaction it is refused, as the callers ask for a lock
                ' that the transaction owns.
                If _tranCount = 0 Then Throw New TSqlError(1223, "Cannot acquire a transaction lock outside a transaction.")
            ElseIf TypeOf st Is SetOnOffStatement OrElse TypeOf st Is PredicateSetStatement OrElse
                   TypeOf st Is SetTransactionIsolationLevelStatement OrElse TypeOf st Is SetCommandStatement OrElse
                   TypeOf st Is UseStatement OrElse TypeOf st Is PrintStatement Then
                ' Session options, the database in use and messages change nothing here.
            Else
                Throw New TSqlError(40000, "Statement not supported: " & st.GetType().Name)
            End If
        End Sub

        Private Shared Function EsBloqueo(ex As ExecuteStatement) As Boolean
            Dim p As ExecutableProcedureReference = TryCast(ex.ExecuteSpecification.ExecutableEntity, ExecutableProcedureReference)
            Return p IsNot Nothing AndAlso p.ProcedureReference.ProcedureReference IsNot Nothing AndAlso
                String.Equals(p.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value, "sp_getapplock", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function BuscarCursor(id As CursorId) As Cursor
            Dim c As Cursor = Nothing
            If Not _cursors.TryGetValue(id.Name.Value, c) Then Throw New TSqlError(16916, "A cursor with the name '" & id.Name.Value & "' does not exist.")
            Return c
        End Function

        Private Sub Seleccionar(ss As SelectStatement)
            If ss.Into IsNot Nothing Then Throw New TSqlError(40000, "SELECT INTO not supported.")
            Dim t As New Traductor(_db, Me)
            Dim qo As QueryOut = t.Query(ss.QueryExpression, Nothing)
            Dim filas As List(Of Object()) = Consultar(qo, t)
            LastRowCount = filas.Count
            If qo.Assignments IsNot Nothing Then
                ' SELECT @v = ...: each row assigns in turn, so the last row's values stay.
                For Each fila As Object() In filas
                    For i As Integer = 0 To fila.Length - 1
                        Asignar(qo.Assignments(i), fila(i))
                    Next
                Next
                Return
            End If
            Dim cols As New List(Of Column)
            For Each c As OutCol In qo.Columns
                cols.Add(If(c.Type, New TypeInfo(SqlType.Int)).ToColumn(c.Name))
            Next
            _results.Add(New StatementResult With {.Columns = cols, .Rows = filas.Cast(Of Object()).ToList(), .RowsAffected = filas.Count})
        End Sub

        Private Sub Modificar(t As Traductor, traducir As Func(Of Traductor, String))
            Dim sql As String = traducir(t)
            Using cmd As SqliteCommand = Comando(sql, t)
                Dim n As Integer = cmd.ExecuteNonQuery()
                LastRowCount = n
                _results.Add(New StatementResult With {.RowsAffected = n})
            End Using
        End Sub

        Private Function Comando(sql As String, t As Traductor) As SqliteCommand
            Dim cmd As SqliteCommand = _cn.CreateCommand()
            cmd.CommandText = sql
            For Each b As KeyValuePair(Of String, Object) In t.Binds
                cmd.Parameters.AddWithValue(b.Key, b.Value)
            Next
            Return cmd
        End Function

        ''' <summary>Runs a translated query and gives its rows as values of the columns' SQL Server types.</summary>
        Private Function Consultar(qo As QueryOut, t As Traductor) As List(Of Object())
            Dim filas As New List(Of Object())
            Using cmd As SqliteCommand = Comando(qo.Sql, t)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim fila(qo.Columns.Count - 1) As Object
                        For i As Integer = 0 To fila.Length - 1
                            fila(i) = Valores.DesdeDb(r.GetValue(i), qo.Columns(i).Type)
                        Next
                        filas.Add(fila)
                    End While
                End Using
            End Using
            Return filas
        End Function

        ''' <summary>The value of an expression outside any query (SET, DECLARE ... = ).</summary>
        Private Function Evaluar(e As ScalarExpression) As Object
            Dim t As New Traductor(_db, Me)
            Dim x As Ex = t.Expr(e, New Scope())
            Using cmd As SqliteCommand = Comando("SELECT " & x.Sql, t)
                Return Valores.DesdeDb(cmd.ExecuteScalar(), x.Type)
            End Using
        End Function

        Private Function Condicion(b As BooleanExpression) As Boolean
            Dim t As New Traductor(_db, Me)
            Dim sql As String = "SELECT CASE WHEN " & t.Pred(b, New Scope()) & " THEN 1 ELSE 0 END"
            Using cmd As SqliteCommand = Comando(sql, t)
                Return CLng(cmd.ExecuteScalar()) = 1
            End Using
        End Function

#End Region

        Public Sub Dispose() Implements IDisposable.Dispose
            If _tranCount > 0 Then
                Try
                    RollbackTransaction()
                Catch
                End Try
            End If
            _cn.Dispose()
        End Sub

    End Class

End Namespace

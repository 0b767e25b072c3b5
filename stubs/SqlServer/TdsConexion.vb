' Part of the stand-in for Microsoft SQL Server (see Program.vb): one TDS connection, served on
' its own thread with its own engine session: pre-login (no encryption), LOGIN7, SQL batches,
' RPC (sp_executesql and procedures by name), transaction-manager requests and attention.
Public Class TdsConexion

    Private Const TIPO_PRELOGIN As Byte = &H12
    Private Const TIPO_LOGIN7 As Byte = &H10
    Private Const TIPO_LOTE As Byte = &H1
    Private Const TIPO_RPC As Byte = &H3
    Private Const TIPO_ATENCION As Byte = &H6
    Private Const TIPO_TRANSACCION As Byte = &HE
    Private Const TIPO_RESPUESTA As Byte = &H4

    Private ReadOnly cliente As TcpClient
    Private ReadOnly base As Engine.Database
    Private ReadOnly spid As Integer
    Private red As NetworkStream
    Private sesion As Engine.Session
    Private tamanoPaquete As Integer = 4096
    Private Shared ReadOnly Traza As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRAZA") = "1"

    Public Sub New(cliente As TcpClient, base As Engine.Database, spid As Integer)
        Me.cliente = cliente
        Me.base = base
        Me.spid = spid
    End Sub

    Public Sub Atender()
        Try
            cliente.NoDelay = True
            red = cliente.GetStream()
            Do
                Dim tipo As Byte, estado As Byte
                Dim datos = LeerMensaje(tipo, estado)
                If datos Is Nothing Then Exit Do
                If Traza Then Console.WriteLine("[" & spid & "] tipo " & tipo & " estado " & estado & " " & datos.Length & " bytes")
                Select Case tipo
                    Case TIPO_PRELOGIN : PreLogin()
                    Case TIPO_LOGIN7 : Login(New TdsLector(datos))
                    Case TIPO_ATENCION
                        Dim e As New TdsEscritor()
                        e.Done(&HFD, TdsEscritor.DONE_ATTN, 0, 0)
                        Enviar(e)
                    Case Else
                        If (estado And &H8) <> 0 AndAlso sesion.TransactionId <> 0 Then sesion.RollbackTransaction()   ' connection reset (pool)
                        Dim e As New TdsEscritor()
                        Dim lector As New TdsLector(datos)
                        lector.SaltarAllHeaders()
                        Select Case tipo
                            Case TIPO_LOTE : Lote(lector, e)
                            Case TIPO_RPC : Rpc(lector, e)
                            Case TIPO_TRANSACCION : Transaccion(lector, e)
                            Case Else : Throw New InvalidDataException("Paquete TDS no soportado: " & tipo)
                        End Select
                        Enviar(e)
                End Select
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException
        Catch ex As Exception
            Console.Error.WriteLine("[" & spid & "] " & ex.ToString())
        Finally
            If sesion IsNot Nothing Then sesion.Dispose()
            cliente.Close()
        End Try
    End Sub

    ' ---- packets ----

    Private Function LeerMensaje(ByRef tipo As Byte, ByRef estado As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim cabecera(7) As Byte
        Dim primero = True
        Do
            If Not LeerTodo(cabecera, 8) Then Return Nothing
            If primero Then tipo = cabecera(0) : estado = cabecera(1) : primero = False
            Dim largo = (CInt(cabecera(2)) << 8) Or cabecera(3)
            Dim cuerpo(largo - 9) As Byte
            If Not LeerTodo(cuerpo, largo - 8) Then Return Nothing
            ms.Write(cuerpo, 0, largo - 8)
            If (cabecera(1) And &H1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Function LeerTodo(buffer As Byte(), n As Integer) As Boolean
        Dim leidos = 0
        While leidos < n
            Dim r = red.Read(buffer, leidos, n - leidos)
            If r <= 0 Then Return False
            leidos += r
        End While
        Return True
    End Function

    Private Sub Enviar(e As TdsEscritor)
        Dim datos = e.Bytes()
        Dim porPaquete = tamanoPaquete - 8
        Dim posicion = 0
        Dim numero = 1
        Do
            Dim n = Math.Min(porPaquete, datos.Length - posicion)
            Dim ultimo = posicion + n >= datos.Length
            Dim paquete(n + 7) As Byte
            paquete(0) = TIPO_RESPUESTA
            paquete(1) = If(ultimo, CByte(1), CByte(0))
            paquete(2) = CByte((n + 8) >> 8) : paquete(3) = CByte((n + 8) And &HFF)
            paquete(4) = CByte(spid >> 8) : paquete(5) = CByte(spid And &HFF)
            paquete(6) = CByte(numero And &HFF)
            Array.Copy(datos, posicion, paquete, 8, n)
            red.Write(paquete, 0, paquete.Length)
            posicion += n
            numero += 1
            If ultimo Then Exit Do
        Loop
    End Sub

    ' ---- pre-login and login ----

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT (ok), THREADID, MARS (off)
        Dim opciones = {(0, 6), (1, 1), (2, 1), (3, 0), (4, 1)}
        Dim e As New TdsEscritor()
        Dim desplazamiento = opciones.Length * 5 + 1
        For Each o In opciones
            e.B(o.Item1)
            e.B(desplazamiento >> 8) : e.B(desplazamiento)
            e.B(o.Item2 >> 8) : e.B(o.Item2)
            desplazamiento += o.Item2
        Next
        e.B(&HFF)
        e.Raw({11, 0, &HC, &H38, 0, 0})
        e.B(2)
        e.B(0)
        e.B(0)
        Enviar(e)
    End Sub

    Private Sub Login(l As TdsLector)
        l.Pos = 4
        Dim versionTds = CUInt(l.I32())
        Dim pedido = l.I32()
        If pedido >= 512 AndAlso pedido <= 32767 Then tamanoPaquete = pedido
        Dim catalogo = l.TextoLogin(68)
        If catalogo = "" Then catalogo = "master"
        sesion = base.OpenSession()

        Dim e As New TdsEscritor()
        e.EnvChangeTexto(1, catalogo, "master")
        e.EnvChangeCollation()
        e.LoginAck(versionTds)
        e.EnvChangeTexto(4, tamanoPaquete.ToString(), "4096")
        e.Done(&HFD, TdsEscritor.DONE_FINAL, 0, 0)
        Enviar(e)
    End Sub

    ' ---- requests ----

    Private Sub Lote(l As TdsLector, e As TdsEscritor)
        Dim sql = l.Ucs2(l.Quedan \ 2)
        Dim estado = Ejecutar(sql, New List(Of Engine.Parameter), e, &HFD)
        e.Done(&HFD, estado, 0, 0)
    End Sub

    Private Sub Rpc(l As TdsLector, e As TdsEscritor)
        Do
            Dim procedimiento As String
            Dim largo = l.U16()
            If largo = &HFFFF Then
                Dim id = l.U16()
                procedimiento = If(id = 10, "sp_executesql", "#" & id)
            Else
                procedimiento = l.Ucs2(largo)
            End If
            l.U16()   ' option flags
            Dim parametros As New List(Of Engine.Parameter)
            While l.Quedan > 0 AndAlso l.Siguiente() <> &HFF AndAlso l.Siguiente() <> &H80 AndAlso l.Siguiente() <> &HFE
                Dim p As New Engine.Parameter()
                p.Name = l.BVarChar()
                l.B()   ' status flags
                p.Value = l.ValorParametro()
                parametros.Add(p)
            End While

            Dim sql As String
            Dim mas As Boolean
            If procedimiento.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso parametros.Count = 3 AndAlso
               CStr(parametros(0).Value).Trim().Equals("set @out = @@trancount", StringComparison.OrdinalIgnoreCase) Then
                ' what SqlTransaction asks after a failed Commit or Rollback, with @out as output parameter
                e.ReturnStatus(0)
                e.ReturnValueInt(parametros(2).Name, If(sesion.TransactionId <> 0, 1, 0))
                mas = l.Quedan > 0
                If mas Then l.B()
                e.Done(&HFE, If(mas, TdsEscritor.DONE_MORE, 0), 0, 0)
                If mas Then Continue Do Else Exit Do
            End If
            If procedimiento.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                sql = CStr(parametros(0).Value)
                parametros.RemoveRange(0, Math.Min(2, parametros.Count))
            Else
                Dim lista As New List(Of String)
                For Each p In parametros
                    lista.Add(p.Name & "=" & p.Name)
                Next
                sql = "EXEC " & procedimiento & " " & String.Join(", ", lista)
            End If
            Dim estado = Ejecutar(sql, parametros, e, &HFF)
            mas = l.Quedan > 0
            If mas Then l.B()
            e.ReturnStatus(If((estado And TdsEscritor.DONE_ERROR) <> 0, -6, 0))
            e.Done(&HFE, estado Or If(mas, TdsEscritor.DONE_MORE, 0), 0, 0)
            If Not mas Then Exit Do
        Loop
    End Sub

    ' Runs one batch through the engine and writes its results, each closed by a DONE (or
    ' DONEINPROC) token that says more follows. Returns the status for the closing token.
    Private Function Ejecutar(sql As String, parametros As List(Of Engine.Parameter), e As TdsEscritor, tokenDone As Integer) As Integer
        If Traza Then
            Console.WriteLine("[" & spid & "] " & sql)
            For Each p In parametros
                Console.WriteLine("    " & p.Name & " = " & If(p.Value Is DBNull.Value, "NULL", p.Value.GetType().Name & " " & Convert.ToString(p.Value).PadRight(1).Substring(0, Math.Min(40, Convert.ToString(p.Value).Length))))
            Next
        End If
        Dim antes = sesion.TransactionId
        Dim resultados As IList(Of Engine.StatementResult)
        Try
            resultados = sesion.Execute(sql, parametros)
        Catch ex As Exception
            Console.Error.WriteLine("[" & spid & "] " & ex.ToString())
            resultados = {New Engine.StatementResult With {.ErrorNumber = 50000, .ErrorMessage = ex.Message}}
        End Try
        CambioDeTransaccion(e, antes)

        Dim estado = 0
        For Each r In resultados
            If r.ErrorMessage IsNot Nothing Then
                e.ErrorSql(If(r.ErrorNumber = 0, 50000, r.ErrorNumber), r.ErrorMessage)
                estado = TdsEscritor.DONE_ERROR
                Exit For
            End If
            Dim cuenta = If(r.RowsAffected >= 0, TdsEscritor.DONE_COUNT, 0)
            Dim filas = Math.Max(r.RowsAffected, 0)
            If r.Columns IsNot Nothing Then
                e.ResultSet(r.Columns, r.Rows)
                filas = If(r.Rows Is Nothing, 0, r.Rows.Count)
                e.Done(tokenDone, TdsEscritor.DONE_MORE Or TdsEscritor.DONE_COUNT, &HC1, filas)
            ElseIf cuenta <> 0 Then
                e.Done(tokenDone, TdsEscritor.DONE_MORE Or cuenta, &HC3, filas)
            End If
        Next
        Return estado
    End Function

    ' A batch that ran BEGIN TRAN, COMMIT or ROLLBACK tells the client about it.
    Private Sub CambioDeTransaccion(e As TdsEscritor, antes As Long)
        Dim despues = sesion.TransactionId
        If despues = antes Then Return
        If antes <> 0 Then e.EnvChangeTransaccion(9, 0, antes)
        If despues <> 0 Then e.EnvChangeTransaccion(8, despues, 0)
    End Sub

    ' Transaction-manager request: begin, commit, rollback, save.
    Private Sub Transaccion(l As TdsLector, e As TdsEscritor)
        Dim pedido = l.U16()
        Dim antes = sesion.TransactionId
        Try
            Select Case pedido
                Case 5   ' TM_BEGIN_XACT: isolation level, name
                    sesion.BeginTransaction()
                    e.EnvChangeTransaccion(8, sesion.TransactionId, 0)
                Case 7, 8   ' TM_COMMIT_XACT / TM_ROLLBACK_XACT: name (length in bytes), fBeginXact [, isolation, name]
                    l.Raw(l.B())
                    Dim empezarOtra = l.Quedan > 0 AndAlso l.B() <> 0
                    If pedido = 7 Then sesion.CommitTransaction() Else sesion.RollbackTransaction()
                    e.EnvChangeTransaccion(If(pedido = 7, 9, 10), 0, antes)
                    If empezarOtra Then
                        sesion.BeginTransaction()
                        e.EnvChangeTransaccion(8, sesion.TransactionId, 0)
                    End If
                Case 9   ' TM_SAVE_XACT: savepoints are not kept; nothing to do
                Case Else
                    Throw New NotSupportedException("Pedido de transacción no soportado: " & pedido)
            End Select
            e.Done(&HFD, TdsEscritor.DONE_FINAL, 0, 0)
        Catch ex As Exception
            e.ErrorSql(3902, ex.Message)
            e.Done(&HFD, TdsEscritor.DONE_ERROR, 0, 0)
        End Try
    End Sub

End Class

' Manages the MARCA table: it inserts, updates or deletes one row inside a named transaction, then
' writes an audit entry through the same command so that both commit or roll back together. Two
' query methods fill reusable DataTables. Each write method opens sqlc through ser, binds cmd to a
' new transaction, runs its statement, gathers this machine's MAC address and first host IP for
' the audit entry, commits, and closes the connection in Finally. The connection, command,
' transaction, SQL text and tables are shared instance fields, so one instance should run only one
' operation at a time.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Management

Public Class SentMarcas
    Private funcion As New Global.Funcion.Funcion
    Private auditoria As New Global.VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Each query method returns this same table object and clears it at the start of its next
    ''' call, so a table a caller still holds changes after the next query.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        ' The name given here is the one passed to Rollback if the insert or the audit step fails.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMarca")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim ip As String
        Dim mac As String
        Dim hostname As String
        Dim hostip As IPHostEntry
        Dim ipAddress As Dns

        Try
            sql = ""
            ' The new key is MAX+1, read under UPDLOCK and HOLDLOCK so that two concurrent inserts
            ' cannot read the same maximum. On an empty table ISNULL gives 0, so the first key is
            ' 1; with a maximum of 41 the new key is 42. The caller's codigo is stored in
            ' NUMMARCA, not used as the key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODMARCA), 0) + 1 " & _
                                 "FROM MARCA WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO MARCA(CODMARCA, NUMMARCA, DESMARCA, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMMARCA, @DESMARCA, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing code or description is stored as an empty string.
            cmd.Parameters.AddWithValue("@NUMMARCA", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESMARCA", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared before cmd is handed to the audit call, so that call
            ' starts with an empty collection.
            cmd.Parameters.Clear()

            mac = GetMacAddress()
            hostname = System.Net.Dns.GetHostName()
            hostip = System.Net.Dns.GetHostByName(hostname)
            ' If the host resolves to no address, indexing the list throws and the insert already
            ' executed is rolled back.
            ip = hostip.AddressList(0).ToString

            ' The audit entry uses cmd, so it runs in the same transaction. The flags 1,0,0 here
            ' become 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Marca", codigo, descripcion, 1, 0, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' The method returns False whether or not the rollback itself succeeds.
            Try
                myTrans.Rollback("InsertarMarca")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the first non-null MacAddress, or an empty
    ''' string if there is none.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim mc As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"

        Using searcher As New ManagementObjectSearcher(mc)
            Using moc As ManagementObjectCollection = searcher.Get
                For Each mo As ManagementObject In moc
                    Using mo
                        Dim MAC As String = CStr(mo("MacAddress"))

                        If Not MAC Is Nothing Then Return MAC
                    End Using
                Next
            End Using
        End Using

        Return ""
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMarca")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim ip As String
        Dim mac As String
        Dim hostname As String
        Dim hostip As IPHostEntry
        Dim ipAddress As Dns

        Try
            sql = ""
            ' Only the description, user and timestamp change; NUMMARCA and CODEMPRESA keep their
            ' values. If no row matches, the audit entry is still written and committed.
            sql = "UPDATE MARCA " & _
                  "SET DESMARCA = @DESMARCA, " & _
                      "CODUSUARIO = " & codUsuario & ", " & _
                      "FECGRA = GETDATE() " & _
                  "WHERE CODMARCA = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMARCA", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            mac = GetMacAddress()
            hostname = System.Net.Dns.GetHostName()
            hostip = System.Net.Dns.GetHostByName(hostname)
            ip = hostip.AddressList(0).ToString

            ' numcodigo is used only for the audit entry, while codigo selects the row.
            auditoria.InsertarTabla("Marca", numcodigo, descripcion, 0, 1, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMarca")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMarca")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim ip As String
        Dim mac As String
        Dim hostname As String
        Dim hostip As IPHostEntry
        Dim ipAddress As Dns

        Try
            sql = ""
            sql = "DELETE FROM MARCA WHERE CODMARCA = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            mac = GetMacAddress()
            hostname = System.Net.Dns.GetHostName()
            hostip = System.Net.Dns.GetHostByName(hostname)
            ip = hostip.AddressList(0).ToString

            ' The audit entry records the code and description as the caller passed them, because
            ' the row is already deleted.
            auditoria.InsertarTabla("Marca", numcodigo, descripcion, 0, 0, 1, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMarca")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The argument filters by company, not by brand. Any error is swallowed, so the caller gets an
    ''' empty or partly filled table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODMARCA FROM MARCA WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            ' The adapter runs cmd as its select command on the connection opened just above.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Filters by brand key and trims trailing spaces from both columns. Unlike DsRecorrerCodigo,
    ''' errors are rethrown after Finally closes the connection.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT RTRIM(NUMMARCA) AS NUMMARCA, RTRIM(DESMARCA) AS DESMARCA FROM MARCA WHERE CODMARCA = " & codigo & ""


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class

' Keeps the TIPOTRANSPORTE table up to date and logs each change to an audit record. Insert,
' update and delete each follow the same steps: open the connection through ser, start a named
' ReadCommitted transaction, run the statement, hand the same command to auditoria, then commit or
' roll back. The connection is closed at the end of every path. Two read methods refill and return
' DataTable fields that are created once and reused. Every method shares the connection, command,
' transaction and sql fields, so one instance must not run two calls at the same time.
Imports System.Net
Public Class TipoTranporte
    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlClient.SqlConnection
    Private cmd As SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    ''' <summary>
    ''' These tables are created once and reused, so every read returns the same object with new
    ''' contents.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter

    Public Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim auth_id As String
        Dim registro As String
        Dim NombreEquipo As String
        Dim NombreIP As System.Net.IPHostEntry
        Dim IPDNS As System.Net.Dns
        ser.Abrir(sqlc)
        ' Rollback in the Catch block refers to this transaction by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoTransporte")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX(CODTRANSPORTE)+1, so an empty table gives 1 and a maximum of 7
            ' gives 8. UPDLOCK with HOLDLOCK keeps the table locked until commit, so two inserts
            ' running at once cannot read the same maximum. The two Long values are joined into
            ' the text. The text fields go in as parameters, and Nothing becomes an empty string.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSPORTE), 0) + 1 FROM TIPOTRANSPORTE WITH (UPDLOCK, HOLDLOCK)) INSERT INTO TIPOTRANSPORTE(CODTRANSPORTE, NUMTRANSPORTE, DESTRANSPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMTRANSPORTE, @DESTRANSPORTE, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTRANSPORTE", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESTRANSPORTE", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared so that cmd reaches the audit call without the insert's
            ' parameters. cmd still carries the open transaction.
            cmd.Parameters.Clear()
            registro = GetMacAddress
            'Para obtener el nombre del equipo 
            NombreEquipo = System.Net.Dns.GetHostName
            'Para obtener la direccion ip
            NombreIP = System.Net.Dns.GetHostByName(NombreEquipo)
            ' Only the first address of the local host is recorded. If the list is empty, this
            ' line throws, and the Catch block rolls back the insert.
            auth_id = NombreIP.AddressList(0).ToString
            ' The flags 1,0,0 mark an insert. Modificar passes 0,1,0 and Eliminar passes 0,0,1.
            ' This call runs before Commit, so an exception here rolls back the whole change.
            auditoria.InsertarTabla("Tipo de Transporte", codigo, descripcion, 1, 0, 0, auth_id, registro, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Insertar shows the error before it rolls back, Modificar shows it after, and
            ' Eliminar shows nothing and reports failure only by returning False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarTipoTransporte")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' This runs on every path, including after Return True or Return False, so the
            ' connection is always handed back to ser.
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim auth_id As String
        Dim registro As String
        Dim NombreEquipo As String
        Dim NombreIP As System.Net.IPHostEntry
        Dim IPDNS As System.Net.Dns
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTipoTransporte")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only the description, user and date change. NUMTRANSPORTE and CODEMPRESA keep their
            ' values, and numcodigo is used only in the audit record. If no row has this key,
            ' nothing is updated, yet the audit still runs and the method returns True.
            sql = "UPDATE TIPOTRANSPORTE SET DESTRANSPORTE = @DESTRANSPORTE, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODTRANSPORTE = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTRANSPORTE", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            registro = GetMacAddress
            'Para obtener el nombre del equipo 
            NombreEquipo = System.Net.Dns.GetHostName
            'Para obtener la direccion ip
            NombreIP = System.Net.Dns.GetHostByName(NombreEquipo)
            auth_id = NombreIP.AddressList(0).ToString
            auditoria.InsertarTabla("Tipo de Transporte", numcodigo, descripcion, 0, 1, 0, auth_id, registro, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTipoTransporte")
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

    ''' <summary>
    ''' Returns the MacAddress of the first IP-enabled adapter that reports one, or an empty string
    ''' if none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        'Creamos una instancia de la clase con todos los objetos de red
        Using searcher As New Management.ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true")
            'Con esta consulta nos devuelve los objetos de red que tienen 
            'IPEnabled activado, que son los que nos interesan
            Dim SalidaMAC As String
            Using queryCollection As Management.ManagementObjectCollection = searcher.Get()
                Dim m As Management.ManagementObject
                'Iteramos por todos los objetos devueltos.
                For Each m In queryCollection
                    'Obtenemos la clave MacAddress
                    SalidaMAC = CStr(m("MacAddress"))
                    If Not (SalidaMAC Is Nothing) Then
                        Return SalidaMAC
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim auth_id As String
        Dim registro As String
        Dim NombreEquipo As String
        Dim NombreIP As System.Net.IPHostEntry
        Dim IPDNS As System.Net.Dns
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoTransporte")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' No parameters are cleared here, since only Insertar and Modificar add them and both
            ' clear them afterwards. Deleting a key that does not exist affects no rows, but the
            ' change is still audited and committed.
            sql = "DELETE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            registro = GetMacAddress
            'Para obtener el nombre del equipo 
            NombreEquipo = System.Net.Dns.GetHostName
            'Para obtener la direccion ip
            NombreIP = System.Net.Dns.GetHostByName(NombreEquipo)
            auth_id = NombreIP.AddressList(0).ToString
            ' The number and description written to the audit come from the caller, not from the
            ' deleted row.
            auditoria.InsertarTabla("Tipo de Transporte", numcodigo, descripcion, 0, 0, 1, auth_id, registro, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTipoTransporte")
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

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' The same DataTable instance is returned on every call. Clearing it also empties any
        ' table a caller kept from an earlier call. On error, the exception reaches the caller.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The argument is matched against CODEMPRESA, so the result lists every transport key of
        ' that company.
        sql = "SELECT CODTRANSPORTE FROM TIPOTRANSPORTE WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' As with dtCodigo, clearing here also empties any table a caller kept from an earlier
        ' call.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM removes trailing spaces from both columns. Because the filter is on the key, the
        ' result normally has at most one row.
        sql = "SELECT RTRIM(NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(DESTRANSPORTE) AS DESTRANSPORTE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' The exception is rethrown unchanged, and Finally still closes the connection.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class

' Keeps CARGO rows (a generated numeric key, a user-facing code and a description) and logs each
' change through the auditoria object. Insertar, Modificar and Eliminar share one pattern. They
' open the instance's connection, start a named transaction and run the change on the shared
' command. Then they pass that same command to the audit call, so the change and its audit entry
' commit or roll back together. The two DsRecorrer lookups fill and return tables held by the
' instance. All methods reuse the same connection, command and SQL fields, so one instance serves
' one call at a time.
Imports System.Data.SqlClient
Imports System.Management
Imports Funcion.Funcion
Public Class Cargo

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria

    Dim ser As New BD.ABD()
    Dim sqlc As New SqlConnection()
    ''' <summary>
    ''' Shared by every method, so each one sets Connection (and, for writes, Transaction) again
    ''' before running anything.
    ''' </summary>
    Dim cmd As New SqlCommand()
    Dim myTrans As SqlTransaction
    Dim sql As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs sqlc to be open, so ser.Abrir has to run first. The name given
        ' here is the one Rollback uses below.
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "InsertarCargo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' UPDLOCK with HOLDLOCK keeps the range lock on CARGO until commit, so concurrent
            ' inserts wait instead of reading the same maximum. If the maximum is 7, the new
            ' CODCARGO is 8; on an empty table ISNULL gives 0, so it is 1. The codigo argument
            ' fills NUMCARGO, not this key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCARGO), 0) + 1 FROM CARGO WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO CARGO(CODCARGO, NUMCARGO, DESCARGO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMCARGO, @DESCARGO, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@NUMCARGO", SqlDbType.VarChar).Value = codigo
            cmd.Parameters.Add("@DESCARGO", SqlDbType.VarChar).Value = descripcion
            cmd.ExecuteNonQuery()
            ' Clearing here keeps these parameters from reaching the audit command that reuses
            ' cmd.
            cmd.Parameters.Clear()

            ' The MAC and the first address of the local host entry are recorded with the audit
            ' row.
            Dim mac As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ip As String = iphe.AddressList(0).ToString

            ' The three numeric flags mark the operation: 1,0,0 for insert, 0,1,0 for modify,
            ' 0,0,1 for delete. The user code is logged, not the generated CODCARGO.
            auditoria.InsertarTabla("Cargo", codigo, descripcion, 1, 0, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarCargo")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after Commit or Rollback, on success and on failure alike.
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numCodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarCargo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only the description, user and timestamp change. NUMCARGO and CODEMPRESA stay as
            ' stored, and numCodigo and codEmpresa go only to the audit entry.
            sql = "UPDATE CARGO SET DESCARGO = @DESCARGO, " & _
                  "CODUSUARIO = " & codUsuario & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODCARGO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@DESCARGO", SqlDbType.VarChar).Value = descripcion
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ip As String = iphe.AddressList(0).ToString

            auditoria.InsertarTabla("Cargo", numCodigo, descripcion, 0, 1, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCargo")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString())
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the MacAddress of the first IP-enabled adapter that reports one, or an empty string
    ''' when none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim wmiQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using searcher As New ManagementObjectSearcher(wmiQuery)
            Using queryCol As ManagementObjectCollection = searcher.Get
                For Each nic As ManagementObject In queryCol
                    Dim macAddress As String = CStr(nic.Item("MacAddress"))
                    If Not macAddress Is Nothing Then
                        Return macAddress
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numCodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "EliminarCargo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The row is chosen by CODCARGO alone, while the audit entry gets the caller's
            ' numCodigo and descripcion rather than values read from the deleted row.
            sql = "DELETE FROM CARGO WHERE CODCARGO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim mac As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ip As String = iphe.AddressList(0).ToString

            auditoria.InsertarTabla("Cargo", numCodigo, descripcion, 0, 0, 1, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCargo")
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
    ''' Although the parameter is called codigo, it filters on CODEMPRESA, so the result is every
    ''' CODCARGO of that company.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' The returned table is this instance's field, so a later call clears and refills what an
        ' earlier caller holds. If the query fails, the error is passed to the caller.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCARGO FROM CARGO WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill appends rows to the table cleared above, and its columns come from the first
            ' fill.
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Looks up by CODCARGO and returns NUMCARGO and DESCARGO. It reuses the instance's
    ''' dtDescripcion the same way DsRecorrerCodigo reuses dtCodigo.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT NUMCARGO, DESCARGO FROM CARGO WHERE CODCARGO = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, and Finally still closes the connection.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class

' Reads and writes SUCURSAL rows for SQL Server. Insertar, Modificar and Eliminar each open the
' shared connection, start a named ReadCommitted transaction and run one statement. Each then
' records an audit entry carrying this machine's IP and MAC address through the same command
' before committing. The three lookups refill reusable DataTables: codes by company, one row's
' details with its zone, and a zone list. Every method reuses one SqlCommand, SqlConnection and
' transaction field, so calls on one instance must run one at a time.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Management

Public Class Sucursal
    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' Each lookup clears and refills its own table instead of creating a new one, so a table
    ''' returned earlier changes on the next call.
    ''' </summary>
    Private dtCodigo As DataTable = New DataTable("CODIGO")
    Private dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Private dtZona As DataTable = New DataTable("ZONA")
    Private cmd As New SqlCommand
    Private sqlc As New SqlConnection
    ''' <summary>
    ''' Reassigned by each write method; its Catch block rolls back using the same name given to
    ''' BeginTransaction.
    ''' </summary>
    Private myTrans As SqlTransaction 'TRANSACCION EN LA TRAE TODAS LAS PROPIEDADES DEL SqlConnection
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codzona As Long, _
    ByVal direccion As String, ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) _
    As Boolean
        ' BeginTransaction needs an open connection, so ser.Abrir runs first; both sit outside the
        ' Try, so a failure here reaches the caller instead of returning False.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarSucursal") 'INICIO TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans 'ASIGNO LA TRANSACCION A LA CLASE SqlCommand
        Try
            sql = "" 'LIMPIO SQL
            ' UPDLOCK and HOLDLOCK keep the lock on SUCURSAL until commit, so two concurrent
            ' inserts cannot read the same MAX; e.g. highest code 7 gives 8, and an empty table
            ' gives ISNULL(NULL,0)+1 = 1. The Long arguments are written into the text as numbers,
            ' and the four strings go through parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " _
                & "SET @CODIGO = (SELECT ISNULL(MAX(CODSUCURSAL), 0) + 1 FROM SUCURSAL WITH (UPDLOCK, HOLDLOCK)) " _
                & "INSERT INTO SUCURSAL(CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODZONA, " _
                & "DIRECCION, TELEFONO, CODUSUARIO, CODEMPRESA, FECGRA) " _
                & "VALUES(@CODIGO, @NUMSUCURSAL, @DESSUCURSAL, " & codzona & ", " _
                & "@DIRECCION, @TELEFONO, " & codUsuario _
                & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A parameter whose value is Nothing is not sent by SqlClient, so If(x, "") passes an
            ' empty string instead.
            cmd.Parameters.AddWithValue("@NUMSUCURSAL", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESSUCURSAL", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.ExecuteNonQuery() 'EJECUTO SQL
            ' Cleared so the audit call receives cmd without this statement's parameters.
            cmd.Parameters.Clear()

            ' The MAC, host and IP identify the machine in the audit row.
            Dim strMacAddress As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName() 'OBTENGO EL HOST
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName) 'OBTENGO LA IP
            ' AddressList(0) takes the first address the host resolves to. The audit call receives
            ' cmd while it still carries sqlc and myTrans, with flags 1,0,0 for an insert
            ' (Modificar passes 0,1,0, Eliminar 0,0,1); if it throws, the Catch rolls back the
            ' SUCURSAL insert as well.
            Dim strIPaddress As String = iphe.AddressList(0).ToString()

            'CARGAMOS EL REGISTRO EN LA TABLA AUDITORIA ********************************************
            auditoria.InsertarTabla("Sucursal", codigo, descripcion, 1, 0, 0, strIPaddress, _
            strMacAddress, codUsuario, codEmpresa, cmd)
            '***************************************************************************************

            myTrans.Commit() 'EJECUTO LA TRANSACCION
            ' Reached only after Commit succeeds; the Finally block still runs afterward.
            Return True
        Catch ex As Exception
            ' Whether Rollback succeeds or throws, the method ends by returning False.
            Try
                myTrans.Rollback("InsertarSucursal") 'CANCELO LA TRANSACCION
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and failure alike, leaving cmd empty and sqlc handed to ser.Cerrar
            ' for the next call.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, _
    ByVal descripcion As String, ByVal codzona As Long, ByVal direccion As String, _
    ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarSucursal") 'INICIO TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans 'ASIGNO LA TRANSACCION A LA CLASE SqlCommand
        Try
            sql = "" 'LIMPIO SQL
            ' Rows are matched only by CODSUCURSAL; NUMSUCURSAL and CODEMPRESA are not changed. A
            ' code that matches no row raises no error, so the audit is still written and True
            ' returned.
            sql = "UPDATE SUCURSAL SET DESSUCURSAL = @DESSUCURSAL, CODZONA = " & codzona & ", " _
                & "DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, " _
                & "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " _
                & "WHERE CODSUCURSAL = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESSUCURSAL", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.ExecuteNonQuery() 'EJECUTO SQL
            cmd.Parameters.Clear()

            Dim strMacAddress As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName() 'OBTENGO EL HOST
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName) 'OBTENGO LA IP
            ' numcodigo is used only in the audit entry.
            Dim strIPaddress As String = iphe.AddressList(0).ToString()

            'CARGAMOS EL REGISTRO EN LA TABLA AUDITORIA ********************************************
            auditoria.InsertarTabla("Sucursal", numcodigo, descripcion, 0, 1, 0, strIPaddress, _
            strMacAddress, codUsuario, codEmpresa, cmd)
            '***************************************************************************************

            myTrans.Commit() 'EJECUTO LA TRANSACCION
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarSucursal") 'CANCELO LA TRANSACCION
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' The exception text is shown only when Rollback succeeded or myTrans.Connection was
            ' Nothing; otherwise the inner Return False exits first.
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Asks WMI for IP-enabled adapter configurations and returns the MacAddress of the first one
    ''' that has one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim mc As ManagementClass
        Dim mo As ManagementObject
        Dim moc As ManagementObjectCollection
        Dim strMacAddress As String

        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration " _
            & "where IPEnabled = true"

        Using objMCWithQuery As New ManagementObjectSearcher(query)
            moc = objMCWithQuery.Get
            Using moc
                For Each mo In moc
                    Try
                        ' Adapters without a MAC give Nothing here, so the loop moves on; Option
                        ' Strict Off allows assigning the Object result to a String.
                        strMacAddress = mo("MacAddress")

                        If Not strMacAddress Is Nothing Then
                            Return strMacAddress
                        End If
                    Finally
                        ' Finally disposes each object, including the one returned from inside the
                        ' Try.
                        mo.Dispose()
                    End Try
                Next
            End Using
        End Using

        ' An empty string when no IP-enabled adapter reports a MAC address.
        Return ""
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, _
    ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarSucursal") 'INICIO TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans 'ASIGNO LA TRANSACCION A LA CLASE SqlCommand
        Try
            sql = "" 'LIMPIO SQL
            ' A code with no matching row deletes nothing without error, and the audit entry is
            ' still written.
            sql = "DELETE FROM SUCURSAL " _
                & "WHERE CODSUCURSAL = " & codigo & " "
            cmd.CommandText = sql
            ' No Parameters.Clear here because the statement has no parameters.
            cmd.ExecuteNonQuery() 'EJECUTO SQL

            Dim strMacAddress As String = GetMacAddress()
            Dim strHostName As String = System.Net.Dns.GetHostName() 'OBTENGO EL HOST
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName) 'OBTENGO LA IP
            Dim strIPaddress As String = iphe.AddressList(0).ToString()

            'CARGAMOS EL REGISTRO EN LA TABLA AUDITORIA ********************************************
            auditoria.InsertarTabla("Sucursal", numcodigo, descripcion, 0, 0, 1, strIPaddress, _
            strMacAddress, codUsuario, codEmpresa, cmd)
            '***************************************************************************************

            myTrans.Commit() 'EJECUTO LA TRANSACCION
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarSucursal") 'CANCELO LA TRANSACCION
            Catch ex1 As Exception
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
    ''' The same DataTable instance is cleared and refilled on each call, so a caller still holding
    ''' an earlier result sees it change. Errors are shown, and a failed query returns the table
    ''' empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Clearing rows keeps the columns created by the first Fill, so later fills add rows to
        ' the same schema.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSUCURSAL " _
            & "FROM SUCURSAL " _
            & "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' A new adapter wraps the shared cmd on each call.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT OUTER JOIN keeps a row whose zone is missing; ISNULL then gives CODZONA 0 and
        ' DESZONA a single space.
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " _
            & "ISNULL(S.CODZONA,0) AS CODZONA, ISNULL(RTRIM(Z.DESZONA),' ') AS DESZONA, " _
            & "RTRIM(S.DIRECCION) AS DIRECCION, RTRIM(S.TELEFONO) AS TELEFONO " _
            & "FROM SUCURSAL S LEFT OUTER JOIN ZONA Z ON S.CODZONA = Z.CODZONA " _
            & "WHERE S.CODSUCURSAL = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Builds a label like 'zone / country / department / city' from trimmed fixed-width
        ' columns. With SQL Server's default null handling, a NULL in any part makes the whole
        ' DESCRIPCION NULL.
        sql = "SELECT (RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)) AS DESCRIPCION, " _
            & "Z.CODZONA AS CODIGO " _
            & "FROM ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD " _
            & "INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO  " _
            & "INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " _
            & "WHERE Z.CODEMPRESA = " & codEmpresa & " ORDER BY Z.DESZONA"
        ' The inner joins drop any zone lacking a city, department or country row; results are
        ' ordered by zone name.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function
End Class

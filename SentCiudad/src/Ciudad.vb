' Maintains the CIUDAD table: it inserts, updates and deletes city rows, and it reads a company's
' city keys, one city's details and a company's departments. Each write opens the shared
' connection through ser and starts a named ReadCommitted transaction. It runs its statement
' through the shared cmd and records an audit entry with this machine's first IP address and MAC,
' then commits. Any exception rolls the write back and makes it return False. Because sqlc, cmd,
' myTrans and sql are fields, calls made at the same time on one instance would share them.
Imports System.Net
Imports System.Data.SqlClient
Imports System.Management
Imports BD
Imports Funcion


Public Class Ciudad

    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    ''' <summary>
    ''' Each read method clears and refills its own table and returns that same object, so a table
    ''' returned earlier changes the next time that method runs.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDepartamento As New DataTable("DEPARTAMENTO")

    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codDepartamento As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' The transaction is named so that the Rollback in the Catch can pass the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is the highest CODCIUDAD plus one: an empty table gives 0 + 1 = 1, and a
            ' maximum of 41 gives 42. UPDLOCK and HOLDLOCK keep the range locked until commit, so
            ' concurrent inserts wait instead of reading the same maximum.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCIUDAD), 0) + 1 FROM CIUDAD WITH (UPDLOCK, HOLDLOCK)) INSERT INTO CIUDAD(CODCIUDAD, NUMCIUDAD, DESCIUDAD, CODDEPARTAMENTO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMCIUDAD, @DESCIUDAD, " & codDepartamento & ", " & codUsuario & ", " & codEmpresa & ", GETDATE() )"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument is stored as an empty string, so the parameter never lacks a
            ' value.
            cmd.Parameters.AddWithValue("@NUMCIUDAD", If(codigo, String.Empty))
            cmd.Parameters.AddWithValue("@DESCIUDAD", If(descripcion, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The host data is read inside the Try, so a failure to get the MAC or IP also rolls
            ' back the insert.
            Dim mac As String = GetMacAddress()

            Dim codHostPc As String = Dns.GetHostName
            Dim iphe As IPHostEntry = Dns.GetHostByName(codHostPc)
            ' Only the first address that DNS returns for the host name is recorded.
            Dim dirIP As String = iphe.AddressList(0).ToString()

            ' The flags 1,0,0 mark an insert, where Modificar passes 0,1,0 and Eliminar passes
            ' 0,0,1. The audit gets the NUMCIUDAD text rather than the generated CODCIUDAD, and it
            ' receives cmd while cmd still carries the open transaction.
            auditoria.InsertarTabla("Ciudad", codigo, descripcion, 1, 0, 0, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarCiudad")
            Catch exRollback As Exception
                ' Both branches end in False, so no exception leaves the method, whether or not
                ' the rollback itself fails.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codDepartamento As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the description, department, user and date change here, while NUMCIUDAD and
            ' CODEMPRESA keep their stored values. numcodigo is used only for the audit entry.
            sql = "UPDATE CIUDAD SET DESCIUDAD = @DESCIUDAD, CODDEPARTAMENTO = " & codDepartamento & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODCIUDAD = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCIUDAD", If(descripcion, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()

            Dim codHostPc As String = Dns.GetHostName
            Dim iphe As IPHostEntry = Dns.GetHostByName(codHostPc)
            Dim dirIP As String = iphe.AddressList(0).ToString()

            auditoria.InsertarTabla("Ciudad", numcodigo, descripcion, 0, 1, 0, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCiudad")
            Catch exRollback As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' The message box is reached only when the rollback did not throw or the connection
            ' was already Nothing.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the first non-null MacAddress. It returns an
    ''' empty string when no adapter reports one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Const qry As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim result As String

        Using searcher As New ManagementObjectSearcher(qry)
            Using coleccion As ManagementObjectCollection = searcher.[Get]()
                For Each oReturn As ManagementObject In coleccion
                    result = CStr(oReturn("MacAddress"))
                    If Not result Is Nothing Then
                        Return result
                    End If
                Next
            End Using
        End Using

        Return ""
    End Function

    Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' If no row matches, ExecuteNonQuery does not throw, so the audit entry is still
            ' written and the method returns True.
            sql = "DELETE FROM CIUDAD WHERE CODCIUDAD = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim mac As String = GetMacAddress()

            Dim codHostPc As String = Dns.GetHostName
            Dim iphe As IPHostEntry = Dns.GetHostByName(codHostPc)
            Dim dirIP As String = iphe.AddressList(0).ToString()

            auditoria.InsertarTabla("Ciudad", numcodigo, descripcion, 0, 0, 1, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCiudad")
            Catch exRollback As Exception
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
    ''' The argument is matched against CODEMPRESA, so the result lists every city key that belongs
    ''' to that company.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCIUDAD FROM CIUDAD WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' Throw rethrows the original exception unchanged, and the Finally still closes the
            ' connection as the exception leaves.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM strips the trailing padding from the stored text. The department key comes back
        ' under the column name DEPARTAMENTO.
        sql = "SELECT C.CODDEPARTAMENTO AS DEPARTAMENTO, RTRIM(C.NUMCIUDAD) AS NUMCIUDAD, RTRIM(C.DESCIUDAD) AS DESCIUDAD " _
            & "FROM CIUDAD C WHERE C.CODCIUDAD = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Function CargarCombo(ByVal codempresa As Long) As DataTable
        dtDepartamento.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The aliases CODIGO and DESCRIPCION give the combo fixed column names. ORDER BY uses the
        ' alias, so the departments are sorted by their trimmed description.
        sql = "SELECT CODDEPARTAMENTO AS CODIGO, RTRIM(DESDEPARTAMENTO) AS DESCRIPCION FROM DEPARTAMENTO " _
        & "WHERE CODEMPRESA = " & codempresa & " ORDER BY DESCRIPCION"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDepartamento)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDepartamento
    End Function

End Class

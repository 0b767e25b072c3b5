Imports System.Data.SqlClient
Imports System.Management

''' <summary>
''' The companies (EMPRESA). The code typed on the screen is the key, CODEMPRESA, so a code that
''' another company already has is refused by the table's key and Insertar returns False. Each
''' change writes its audit row (AUDITORIATABLAS) in the same transaction, under the session's
''' company codEmpresa. One connection and command per instance: calls must not overlap.
''' </summary>
Public Class Empresa

    Dim auditoria As New VelneLin.Auditoria

    Dim ser As New BD.ABD()
    Dim sqlc As New SqlConnection()
    Dim cmd As New SqlCommand()
    Dim myTrans As SqlTransaction
    Dim sql As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")

    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As Long, ByVal descripcion As String, ByVal fantasia As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "InsertarEmpresa")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "INSERT INTO EMPRESA(CODEMPRESA, DESEMPRESA, NOMFANTASIA, CODUSUARIO, FECGRA) " & _
                  "VALUES(@CODEMPRESA, @DESEMPRESA, @NOMFANTASIA, " & codUsuario & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@CODEMPRESA", SqlDbType.Decimal).Value = codigo
            cmd.Parameters.Add("@DESEMPRESA", SqlDbType.VarChar).Value = If(descripcion, "")
            cmd.Parameters.Add("@NOMFANTASIA", SqlDbType.VarChar).Value = If(fantasia, "")
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Empresa", CStr(codigo), descripcion, 1, 0, 0, DireccionIP(), GetMacAddress(), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarEmpresa")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal descripcion As String, ByVal fantasia As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "ModificarEmpresa")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "UPDATE EMPRESA SET DESEMPRESA = @DESEMPRESA, NOMFANTASIA = @NOMFANTASIA, " & _
                  "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
                  "WHERE CODEMPRESA = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@DESEMPRESA", SqlDbType.VarChar).Value = If(descripcion, "")
            cmd.Parameters.Add("@NOMFANTASIA", SqlDbType.VarChar).Value = If(fantasia, "")
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Empresa", CStr(codigo), descripcion, 0, 1, 0, DireccionIP(), GetMacAddress(), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEmpresa")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "EliminarEmpresa")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = "DELETE FROM EMPRESA WHERE CODEMPRESA = " & codigo & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Empresa", CStr(codigo), descripcion, 0, 0, 1, DireccionIP(), GetMacAddress(), codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEmpresa")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Every company's code, in code order. The same table is refilled on each call.
    ''' </summary>
    Public Function DsRecorrerCodigo() As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "SELECT CODEMPRESA FROM EMPRESA ORDER BY CODEMPRESA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "SELECT CODEMPRESA, RTRIM(DESEMPRESA) AS DESEMPRESA, RTRIM(ISNULL(NOMFANTASIA, '')) AS NOMFANTASIA " & _
              "FROM EMPRESA WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Private Shared Function DireccionIP() As String
        Return System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName()).AddressList(0).ToString
    End Function

    ''' <summary>
    ''' The MAC of the first IP-enabled adapter that has one, or "" when none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim wmiQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using searcher As New ManagementObjectSearcher(wmiQuery)
            Using moc As ManagementObjectCollection = searcher.Get
                For Each nic As ManagementObject In moc
                    Dim macAddress As String = CStr(nic.Item("MacAddress"))
                    If Not macAddress Is Nothing Then Return macAddress
                Next
            End Using
        End Using
        Return ""
    End Function

End Class

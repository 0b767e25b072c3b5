Imports System.Net
Imports System.Data.SqlClient
Imports System.Management
Imports BD
Imports Funcion


''' <summary>
''' The zones (ZONA) of a city, kept as SentCiudad keeps the cities: every change is audited in the
''' same transaction. One command and connection serve every method, so calls on one instance
''' must not overlap.
''' </summary>
Public Class Zona

    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtCiudad As New DataTable("CIUDAD")

    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codCiudad As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarZona")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' The new key is MAX(CODZONA)+1 over the whole table, read inside this transaction.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODZONA), 0) + 1 FROM ZONA WITH (UPDLOCK, HOLDLOCK)) INSERT INTO ZONA(CODZONA, NUMZONA, DESZONA, CODCIUDAD, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMZONA, @DESZONA, @CODCIUDAD, @CODUSUARIO, @CODEMPRESA, GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMZONA", If(codigo, String.Empty))
            cmd.Parameters.AddWithValue("@DESZONA", If(descripcion, String.Empty))
            cmd.Parameters.AddWithValue("@CODCIUDAD", codCiudad)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim iphe As IPHostEntry = Dns.GetHostByName(Dns.GetHostName)
            Dim dirIP As String = iphe.AddressList(0).ToString()

            auditoria.InsertarTabla("Zona", codigo, descripcion, 1, 0, 0, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarZona")
            Catch exRollback As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' NUMZONA and CODEMPRESA are left unchanged; numcodigo is used only for the audit.
    ''' </summary>
    Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codCiudad As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarZona")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = "UPDATE ZONA SET DESZONA = @DESZONA, CODCIUDAD = @CODCIUDAD, CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() WHERE CODZONA = @CODZONA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESZONA", If(descripcion, String.Empty))
            cmd.Parameters.AddWithValue("@CODCIUDAD", codCiudad)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODZONA", codigo)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim iphe As IPHostEntry = Dns.GetHostByName(Dns.GetHostName)
            Dim dirIP As String = iphe.AddressList(0).ToString()

            auditoria.InsertarTabla("Zona", numcodigo, descripcion, 0, 1, 0, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarZona")
            Catch exRollback As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the MAC of the first IP-enabled adapter that reports one, or an empty string when
    ''' none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Const qry As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim result As String

        Using searcher As New ManagementObjectSearcher(qry)
            Using moc As ManagementObjectCollection = searcher.[Get]()
                For Each oReturn As ManagementObject In moc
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
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarZona")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = "DELETE FROM ZONA WHERE CODZONA = @CODZONA"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODZONA", codigo)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim iphe As IPHostEntry = Dns.GetHostByName(Dns.GetHostName)
            Dim dirIP As String = iphe.AddressList(0).ToString()

            auditoria.InsertarTabla("Zona", numcodigo, descripcion, 0, 0, 1, dirIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarZona")
            Catch exRollback As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The keys of the company's zones. The same DataTable instance is returned on every call.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "SELECT CODZONA FROM ZONA WHERE CODEMPRESA = @CODEMPRESA"
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", codigo)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "SELECT CODCIUDAD AS CIUDAD, RTRIM(NUMZONA) AS NUMZONA, RTRIM(DESZONA) AS DESZONA FROM ZONA WHERE CODZONA = @CODZONA"
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODZONA", codigo)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' The company's cities for the zone's combo, by name.
    ''' </summary>
    Function CargarCombo(ByVal codempresa As Long) As DataTable
        dtCiudad.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "SELECT CODCIUDAD AS CODIGO, RTRIM(DESCIUDAD) AS DESCRIPCION FROM CIUDAD WHERE CODEMPRESA = @CODEMPRESA ORDER BY DESCRIPCION"
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", codempresa)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCiudad)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtCiudad
    End Function

End Class

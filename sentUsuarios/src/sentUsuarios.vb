''' <summary>
''' The users of the system and the modules they can open.
''' </summary>
Public Class sentUsuarios

    Dim ser As New BD.ABD

    Private sqlc As New SqlClient.SqlConnection
    Private cmd As New SqlClient.SqlCommand
    Private da As SqlClient.SqlDataAdapter

    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")

    ''' <summary>
    ''' Registers the module under the system for the company when it is not there yet, and gives
    ''' the user every right on it when the user has none. Returns False on any error.
    ''' </summary>
    Public Function InsertarModulos(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codSistema As Long, ByVal modulo As String) As Boolean
        ser.Abrir(sqlc)
        Dim myTrans As SqlClient.SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarModulos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.CommandText = "DECLARE @CODMODULO AS NUMERIC(18) " & _
                "SET @CODMODULO = (SELECT MAX(CODMODULO) FROM MODULOS WHERE DESMODULO = @DESMODULO AND CODSISTEMAS = @CODSISTEMAS AND CODEMPRESA = @CODEMPRESA) " & _
                "IF @CODMODULO IS NULL " & _
                "BEGIN " & _
                "SET @CODMODULO = (SELECT ISNULL(MAX(CODMODULO), 0) + 1 FROM MODULOS WITH (UPDLOCK, HOLDLOCK)) " & _
                "INSERT INTO MODULOS(CODMODULO, DESMODULO, CODSISTEMAS, CODEMPRESA) VALUES(@CODMODULO, @DESMODULO, @CODSISTEMAS, @CODEMPRESA) " & _
                "END " & _
                "IF NOT EXISTS(SELECT * FROM MODULOUSUARIO WHERE CODMODULO = @CODMODULO AND CODUSUARIO = @CODUSUARIO AND CODEMPRESA = @CODEMPRESA) " & _
                "INSERT INTO MODULOUSUARIO(CODMODULO, CODUSUARIO, CODSISTEMAS, CODEMPRESA, [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT], LIMITECREDITO, [DESC], VENCIDAS, ANULAR) " & _
                "VALUES(@CODMODULO, @CODUSUARIO, @CODSISTEMAS, @CODEMPRESA, 1, 1, 1, 1, 1, 1, 1, 1, 1)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMODULO", modulo)
            cmd.Parameters.AddWithValue("@CODSISTEMAS", codSistema)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarModulos")
            Catch
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function ModificarContraseña(ByVal codigo As Long, ByVal usuario As String, ByVal contraseña As String, ByVal nivel As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Ejecutar("UPDATE USUARIO SET DESUSUARIO = @DESUSUARIO, PASSUSUARIO = @PASSUSUARIO, NIVELCUENTA = @NIVELCUENTA " & _
                        "WHERE CODUSUARIO = @CODIGO AND CODEMPRESA = @CODEMPRESA",
                        New SqlClient.SqlParameter("@DESUSUARIO", usuario), New SqlClient.SqlParameter("@PASSUSUARIO", contraseña),
                        New SqlClient.SqlParameter("@NIVELCUENTA", nivel), New SqlClient.SqlParameter("@CODIGO", codigo),
                        New SqlClient.SqlParameter("@CODEMPRESA", codEmpresa))
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal codEmpresa As Long) As Boolean
        Return Ejecutar("DELETE FROM USUARIO WHERE CODUSUARIO = @CODIGO AND CODEMPRESA = @CODEMPRESA",
                        New SqlClient.SqlParameter("@CODIGO", codigo), New SqlClient.SqlParameter("@CODEMPRESA", codEmpresa))
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Llenar(dtCodigo, "SELECT CODUSUARIO FROM USUARIO WHERE CODEMPRESA = @CODIGO ORDER BY CODUSUARIO", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return Llenar(dtDescripcion, "SELECT RTRIM(DESUSUARIO) AS DESUSUARIO, RTRIM(PASSUSUARIO) AS PASSUSUARIO, NIVELCUENTA FROM USUARIO WHERE CODUSUARIO = @CODIGO", codigo)
    End Function

    Private Function Ejecutar(ByVal sql As String, ByVal ParamArray parametros() As SqlClient.SqlParameter) As Boolean
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddRange(parametros)
            Return cmd.ExecuteNonQuery() > 0
        Catch ex As Exception
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The same table is returned on every call and cleared first; a failed query returns it empty.
    ''' </summary>
    Private Function Llenar(ByVal tabla As DataTable, ByVal sql As String, ByVal codigo As Long) As DataTable
        tabla.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(tabla)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return tabla
    End Function

End Class

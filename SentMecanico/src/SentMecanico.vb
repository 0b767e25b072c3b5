''' <summary>
''' Stores, changes and deletes rows of the MECANICO table, and writes an audit row for each change
''' through the same command and transaction. Insertar, Modificar and Eliminar follow the same
''' steps. Each opens the shared connection, begins a named transaction, runs one statement, and
''' passes the still-enlisted command to auditoria.InsertarTabla with an insert, update or delete
''' flag. It then commits both rows together, or tries to roll back and returns False. The two query
''' methods refill DataTables held by the class and rethrow failures. All methods share one
''' connection, command and transaction field, so calls on one instance must not overlap.
''' </summary>
Public Class SentMecanico

#Region "DECLARACION DE VARIABLES"

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria

    Dim ser As New BD.ABD

    ''' <summary>
    ''' Every method reuses this connection and command. Each one opens the connection through ser
    ''' and closes it in its Finally block.
    ''' </summary>
    Private sqlc As New SqlClient.SqlConnection
    Private cmd As New SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction

    Private sql As String

    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter

#End Region

#Region "OPERACIONES CRUD"

    Public Function Insertar(ByVal codigo As String, ByVal codcargo As Long, ByVal descripcion As String, ByVal telefonos As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMecanico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The next code is MAX + 1. UPDLOCK with HOLDLOCK keeps the lock until commit, so two
            ' concurrent inserts cannot read the same maximum. An empty table gives ISNULL(NULL,
            ' 0) + 1 = 1, and a maximum of 41 gives 42. The numeric Long arguments are
            ' concatenated, while the text values go in as parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODMECANICO), 0) + 1 FROM MECANICO WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO MECANICO(CODMECANICO,NUMMECANICO,CODCARGO,NOMBRE,TELEFONOS, CODUSUARIO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMMECANICO," & codcargo & ",@NOMBRE, @TELEFONOS," & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            ' cmd is shared, so parameters left by an earlier call are removed before these are
            ' added.
            cmd.Parameters.Clear()
            ' A Nothing argument is stored as an empty string.
            cmd.Parameters.AddWithValue("@NUMMECANICO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@TELEFONOS", If(telefonos, ""))
            cmd.ExecuteNonQuery()
            ' cmd is still bound to myTrans when it is handed to the audit call, so the audit row
            ' commits or rolls back together with the mechanic row.
            cmd.Parameters.Clear()

            'auditoria
            Dim mac = GetMacAddress()
            Dim Host As String = System.Net.Dns.GetHostName()
            Dim IPHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(Host)
            ' The IP is the first address the host name resolves to. If the list is empty, this
            ' line throws and the insert is rolled back.
            Dim IP As String = IPHost.AddressList(0).ToString
            ' Flags 1, 0, 0 mark an insert; Modificar passes 0, 1, 0 and Eliminar 0, 0, 1. The
            ' audit row records the caller's number, not the generated CODMECANICO.
            auditoria.InsertarTabla("Mecanico", codigo, descripcion, 1, 0, 0, IP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rollback is called by the name given to BeginTransaction. If the rollback itself
                ' fails, the method still returns False.
                myTrans.Rollback("InsertarMecanico")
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

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal telefonos As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMecanico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the name, phones, user and timestamp change. NUMMECANICO, CODCARGO and
            ' CODEMPRESA keep their stored values. If no row matches codigo, the commit still
            ' happens and the method returns True.
            sql = "UPDATE MECANICO SET NOMBRE = @NOMBRE," & _
            "TELEFONOS = @TELEFONOS, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
            "WHERE CODMECANICO = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NOMBRE", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@TELEFONOS", If(telefonos, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'auditoria
            Dim mac = GetMacAddress()
            Dim sHost As String = System.Net.Dns.GetHostName()
            Dim IPHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(sHost)
            Dim sIP As String = IPHost.AddressList(0).ToString
            auditoria.InsertarTabla("MECANICO", numcodigo, descripcion, 0, 1, 0, sIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMecanico")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar, the message is shown after the rollback attempt.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns the MAC of the first IP-enabled adapter that reports one, in the order WMI
    ''' enumerates them, or an empty string if none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim q As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using searcher As New System.Management.ManagementObjectSearcher(q)
            Using moc As System.Management.ManagementObjectCollection = searcher.Get()
                Dim mo As System.Management.ManagementObject
                For Each mo In moc
                    Dim macAddress As String = CType(mo("MacAddress"), String)
                    If macAddress IsNot Nothing Then
                        Return macAddress
                    End If
                Next mo
            End Using
        End Using
        Return ""
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMecanico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The statement takes no parameters, and codigo is a Long, so the concatenation yields
            ' only a number.
            sql = "DELETE FROM MECANICO WHERE CODMECANICO = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'auditoria
            Dim mac = GetMacAddress()
            Dim sHost As String = System.Net.Dns.GetHostName()
            Dim IPHost As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(sHost)
            Dim sIP As String = IPHost.AddressList(0).ToString
            auditoria.InsertarTabla("Mecanico", numcodigo, descripcion, 0, 0, 1, sIP, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMecanico")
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

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' The same DataTable instance is returned on every call and cleared first. A table
        ' returned earlier changes with each call, and a failed query throws to the caller.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The argument is a company code here, so the table holds the CODMECANICO of every
        ' mechanic in that company.
        sql = "SELECT CODMECANICO FROM MECANICO WHERE CODEMPRESA = " & codigo & ""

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

        ' Like dtCodigo, this table is shared across calls and emptied before each fill.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' RTRIM strips trailing padding from the text columns. Because of the inner join, a
        ' mechanic whose CODCARGO has no matching CARGO row returns no rows at all.
        sql = "SELECT RTRIM(M.NUMMECANICO) AS NUMMECANICO, M.CODCARGO AS CODCARGO ,RTRIM(C.NUMCARGO) AS NUMCARGO , " & _
        "RTRIM(C.DESCARGO) AS DESCARGO , RTRIM(M.NOMBRE) AS NOMBRE , RTRIM(M.TELEFONOS) AS TELEFONOS " & _
        " FROM MECANICO M " & _
        " INNER JOIN CARGO C ON C.CODCARGO = M.CODCARGO" & _
        " WHERE CODMECANICO = " & codigo & ""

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

#End Region

End Class

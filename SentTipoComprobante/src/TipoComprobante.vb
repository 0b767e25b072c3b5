''' <summary>
''' Keeps the TIPOCOMPROBANTE table: it inserts, updates and deletes rows, and reads either the
''' codes of one empresa or one row joined with its account from PLANCUENTAS. Each write opens the
''' shared connection through ser.Abrir and starts a named transaction. It runs its statement, then
''' hands the same command to auditoria so the audit row joins that transaction. It commits and
''' returns True, or rolls back and returns False. Every method uses the class-level connection,
''' command, adapter and DataTables, so one instance should run one operation at a time. Every path
''' closes the connection through ser.Cerrar in Finally.
''' </summary>
Public Class TipoComprobante

    '****** INSTANCIA DE CLASES ********
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    '******* INSTANCIA DE BASE DE DATOS ********
    Dim ser As New BD.ABD

    '******* VARIABLES PARA LA TRANSACCION ********
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Both tables live as long as the instance: each read clears and refills the same object, so a
    ''' caller holding an earlier result sees it change.
    ''' </summary>
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' One command serves every method and is also passed to auditoria, which is how the audit
    ''' insert runs on the open connection and transaction.
    ''' </summary>
    Dim cmd As New SqlClient.SqlCommand
    Dim sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Set anew by each write method just after the connection opens; the Catch blocks roll back
    ''' through it.
    ''' </summary>
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Rebuilt on every read around the shared command.
    ''' </summary>
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' Receives each flag as a string; codigo becomes NUMTIPOCOMPRO, while the key CODCOMPROBANTE
    ''' is computed in SQL.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal compras As String, ByVal ventas As String, ByVal cobros As String, ByVal pagos As String, ByVal inventario As String, ByVal conventa As String, ByVal concompra As String, ByVal NCredito As String, ByVal NDebito As String, ByVal otros As String, ByVal codplancuenta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoComprobante")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Val gives 0 for "", "0" or text without a leading number, so the account is stored as
        ' NULL; for example "" becomes NULL and "12" stays "12". The "NULL" text is only a marker,
        ' turned into DBNull further down.
        If Val(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        ' The string is compared as a number, so a flag of "-1" is stored as "1"; any other value
        ' passes unchanged. The same applies to each flag below, but conventa and concompra are
        ' left as received.
        If compras = -1 Then
            compras = 1
        End If
        If ventas = -1 Then
            ventas = 1
        End If
        If cobros = -1 Then
            cobros = 1
        End If
        If pagos = -1 Then
            pagos = 1
        End If
        If inventario = -1 Then
            inventario = 1
        End If
        If NCredito = -1 Then
            NCredito = 1
        End If
        If NDebito = -1 Then
            NDebito = 1
        End If
        If otros = -1 Then
            otros = 1
        End If

        Try
            sql = ""
            ' The new key is the highest CODCOMPROBANTE plus one, or 1 on an empty table; for
            ' example 7 gives 8. UPDLOCK with HOLDLOCK keeps that range locked until commit, so
            ' two concurrent inserts cannot take the same number.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                "SET @CODIGO = (SELECT ISNULL(MAX(CODCOMPROBANTE), 0) + 1 FROM TIPOCOMPROBANTE WITH (UPDLOCK, HOLDLOCK)) " & _
                "INSERT INTO TIPOCOMPROBANTE(CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, COMPRAS, VENTAS, " & _
                            "COBROS, PAGOS, INVENTARIO, CONVENTAS, CONCOMPRAS, NCREDITO, NDEBITO, OTROS, " & _
                            "CODPLANCUENTA, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                "VALUES(@CODIGO, @NUMTIPOCOMPRO, @DESCOMPROBANTE, @COMPRAS, @VENTAS, " & _
                "@COBROS, @PAGOS, @INVENTARIO, @CONVENTAS, @CONCOMPRAS, " & _
                "@NCREDITO, @NDEBITO, @OTROS, @CODPLANCUENTA, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing for codigo or descripcion is sent as an empty string rather than NULL.
            cmd.Parameters.AddWithValue("@NUMTIPOCOMPRO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCOMPROBANTE", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@COMPRAS", compras)
            cmd.Parameters.AddWithValue("@VENTAS", ventas)
            cmd.Parameters.AddWithValue("@COBROS", cobros)
            cmd.Parameters.AddWithValue("@PAGOS", pagos)
            cmd.Parameters.AddWithValue("@INVENTARIO", inventario)
            cmd.Parameters.AddWithValue("@CONVENTAS", conventa)
            cmd.Parameters.AddWithValue("@CONCOMPRAS", concompra)
            cmd.Parameters.AddWithValue("@NCREDITO", NCredito)
            cmd.Parameters.AddWithValue("@NDEBITO", NDebito)
            cmd.Parameters.AddWithValue("@OTROS", otros)
            ' Maps the marker set above to a real database NULL.
            If codplancuenta = "NULL" Then
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", codplancuenta)
            End If
            cmd.ExecuteNonQuery()
            ' Clears the parameters before the command is reused for the audit insert.
            cmd.Parameters.Clear()

            '************* AUDITORIA *************
            Dim mac As String = GetMacAddress()
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()

            ' The audit IP is the first address returned for the local host name; an empty list
            ' throws inside the Try and rolls back the insert.
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ipa As String = iphe.AddressList(0).ToString()

            ' The 1, 0, 0 triple marks an insert; Modificar sends 0, 1, 0 and Eliminar 0, 0, 1.
            auditoria.InsertarTabla("Tipo de Comprobante", codigo, descripcion, 1, 0, 0, ipa, mac, codUsuario, codEmpresa, cmd)
            '*************************************

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The message box appears before the rollback here, so the transaction and its locks
            ' stay open until the user closes it.
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given at BeginTransaction; if that fails too, both paths
                ' out of the inner Catch still return False.
                myTrans.Rollback("InsertarTipoComprobante")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every return path, including the early returns inside the Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo is the CODCOMPROBANTE key for the WHERE; numcodigo only goes to the audit.
    ''' NUMTIPOCOMPRO and CODEMPRESA are never changed here.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal compras As String, ByVal ventas As String, ByVal cobros As String, ByVal pagos As String, ByVal inventario As String, ByVal conventa As String, ByVal concompra As String, ByVal NCredito As String, ByVal NDebito As String, ByVal otros As String, ByVal codplancuenta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTipoComprobante")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Same account and flag normalization as in Insertar, so both methods store the same
        ' values.
        If Val(codplancuenta) = 0 Then
            codplancuenta = "NULL"
        End If

        If compras = -1 Then
            compras = 1
        End If
        If ventas = -1 Then
            ventas = 1
        End If
        If cobros = -1 Then
            cobros = 1
        End If
        If pagos = -1 Then
            pagos = 1
        End If
        If inventario = -1 Then
            inventario = 1
        End If
        If NCredito = -1 Then
            NCredito = 1
        End If
        If NDebito = -1 Then
            NDebito = 1
        End If
        If otros = -1 Then
            otros = 1
        End If

        Try
            sql = ""
            sql = "UPDATE TIPOCOMPROBANTE " & _
                "SET DESCOMPROBANTE = @DESCOMPROBANTE, COMPRAS = @COMPRAS, VENTAS = " & _
                            "@VENTAS, COBROS = @COBROS, PAGOS = @PAGOS, INVENTARIO = " & _
                            "@INVENTARIO, CONVENTAS = @CONVENTAS, CONCOMPRAS = @CONCOMPRAS, " & _
                            "NCREDITO = @NCREDITO, NDEBITO = @NDEBITO, OTROS = @OTROS, " & _
                            "CODPLANCUENTA = @CODPLANCUENTA, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
                            "WHERE CODCOMPROBANTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCOMPROBANTE", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@COMPRAS", compras)
            cmd.Parameters.AddWithValue("@VENTAS", ventas)
            cmd.Parameters.AddWithValue("@COBROS", cobros)
            cmd.Parameters.AddWithValue("@PAGOS", pagos)
            cmd.Parameters.AddWithValue("@INVENTARIO", inventario)
            cmd.Parameters.AddWithValue("@CONVENTAS", conventa)
            cmd.Parameters.AddWithValue("@CONCOMPRAS", concompra)
            cmd.Parameters.AddWithValue("@NCREDITO", NCredito)
            cmd.Parameters.AddWithValue("@NDEBITO", NDebito)
            cmd.Parameters.AddWithValue("@OTROS", otros)
            If codplancuenta = "NULL" Then
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@CODPLANCUENTA", codplancuenta)
            End If
            ' The affected row count is not checked: if no row has that key, nothing changes, yet
            ' the audit row is still written and True is returned.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            '************* AUDITORIA *************
            Dim mac As String = GetMacAddress()
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()

            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ipa As String = iphe.AddressList(0).ToString()

            ' The audit uses the visible number numcodigo, not the internal key.
            auditoria.InsertarTabla("Tipo de Comprobante", numcodigo, descripcion, 0, 1, 0, ipa, mac, codUsuario, codEmpresa, cmd)
            '*************************************

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' In this method the rollback runs before the message box, so locks are released
                ' before the user sees it.
                myTrans.Rollback("ModificarTipoComprobante")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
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
    ''' Asks WMI for the IP-enabled adapters and returns the first non-null MacAddress, or "" when
    ''' none has one. Returning inside the Using blocks still disposes the searcher, collection and
    ''' current object.
    ''' </summary>
    Private Shared Function GetMacAddress() As String

        Dim queryString = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using seacher As New System.Management.ManagementObjectSearcher(queryString)

        Using moc As System.Management.ManagementObjectCollection = seacher.Get()

        For Each mbo As System.Management.ManagementObject In moc
            Using mbo

            Dim macAddressString As String

            macAddressString = CStr(mbo("MacAddress"))

            If Not macAddressString Is Nothing Then

                Return macAddressString
            End If

            End Using
        Next

        End Using
        End Using

        Return ""

    End Function
    ''' <summary>
    ''' Deletes by key only; like Modificar, it commits and audits even when no row matched. No
    ''' message is shown when it fails.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoComprobante")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM TIPOCOMPROBANTE " & _
                  "WHERE CODCOMPROBANTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '************* AUDITORIA *************
            Dim mac As String = GetMacAddress()
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()

            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            Dim ipa As String = iphe.AddressList(0).ToString()

            ' The audit receives the caller's number and description, since the deleted row can no
            ' longer be read.
            auditoria.InsertarTabla("Tipo de Comprobante", numcodigo, descripcion, 0, 0, 1, ipa, mac, codUsuario, codEmpresa, cmd)
            '*************************************

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTipoComprobante")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Despite the name codigo, the argument filters by CODEMPRESA, so the result holds every
    ''' comprobante key of that empresa.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Any error is swallowed, so a failed query returns the cleared, empty table instead
            ' of throwing.
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Returns the detail of one comprobante by its key. The LEFT OUTER JOIN keeps the row even
    ''' when it has no account, and ISNULL then gives CODPLANCUENTA 0 with blank number and
    ''' description. That 0, passed back to Insertar or Modificar, turns into NULL again through
    ''' Val.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, TC.COMPRAS AS COMPRAS, " & _
            "TC.VENTAS AS VENTAS, TC.COBROS AS COBROS, TC.PAGOS AS PAGOS, TC.INVENTARIO AS INVENTARIO, " & _
            "TC.CONVENTAS AS CONVENTAS, TC.CONCOMPRAS AS CONCOMPRAS, TC.NCREDITO AS NCREDITO, " & _
            "TC.NDEBITO AS NDEBITO, TC.OTROS AS OTROS, ISNULL(C.CODPLANCUENTA, 0) AS CODPLANCUENTA, " & _
            "ISNULL(RTRIM(C.NUMPLANCUENTA), ' ') AS NUMPLANCUENTA, " & _
            "ISNULL(RTRIM(C.DESPLANCUENTA), ' ') AS DESPLANCUENTA " & _
            "FROM TIPOCOMPROBANTE TC " & _
            "LEFT OUTER JOIN PLANCUENTAS C " & _
            "ON TC.CODPLANCUENTA = C.CODPLANCUENTA " & _
            "WHERE TC.CODCOMPROBANTE = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Only the rows were cleared, so the table keeps its columns from earlier calls;
            ' errors leave it empty, as in DsRecorrerCodigo.
            da.Fill(dtDescripcion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class

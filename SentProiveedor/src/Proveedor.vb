' Provides SQL Server data access for supplier (PROVEEDOR) records: inserting, updating and
' deleting a row, and reading the supplier list, one supplier's detail with its lookups, city
' choices, the highest numeric supplier number and contacts. Every method uses the same
' instance-level connection, command, reader, adapter and DataTable fields, opening and closing
' the connection through ser around each call, so overlapping calls on one instance would share
' that state. Each write method runs its statement and then an audit record through auditoria on
' the same command and transaction, and commits only after both succeed. Read methods clear and
' refill a table field and return that same object, so a table returned earlier changes on the
' next call.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion
Imports VelneLin.Auditoria
Imports System.Net
Imports System.Management

Public Class Proveedor

    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives the command that is already bound to the open transaction, so its audit write is
    ''' committed or rolled back together with the supplier change.
    ''' </summary>
    Private auditoria As New VelneLin.Auditoria

    ''' <summary>
    ''' ser opens sqlc at the start of each method and closes it in the Finally blocks.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String

    ''' <summary>
    ''' These tables are cleared and refilled on every call and returned by reference, not copied.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtZona As New DataTable("ZONA")

    ''' <summary>
    ''' Used only by UltimoNumero, and closed in that method's Finally.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim dtContacto As New DataTable("CONTACTO")

    ''' <summary>
    ''' The command and connection are created once here and reused by every method. The connection
    ''' is opened through ser.Abrir inside each method.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Inserts a supplier, writes an insert audit row and returns True after commit. It returns
    ''' False after any failure.
    ''' </summary>
    Public Function Insertar(ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal timbrado As String, ByVal validez As String, ByVal exento As Integer) As Boolean

        ' Val reads the leading number, so "", Nothing or "abc" give 0. Those codes become the
        ' "NULL" marker, which ValorNumero turns into DBNull. For example, codciudad "12" stays
        ' "12" and "" is stored as NULL.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If
        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If
        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If
        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If

        ' A VB True converted to Integer is -1, so a checked flag is stored as 1. 0 stays 0 and
        ' other values pass through unchanged.
        If exento = -1 Then
            exento = 1
        End If

        ser.Abrir(sqlc)
        ' The transaction is named so the Catch block can roll it back by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim nombrePC As String
            Dim ip As String
            Dim oIpHost As IPHostEntry
            Dim dns As System.Net.Dns
            Dim macAddress As String
            sql = ""
            ' The new CODPROVEEDOR is MAX + 1, or 1 on an empty table. UPDLOCK with HOLDLOCK keeps
            ' the range locked until commit, so a second inserting transaction waits instead of
            ' reading the same maximum.
            sql = "DECLARE @CODIGO AS NUMERIC(18)" & _
                                                  " SET @CODIGO = (SELECT ISNULL(MAX(CODPROVEEDOR), 0) + 1 FROM PROVEEDOR WITH (UPDLOCK, HOLDLOCK))" & _
                                                  " INSERT INTO PROVEEDOR(CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, NUMCEDULA, RUC, DIRECCION, CODZONA, CODCIUDAD, TELEFONO, CELULAR, FAX, EMAIL, WEB, CODPLANCUENTA, OBSERVACION, CODCOMPROBANTE,CODCONDICION,CODPLANCUENTACHEQUE, PLAZOENTREGA,CANTIDADDIAS, BENEFICIARIO, CODUSUARIO, CODEMPRESA, FECGRA ,NROTIMBRADO,VALIDEZ,EXENTO)" & _
                                                  " VALUES(@CODIGO, @NUMPROVEEDOR, @NOMBRE, @APELLIDO, @NUMCEDULA, @RUC, @DIRECCION, @CODZONA, @CODCIUDAD" & _
                                                  " ,  @TELEFONO, @CELULAR, @FAX, @EMAIL, @WEB, @CODPLANCUENTA, @OBSERVACION, "
            ' Zero codes are written as a literal NULL. Other codes are embedded as numbers, in
            ' the position the INSERT column list expects: CODCOMPROBANTE first, then
            ' CODCONDICION.
            If codcomprobante = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcomprobante & ", "
            End If
            If codcondicion = 0 Then
                sql = sql & "NULL, "
            Else
                sql = sql & " " & codcondicion & ", "
            End If
            sql = sql & " @CODPLANCUENTACHEQUE,@PLAZOENTREGA,@CANTIDADDIAS,@BENEFICIARIO," & codUsuario & ""
            ' FECGRA comes from the server clock through GETDATE(), not from the client.
            sql = sql & ", " & codEmpresa & ",GETDATE(),@NROTIMBRADO, @VALIDEZ, " & exento & " )"

            cmd.CommandText = sql
            ' SqlClient binds parameters by name, so this order does not need to match the SQL.
            ' ValorTexto sends "" in place of Nothing.
            cmd.Parameters.AddWithValue("@NUMPROVEEDOR", ValorTexto(numproveedor))
            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            ' Plazoentrega and cantidaddias are never set to "NULL" above. They go as text, and
            ' become DBNull only if the caller passes "NULL" itself.
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", ValorTexto(timbrado))
            cmd.Parameters.AddWithValue("@VALIDEZ", ValorTexto(validez))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared so that the audit call receives the command without the
            ' insert's parameters.
            cmd.Parameters.Clear()

            macAddress = GetMacAddress()
            nombrePC = System.Net.Dns.GetHostName()
            oIpHost = System.Net.Dns.GetHostByName(nombrePC)
            ' The audit uses the first address the host name resolves to. If the list is empty,
            ' indexing throws and the insert is rolled back.
            ip = oIpHost.AddressList(0).ToString()

            ' The 1, 0, 0 flags mark an insert. Modificar passes 0, 1, 0 and Eliminar passes 0, 0,
            ' 1.
            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 1, 0, 0, ip, macAddress, codUsuario, codEmpresa, cmd)
            ' Committing after the audit means an audit failure also undoes the supplier row.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns False without showing the message below.
                myTrans.Rollback("InsertarProveedor")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on every path, including the early Returns, so the next method starts with an
            ' empty parameter list and a closed connection.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates the supplier whose CODPROVEEDOR equals codigo. The parameters follow a different
    ''' order from Insertar: plazoentrega and cantidaddias come before codcomprobante. NUMPROVEEDOR
    ''' is not in the SET list, so numproveedor only appears in the audit text.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numproveedor As String, ByVal apellido As String, ByVal nombre As String, ByVal dni As String, ByVal ruc As String, ByVal beneficiario As String, ByVal direccion As String, ByVal codciudad As String, ByVal codzona As String, ByVal telefono As String, ByVal celular As String, ByVal fax As String, ByVal mail As String, ByVal web As String, ByVal codcuenta As String, ByVal obs As String, ByVal plazoentrega As String, ByVal cantidaddias As String, ByVal codcomprobante As Long, ByVal codcondicion As Long, ByVal codcuentach As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal timbrado As String, ByVal validez As String, ByVal exento As Integer) As Boolean

        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If
        If Val(codcuentach) = 0 Then
            codcuentach = "NULL"
        End If
        If Val(codciudad) = 0 Then
            codciudad = "NULL"
        End If
        If Val(codzona) = 0 Then
            codzona = "NULL"
        End If
        If exento = -1 Then
            exento = 1
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            Dim nombrePC As String
            Dim ip As String
            Dim oIpHost As IPHostEntry
            Dim dns As System.Net.Dns
            Dim macAddress As String
            sql = ""
            sql = "UPDATE PROVEEDOR SET  NOMBRE = @NOMBRE, APELLIDO = @APELLIDO,  NUMCEDULA = @NUMCEDULA , RUC = @RUC, DIRECCION = @DIRECCION,  CODZONA = @CODZONA , CODCIUDAD = @CODCIUDAD,  TELEFONO = @TELEFONO, CELULAR = @CELULAR" & _
                  ",  FAX = @FAX, EMAIL = @EMAIL, WEB = @WEB, BENEFICIARIO = @BENEFICIARIO,  CODPLANCUENTA = @CODPLANCUENTA, OBSERVACION = @OBSERVACION, CODUSUARIO = " & codUsuario & ", "

            ' Each branch ends with a comma because more SET items follow.
            If Not codcondicion = 0 Then
                sql = sql & " CODCONDICION= " & codcondicion & " , "
            Else
                sql = sql & " CODCONDICION= NULL , "
            End If

            If Not codcomprobante = 0 Then
                sql = sql & " CODCOMPROBANTE = " & codcomprobante & " ,"
            Else
                sql = sql & " CODCOMPROBANTE = NULL,"
            End If

            ' If no row matches codigo, zero rows are updated, but the audit is still written and
            ' the method returns True.
            sql = sql & " CODPLANCUENTACHEQUE= @CODPLANCUENTACHEQUE,  PLAZOENTREGA= @PLAZOENTREGA , CANTIDADDIAS = @CANTIDADDIAS, CODEMPRESA = " & codEmpresa & ", FECGRA = GETDATE() , NROTIMBRADO = @NROTIMBRADO, VALIDEZ = @VALIDEZ, EXENTO = " & exento & "" & _
                   "  WHERE CODPROVEEDOR = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NOMBRE", ValorTexto(nombre))
            cmd.Parameters.AddWithValue("@APELLIDO", ValorTexto(apellido))
            cmd.Parameters.AddWithValue("@NUMCEDULA", ValorTexto(dni))
            cmd.Parameters.AddWithValue("@RUC", ValorTexto(ruc))
            cmd.Parameters.AddWithValue("@DIRECCION", ValorTexto(direccion))
            cmd.Parameters.AddWithValue("@CODZONA", ValorNumero(codzona))
            cmd.Parameters.AddWithValue("@CODCIUDAD", ValorNumero(codciudad))
            cmd.Parameters.AddWithValue("@TELEFONO", ValorTexto(telefono))
            cmd.Parameters.AddWithValue("@CELULAR", ValorTexto(celular))
            cmd.Parameters.AddWithValue("@FAX", ValorTexto(fax))
            cmd.Parameters.AddWithValue("@EMAIL", ValorTexto(mail))
            cmd.Parameters.AddWithValue("@WEB", ValorTexto(web))
            cmd.Parameters.AddWithValue("@BENEFICIARIO", ValorTexto(beneficiario))
            cmd.Parameters.AddWithValue("@CODPLANCUENTA", ValorNumero(codcuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", ValorTexto(obs))
            cmd.Parameters.AddWithValue("@CODPLANCUENTACHEQUE", ValorNumero(codcuentach))
            cmd.Parameters.AddWithValue("@PLAZOENTREGA", ValorNumero(plazoentrega))
            cmd.Parameters.AddWithValue("@CANTIDADDIAS", ValorNumero(cantidaddias))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", ValorTexto(timbrado))
            cmd.Parameters.AddWithValue("@VALIDEZ", ValorTexto(validez))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            macAddress = GetMacAddress()
            nombrePC = System.Net.Dns.GetHostName()
            oIpHost = System.Net.Dns.GetHostByName(nombrePC)
            ip = oIpHost.AddressList(0).ToString()

            ' The 0, 1, 0 flags mark a modification for the audit table.
            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 1, 0, ip, macAddress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProveedor")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Queries WMI for adapters with IP enabled and returns the first non-Nothing MacAddress in the
    ''' order WMI lists them. Returns "" if none has one. Using disposes the searcher and the
    ''' collection even on the early Return.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim macAddress As String
        Using searcher As New ManagementObjectSearcher(query)
            Using moc As ManagementObjectCollection = searcher.Get()
                For Each mo As ManagementObject In moc
                    macAddress = mo("MacAddress")
                    If Not macAddress Is Nothing Then
                        Return macAddress
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Deletes by CODPROVEEDOR only. Numproveedor, dni, ruc and the names are used just for the
    ''' audit text, so they must be supplied by the caller.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numproveedor As String, ByVal dni As String, ByVal ruc As String, ByVal apellido As String, ByVal nombre As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarProveedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim ip As String
            Dim oIpHost As IPHostEntry
            Dim dns As System.Net.Dns
            Dim nombrePC As String
            Dim macAddress As String
            sql = ""
            sql = "DELETE FROM PROVEEDOR WHERE CODPROVEEDOR = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            macAddress = GetMacAddress()
            nombrePC = System.Net.Dns.GetHostName()
            oIpHost = System.Net.Dns.GetHostByName(nombrePC)
            ip = oIpHost.AddressList(0).ToString()

            ' The 0, 0, 1 flags mark a deletion.
            auditoria.InsertarTabla("Proveedor", "Codigo = " & numproveedor & " DNI = " & dni & " RUC = " & ruc, apellido & " " & nombre, 0, 0, 1, ip, macAddress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarProveedor")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Modificar, a failure here returns False without showing a
            ' message.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Although the parameter is called codigo, it filters by CODEMPRESA and returns the codes of
    ''' every supplier for that company. On error, the table holds whatever Fill loaded before
    ''' failing, possibly nothing.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Return dtCodigo
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns at most one row for the supplier with this CODPROVEEDOR, or an empty table if there
    ''' is none. LEFT JOINs keep the supplier even when zone, city, accounts, voucher type or
    ''' payment condition are missing, and ISNULL turns those gaps into 0, '' or ' '.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' PLANCUENTAS is joined twice: PC for the supplier account and PCH for the cheque account.
        ' VALIDEZ is formatted with style 103 (dd/mm/yyyy). The beneficiary column is returned
        ' under the alias BENEFICARIO, so readers must use that spelling.
        sql = "SELECT P.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.NOMBRE) AS" & _
                " NOMBRE, RTRIM(P.APELLIDO) AS APELLIDO, RTRIM(P.NUMCEDULA) AS NUMCEDULA, RTRIM(P.RUC)" & _
                " AS RUC, ISNULL(RTRIM(P.DIRECCION), ' ') AS DIRECCION, RTRIM(P.TELEFONO) AS" & _
                " TELEFONO, RTRIM(P.CELULAR) AS CELULAR, RTRIM(P.FAX) AS FAX, ISNULL(RTRIM(P.EMAIL)," & _
                " ' ') AS EMAIL, ISNULL(RTRIM(P.BENEFICIARIO),'') AS BENEFICARIO , ISNULL(RTRIM(P.WEB), ' ') AS WEB," & _
                " ISNULL(C.CODCIUDAD,0) AS CODCIUDAD, ISNULL(Z.CODZONA, 0) AS CODZONA," & _
                " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, ISNULL(RTRIM(Z.DESZONA), '')" & _
                " AS DESZONA, ISNULL(PC.CODPLANCUENTA, 0) AS CUENTAPROVEEDOR," & _
                " ISNULL(RTRIM(PC.NUMPLANCUENTA), ' ') AS NUMCUENTAPROVEEDOR," & _
                " ISNULL(RTRIM(PC.DESPLANCUENTA), ' ') AS DESCUENTAPROVEEDOR," & _
                " ISNULL(TC.CODCOMPROBANTE, 0) AS CODCOMPROBANTE," & _
                " ISNULL(RTRIM(TC.NUMTIPOCOMPRO), ' ') AS NUMCOMPROBANTE," & _
                " ISNULL(RTRIM(TC.DESCOMPROBANTE), ' ') AS DESCOMPROBANTE," & _
                " ISNULL(CC.CODCONDICION, 0) AS CODCONDICION, ISNULL(RTRIM(CC.NUMCONDICION)," & _
                " ' ') AS NUMCONDICION, ISNULL(RTRIM(CC.DESCONDICION), ' ') AS DESCONDICION," & _
                " ISNULL(PCH.CODPLANCUENTA, 0) AS CUENTACHEQUE," & _
                " ISNULL(RTRIM(PCH.NUMPLANCUENTA), ' ') AS NUMCUENTACHEQUE," & _
                " ISNULL(RTRIM(PCH.DESPLANCUENTA), ' ') AS DESCUENTACHEQUE," & _
                " RTRIM(P.OBSERVACION) AS OBSERVACION, P.CANTIDADDIAS ,P.PLAZOENTREGA ," & _
                "ISNULL(RTRIM(P.NROTIMBRADO),'') AS TIMBRADO , ISNULL(CONVERT(VARCHAR(10), P.VALIDEZ,103),'') AS VALIDEZ , ISNULL(P.EXENTO,0) AS EXENTO" & _
                " FROM PROVEEDOR P LEFT OUTER JOIN ZONA Z ON P.CODZONA = Z.CODZONA" & _
                " LEFT OUTER JOIN CIUDAD C ON P.CODCIUDAD = C.CODCIUDAD" & _
                " LEFT OUTER JOIN PLANCUENTAS PC ON P.CODPLANCUENTA = PC.CODPLANCUENTA" & _
                " LEFT OUTER JOIN PLANCUENTAS PCH ON P.CODPLANCUENTACHEQUE = PCH.CODPLANCUENTA" & _
                " LEFT OUTER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE" & _
                " LEFT OUTER JOIN CONDICIONPAGO CC ON P.CODCONDICION = CC.CODCONDICION" & _
                " WHERE P.CODPROVEEDOR = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return dtDescripcion
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists the company's cities as "city / zone / department / country", with CODIGO holding the
    ''' city code, ordered by city name. The INNER JOINs drop any city whose zone has no department
    ''' or country. Errors are swallowed, and the table is returned as filled.
    ''' </summary>
    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT (RTRIM(C.DESCIUDAD)+' / '+RTRIM(Z.DESZONA)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(P.DESPAIS)) AS DESCRIPCION, " & _
              " C.CODCIUDAD AS CODIGO " & _
              " FROM ZONA Z " & _
              " INNER JOIN DEPARTAMENTO D ON Z.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              " INNER JOIN CIUDAD C ON Z.CODZONA = C.CODZONA " & _
              " WHERE Z.CODEMPRESA = " & codEmpresa & _
              "  ORDER BY C.DESCIUDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtZona)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    ''' <summary>
    ''' Returns the highest NUMPROVEEDOR that is numeric within the company, converted to a string.
    ''' For example, "0007", "12" and "A3" give "12", and a company with no numeric numbers gives
    ''' "0".
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)
        Dim ultimo As Long
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))), 0) AS ULTIMO FROM PROVEEDOR" & _
                " WHERE ISNUMERIC(NUMPROVEEDOR) = 1 AND CODEMPRESA = " & codEmpresa & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The aggregate produces a single row, so the loop reads one value. On error, ultimo
            ' keeps its default of 0.
            While dr.Read = True
                ultimo = dr("ULTIMO")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not dr Is Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        Return ultimo
    End Function

    ''' <summary>
    ''' Returns the contacts of one supplier within the company, with their job title (cargo),
    ''' ordered by name. The comma join acts as an inner join, so contacts whose CODCARGO has no
    ''' matching CARGOCONTACTO row are left out.
    ''' </summary>
    Public Function CargoContacto(ByVal codproveedor As Long, ByVal codempresa As Long) As DataTable
        dtContacto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(N.NUMCONTACTO,'') AS CODIGO, ISNULL(N.DESNOMBRECONTACTO,'') AS NOMBRE" & _
              ", ISNULL(CA.DESCARGO,'') AS CARGO FROM NOMBRECONTACTO N,CARGOCONTACTO CA WHERE N.CODEMPRESA = " & codempresa & " AND N.CODCARGO = CA.CODCARGO AND N.CODPROVEEDOR = " & codproveedor & _
            " ORDER BY N.DESNOMBRECONTACTO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtContacto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtContacto
    End Function

    ''' <summary>
    ''' Replaces Nothing with "" because a parameter whose value is Nothing is not sent, and the
    ''' statement would then fail for a missing parameter.
    ''' </summary>
    Private Shared Function ValorTexto(ByVal valor As String) As Object
        If valor Is Nothing Then
            Return ""
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Turns the "NULL" marker set in Insertar and Modificar into DBNull. Any other value goes
    ''' through ValorTexto, so "15" is sent as text for SQL Server to convert and Nothing becomes
    ''' "".
    ''' </summary>
    Private Shared Function ValorNumero(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return ValorTexto(valor)
    End Function
End Class

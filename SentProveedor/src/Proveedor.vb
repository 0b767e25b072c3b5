''' <summary>
''' Keeps supplier rows of table PROVEEDOR: Insertar, Modificar and Eliminar write one row and then
''' record an audit entry through auditoria.InsertarTabla, tagged with this machine's IP and MAC
''' address, while the other functions read key lists, one supplier's details, the zone picker and
''' the highest numeric supplier number. Every method opens its own connection with ser.Abrir and
''' hands it back to ser.Cerrar, but keeps the connection, command, adapter, reader and results in
''' shared instance fields, so overlapping calls on one instance overwrite each other's state. The
''' write methods report failure through their return value (0 or False), while dtZona and
''' UltimoNumero show the exception in a message box.
''' </summary>
Public Class Proveedor
    ''' <summary>
    ''' Holds the text of the statement most recently built by any method.
    ''' </summary>
    Private sql As String
    Private ser As New BD.ABD
    ''' <summary>
    ''' Receives one audit row after each successful insert, update or delete, with flags telling
    ''' which of the three it was.
    ''' </summary>
    Private auditoria As New VelneLin.Auditoria
    ''' <summary>
    ''' Its MaximoMas1 supplies the next CODPROVEEDOR in Insertar.
    ''' </summary>
    Private max As New Funcion.Funcion
    'Declaracion de Objetos
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private dt As DataTable
    Private cnn As SqlClient.SqlConnection
    'Declaracion de fechas
    Private strFecha As String
    ''' <summary>
    ''' The es-PY culture used to parse the current time back into a Date before it is stored as
    ''' FECGRA.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As Date


    'Insertar
    Public Function Insertar(ByVal codProveedor As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numProveedor As String, ByVal Apellido As String, ByVal Nombre As String, ByVal NumCedula As String, ByVal Ruc As String, _
                                        ByVal Direccion As String, ByVal Telefono As String, ByVal Celular As String, ByVal Fax As String, ByVal Email As String, ByVal Web As String, ByVal observacion As String, _
                                        ByVal codZona As String, ByVal codCuenta As String) As Integer

        ' An account code of zero means "no account" and becomes the marker "NULL", which later
        ' turns into DBNull. CDbl runs before the Try, so empty or non-numeric text throws to the
        ' caller instead of returning 0.
        If CDbl(codCuenta) = 0 Then codCuenta = "NULL"

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        ' The new key is taken before the insert as whatever MaximoMas1 returns for CODPROVEEDOR
        ' in PROVEEDOR, and a result of 0 is mapped to 1 below.
        codProveedor = max.MaximoMas1("CODPROVEEDOR", "PROVEEDOR", cnn)
        If codProveedor = 0 Then codProveedor = 1
        'llenando la fecha con el formato
        b = Date.Parse(CStr(Now), formato)
        strFecha = CType(b, String)

        Try
            sql = ""
            ' The batch chooses the stored supplier number itself. Numeric input is tried upward
            ' until free: with '15' taken and '16' free, '16' is stored; '007' is stored as '7'.
            ' Text input, and '0', which also yields @NUMERO = 0, is kept only if no row has
            ' exactly that value. Otherwise @NUMEROPROVEEDOR becomes '' and the batch selects from
            ' NOEXISTE instead of inserting. The uniqueness check looks at all rows of PROVEEDOR,
            ' not only those of codEmpresa.
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "@CONDICION INTEGER, " & vbCrLf & _
                  "@NUMEROPROVEEDOR CHAR(10), " & vbCrLf & _
                  "@NUMERO NUMERIC(9) " & vbCrLf & _
                  "SET  @CONDICION = 10 " & vbCrLf & _
                  "SET @NUMERO = (CASE ISNUMERIC(@NUMPROV) " & vbCrLf & _
                  "WHEN 1 THEN CAST(@NUMPROV AS NUMERIC(9)) " & vbCrLf & _
                  "ELSE 0 END) " & vbCrLf & _
                  "WHILE @CONDICION = 10 " & vbCrLf & _
                  "	BEGIN " & vbCrLf & _
                  "       IF @NUMERO = 0 " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "		        SELECT @EXISTE= ISNULL(MAX(CODPROVEEDOR), 0) FROM PROVEEDOR WHERE NUMPROVEEDOR = @NUMPROV " & vbCrLf & _
                  "           END" & vbCrLf & _
                  "       ELSE " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "		        SELECT @EXISTE= ISNULL(MAX(CODPROVEEDOR), 0) FROM PROVEEDOR WHERE NUMPROVEEDOR = CAST(@NUMERO AS CHAR(10)) " & vbCrLf & _
                  "           END" & vbCrLf & _
                  "		IF @EXISTE = 0 " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "               IF @NUMERO = 0 " & vbCrLf & _
                  "                   BEGIN " & vbCrLf & _
                  "                       SET @NUMEROPROVEEDOR = @NUMPROV " & vbCrLf & _
                  "                       SET @CONDICION=20 " & vbCrLf & _
                  "                   END " & vbCrLf & _
                  "               ELSE " & vbCrLf & _
                  "                   BEGIN " & vbCrLf & _
                  "				        SET @NUMEROPROVEEDOR = @NUMERO " & vbCrLf & _
                  "				        SET @CONDICION=20 " & vbCrLf & _
                  "                   END " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "		ELSE " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "               IF @NUMERO = 0 " & vbCrLf & _
                  "                   BEGIN " & vbCrLf & _
                  "                       SET @NUMEROPROVEEDOR = '' " & vbCrLf & _
                  "                       SET @CONDICION=20 " & vbCrLf & _
                  "                   END " & vbCrLf & _
                  "               ELSE " & vbCrLf & _
                  "                   BEGIN " & vbCrLf & _
                  "				        SET @NUMERO=@NUMERO + 1 " & vbCrLf & _
                  "                   END " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "	END " & vbCrLf & _
                  "IF @NUMEROPROVEEDOR = '' " & vbCrLf & _
                  "   BEGIN " & vbCrLf & _
                  "       SELECT * FROM NOEXISTE " & vbCrLf & _
                  "   END " & vbCrLf & _
                  "ELSE " & vbCrLf & _
                  "   BEGIN " & vbCrLf & _
                    "INSERT INTO PROVEEDOR(CODPROVEEDOR, CODUSUARIO, CODEMPRESA, NUMPROVEEDOR, " & _
                    "NOMBRE, FECGRA, APELLIDO, NUMCEDULA, RUC, DIRECCION, TELEFONO, CELULAR, FAX, " & _
                    "EMAIL, WEB, CODZONA, CODPLANCUENTA, OBSERVACION) VALUES(" & _
                     codProveedor & ", " & codUsuario & ", @CODEMPRESA" & _
                     ", @NUMEROPROVEEDOR, " & _
                     "@NOMBRE,@FECGRA,@APELLIDO," & _
                     "@NUMCEDULA, " & _
                     "@RUC, @DIRECCION, @TELEFONO, " & _
                     "@CELULAR, @FAX, " & _
                     "@EMAIL, @WEB, " & _
                     "@CODZONA, @CODCUENTA, @OBSERVACION) " & vbCrLf & _
                  "   END"


            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' Each If(x, "") stores a missing (Nothing) text argument as an empty string instead
            ' of leaving the parameter without a value.
            cmd.Parameters.AddWithValue("@NUMPROV", If(numProveedor, ""))
            cmd.Parameters.AddWithValue("@CODEMPRESA", If(codEmpresa, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@FECGRA", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(Apellido, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(NumCedula, ""))
            cmd.Parameters.AddWithValue("@RUC", If(Ruc, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(Direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(Telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(Celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(Fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(Email, ""))
            cmd.Parameters.AddWithValue("@WEB", If(Web, ""))
            cmd.Parameters.AddWithValue("@CODZONA", If(codZona, ""))
            ' The "NULL" marker set earlier is sent as DBNull, so CODPLANCUENTA becomes SQL NULL;
            ' any other code is passed as its text.
            cmd.Parameters.AddWithValue("@CODCUENTA", IIf(codCuenta = "NULL", DBNull.Value, codCuenta))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            ' Any SQL error here skips the audit and lands in the Catch, returning 0.
            cmd.ExecuteNonQuery()
            ' The same command object is handed to InsertarTabla below, so its parameters are
            ' cleared first.
            cmd.Parameters.Clear()

            Dim mac, ip, nombre_Equipo As String
            Dim NombrePC As System.Net.IPHostEntry
            ' The audit gets the MAC of the first IP-enabled adapter and the first address in the
            ' host's DNS entry, whichever address family that is.
            mac = GetMacAddress()
            nombre_Equipo = System.Net.Dns.GetHostName()
            NombrePC = System.Net.Dns.GetHostByName(nombre_Equipo)
            ip = NombrePC.AddressList(0).ToString

            ' Flags 1, 0, 0 mark an insert (Modificar passes 0, 1, 0 and Eliminar 0, 0, 1).
            ' CLng(codEmpresa) throws on non-numeric text after the row is already written, and
            ' the method then returns 0.
            auditoria.InsertarTabla("Proveedor", "Ruc = " & Ruc & "", _
                                         "Apellido/Razón Social = " & Apellido & "  Nombre = " & Nombre & " ", 1, 0, 0, ip, mac, codUsuario, CLng(codEmpresa), cmd)

            Return codProveedor

        Catch ex As Exception
            ' Successful calls return a key of at least 1, so 0 alone signals failure; the
            ' exception itself is discarded.
            Return 0
        Finally
            ' Runs on success and failure alike, so the connection from ser.Abrir is always
            ' returned through ser.Cerrar.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Deletes one supplier by key and audits it with the given RUC and names. A key matching no
    ''' row still returns True and writes an audit entry; a Nothing key fails on Trim and returns
    ''' False.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String, ByVal ruc As String, ByVal nombre As String, ByVal apellido As String, ByVal codusuario As Long, ByVal codempresa As Long) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try
            sql = "DELETE FROM PROVEEDOR WHERE CODPROVEEDOR = @CODPROVEEDOR"
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' The key is passed as trimmed text, so SQL Server converts it for the comparison with
            ' CODPROVEEDOR.
            cmd.Parameters.AddWithValue("@CODPROVEEDOR", valor_de_la_clave_primaria.Trim)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac, ip, nombre_Equipo As String
            Dim NombrePC As System.Net.IPHostEntry
            mac = GetMacAddress()
            nombre_Equipo = System.Net.Dns.GetHostName()
            NombrePC = System.Net.Dns.GetHostByName(nombre_Equipo)
            ip = NombrePC.AddressList(0).ToString
            ' Flags 0, 0, 1 mark a delete in the audit table.
            auditoria.InsertarTabla("Proveedor", "Ruc = " & ruc & "", _
                                         "Apellido/Razón Social = " & apellido & "  Nombre = " & nombre & " ", 0, 0, 1, ip, mac, codusuario, codempresa, cmd)
            Return True

        Catch ex As Exception
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Asks WMI for IP-enabled adapter configurations and returns the first non-Nothing MacAddress
    ''' in the order WMI lists them, or an empty string when there is none.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim Result As String
        Dim mo As Management.ManagementObject
        Dim sQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using searcher As New System.Management.ManagementObjectSearcher(sQuery)
            Using moc As System.Management.ManagementObjectCollection = searcher.Get()
                For Each mo In moc
                    Result = mo("MacAddress")
                    If Result IsNot Nothing Then Return Result
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Rewrites the editable fields of one supplier and audits the change. NUMPROVEEDOR and
    ''' CODEMPRESA are not part of the SET list, so they keep their stored values. A key matching no
    ''' row still returns True.
    ''' </summary>
    Public Function Modificar(ByVal codProveedor As Integer, ByVal codUsuario As Integer, ByVal codEmpresa As String, ByVal numProveedor As String, ByVal Apellido As String, ByVal Nombre As String, ByVal NumCedula As String, ByVal Ruc As String, _
                                        ByVal Direccion As String, ByVal Telefono As String, ByVal Celular As String, ByVal Fax As String, ByVal Email As String, ByVal Web As String, ByVal observacion As String, _
                                        ByVal codZona As String, ByVal codCuenta As String) As Boolean
        ' Same zero-means-no-account rule as in Insertar, also thrown to the caller on non-numeric
        ' text.
        If CDbl(codCuenta) = 0 Then codCuenta = "NULL"

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        'llenando la fecha con el formato
        b = Date.Parse(CStr(Now), formato)
        strFecha = CType(b, String)

        Try

            sql = ""
            ' CODUSUARIO is written as quoted text and the key is concatenated into the WHERE
            ' clause; both come from Integer parameters.
            sql = "UPDATE PROVEEDOR SET CODUSUARIO = '" & codUsuario & "', " & _
                "NOMBRE = @NOMBRE, FECGRA = @FECGRA, APELLIDO = @APELLIDO, NUMCEDULA = @NUMCEDULA, " & _
                "RUC = @RUC, DIRECCION = @DIRECCION, TELEFONO = " & _
                 "@TELEFONO, CELULAR = @CELULAR, FAX = " & _
                 "@FAX, EMAIL = @EMAIL, WEB = " & _
                 "@WEB, OBSERVACION = @OBSERVACION, codzona = @CODZONA, CODPLANCUENTA = @CODCUENTA" & _
                  " WHERE CODPROVEEDOR = " & codProveedor & ""

            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre, ""))
            cmd.Parameters.AddWithValue("@FECGRA", If(strFecha, ""))
            cmd.Parameters.AddWithValue("@APELLIDO", If(Apellido, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(NumCedula, ""))
            cmd.Parameters.AddWithValue("@RUC", If(Ruc, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(Direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(Telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(Celular, ""))
            cmd.Parameters.AddWithValue("@FAX", If(Fax, ""))
            cmd.Parameters.AddWithValue("@EMAIL", If(Email, ""))
            cmd.Parameters.AddWithValue("@WEB", If(Web, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@CODZONA", If(codZona, ""))
            cmd.Parameters.AddWithValue("@CODCUENTA", IIf(codCuenta = "NULL", DBNull.Value, codCuenta))
            ' A failure here skips the audit and returns False.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac, ip, nombre_Equipo As String
            Dim NombrePC As System.Net.IPHostEntry
            mac = GetMacAddress()
            nombre_Equipo = System.Net.Dns.GetHostName()
            NombrePC = System.Net.Dns.GetHostByName(nombre_Equipo)
            ip = NombrePC.AddressList(0).ToString

            ' Flags 0, 1, 0 mark an update.
            auditoria.InsertarTabla("Proveedor", "Ruc = " & Ruc & "", _
                                         "Apellido/Razón Social = " & Apellido & "  Nombre = " & Nombre & " ", 0, 1, 0, ip, mac, codUsuario, CLng(codEmpresa), cmd)


            Return True

        Catch ex As Exception
            Return False
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Returns the keys of one company in ascending order, for stepping through suppliers. There is
    ''' no Try, so a Fill error reaches the caller.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT CODPROVEEDOR FROM PROVEEDOR WHERE CODEMPRESA = " & cod_empresa & " ORDER BY CODPROVEEDOR", cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns one supplier's fields with trailing blanks trimmed, plus its zone and account.
    ''' Because ZONA is joined by equality, a supplier whose CODZONA has no zone row comes back as
    ''' an empty table. The account subqueries are limited to cod_empresa; a missing account yields
    ''' CODPLANCUENTA 0 and empty NUMPLANCUENTA and DESPLANCUENTA.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        da = New SqlClient.SqlDataAdapter("SELECT P.CODUSUARIO, RTRIM(P.NOMBRE) AS NOMBRE, RTRIM(P.APELLIDO) AS APELLIDO, " & _
        "RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, P.FECGRA, RTRIM(P.NUMCEDULA) AS NUMCEDULA, " & _
                     "RTRIM(P.RUC) AS RUC, RTRIM(P.DIRECCION) AS DIRECCION, RTRIM(P.TELEFONO)AS TELEFONO, RTRIM(P.CELULAR) AS CELULAR, RTRIM(P.FAX) AS FAX, " & _
                     "RTRIM(P.EMAIL) AS EMAIL, RTRIM(P.WEB) AS WEB, RTRIM(P.OBSERVACION) AS OBSERVACION, RTRIM(P.CODZONA) AS CODZONA, RTRIM(Z.NUMZONA) AS NUMZONA, " & _
                     "RTRIM(Z.DESZONA) AS DESZONA,isnull(P.CODPLANCUENTA,0) as CODPLANCUENTA, " & _
                     "isnull((Select rtrim(PLA.NUMPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = P.CODPLANCUENTA and PLA.CODEMPRESA = " & cod_empresa & "), '') as NUMPLANCUENTA, " & _
                     "isnull((Select rtrim(PLA.DESPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = P.CODPLANCUENTA and PLA.CODEMPRESA = " & cod_empresa & "), '') as DESPLANCUENTA FROM PROVEEDOR P, ZONA Z WHERE P.CODPROVEEDOR = " & codigo_de_busqueda & " AND P.CODEMPRESA = " & cod_empresa & " AND P.CODZONA = Z.CODZONA", cnn)

        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns every CODPROVEEDOR in the table, across all companies and in no stated order.
    ''' </summary>
    Public Function Dsstock1() As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT CODPROVEEDOR FROM PROVEEDOR", cnn)
        Dim Ds As New DataSet
        da.Fill(Ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return Ds
    End Function


    ''' <summary>
    ''' Builds the zone picker list: DESCRIPCION reads "zone / country / department / city" and
    ''' CODIGO is the zone key, sorted by zone name. The inner joins leave out zones without a
    ''' matching city, department or country.
    ''' </summary>
    Public Function dtZona(ByVal codEmpresa As Long) As DataTable
        dt = New DataTable("ZONA")
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT (RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+" & _
              "RTRIM(C.DESCIUDAD)) AS DESCRIPCION, " & _
              "Z.CODZONA AS CODIGO FROM ZONA Z " & _
              "INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD " & _
              "INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO  " & _
              "INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              "WHERE Z.CODEMPRESA = " & codEmpresa & " ORDER BY Z.DESZONA"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' On error the message is shown and the table returned holds whatever Fill loaded
            ' before failing, possibly nothing.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the largest numeric NUMPROVEEDOR of one company as text, for example "12" from '7',
    ''' '12' and 'A3'. ISNULL makes it "0" when there is none. After an error it shows the message
    ''' and returns Nothing.
    ''' </summary>
    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL(MAX(CAST(NUMPROVEEDOR AS NUMERIC(10))),0) AS ULTIMO FROM PROVEEDOR " & _
        "WHERE ISNUMERIC(NUMPROVEEDOR) = 1 AND CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            ' The aggregate query yields exactly one row, so the loop body runs once.
            While dr.Read
                UltimoNumero = CStr(dr("ULTIMO"))
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The reader is closed before the connection is handed back.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try

    End Function


End Class

' Records stock adjustments in SQL Server: it inserts an adjustment header with its detail lines,
' deletes one, or rewrites one, and moves the per-branch quantity in PRODUCTOSUCURSAL up or down
' according to the adjustment type. Each write runs in one transaction on the shared connection,
' and Insertar and Eliminar pass that same command to the audit call, so the audit row commits or
' rolls back with the data. Every method shares the one connection and command and the sql, reader
' and adapter fields, so one instance must not serve two calls at once. Each call opens and closes
' the connection through ser. The read methods refill the same DataTable fields on each call and
' return them.
Imports System.Data.SqlClient
Imports System.Management
Public Class Ajustes

    ''' <summary>
    ''' Supplies the descriptions of branch, voucher type and currency that go into the audit text.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Writes the audit movement, using whichever command it is handed, so the caller decides the
    ''' transaction.
    ''' </summary>
    Dim auditoria As New VelneLin.Auditoria
    ''' <summary>
    ''' Opens and closes sqlc at the start and end of every public method.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection, command and transaction are shared by all methods, so parameters and
    ''' CommandText left over from one step are still present in the next unless cleared.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Scratch strings that hold the raw quantity and cost text of the current detail row while it
    ''' is converted to a number.
    ''' </summary>
    Dim cantidad, costopromedio, costo As String
    ''' <summary>
    ''' Cached result tables: each read method clears the rows of its own table and refills it, so a
    ''' caller holding an earlier result sees it change.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")

    ''' <summary>
    ''' Creates the shared command and connection once; they are attached to each other and opened
    ''' only inside each method.
    ''' </summary>
    Public Sub New()

        cmd = New SqlCommand
        sqlc = New SqlConnection

    End Sub

    ''' <summary>
    ''' Saves a new adjustment and applies it to branch stock, returning the generated CODAJUSTE, or
    ''' 0 if any step throws and the transaction is rolled back.
    ''' </summary>
    Public Function Insertar(ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, _
                             ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, _
                             ByVal numeroAjuste As String, ByVal fechaAjuste As String, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codConcepto As Integer, _
                             ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String) As Long
        Dim numeroComprobante As String
        Dim i As Integer
        Dim j As Long
        Dim codigo As Long
        ser.Abrir(sqlc)
        ' The transaction is given a name so that the Rollback in the handler can refer to the
        ' same one.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarAjustes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""

            ' One batch does the header work on the server. It takes the next CODAJUSTE as MAX+1
            ' under UPDLOCK/HOLDLOCK, so concurrent inserts wait on that read rather than draw the
            ' same key. It starts the voucher number at DETPC.ULTIMO+1 for this company, branch,
            ' IP and voucher type, then steps past numbers already used for that voucher type and
            ' branch. For example, with ULTIMO 41 and 42 and 43 taken, it saves 44, writes 44 back
            ' to ULTIMO, and returns the code and number.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " & _
            "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE WITH (UPDLOCK, HOLDLOCK))" & _
            " SET  @CONDICION = 10 SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D" & _
            " WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codigoSucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigoComprobante & _
            ") WHILE @CONDICION = 10 " & _
            "	BEGIN " & _
            "		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE " & _
            "       WHERE NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " AND CODSUCURSAL = " & codigoSucursal & " " & _
            "		IF @EXISTE = 0 			BEGIN 				SET @NUMEROCOMPROBANTE = @NUMORDEN 				SET @CONDICION=20 			END 		ELSE 			BEGIN 				SET @NUMORDEN=@NUMORDEN + 1 			END 		END " & _
            "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & _
            "NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " & _
            " VALUES (@CODIGO," & codigoMoneda & ", " & codigoUsuario & ", " & _
            codigoEmpresa & ", " & codigoSucursal & ", " & codigoComprobante & ", " & _
            " @NUMEROCOMPROBANTE, @FECHAAJUSTE, " & codConcepto & ", " & tipoAjuste & ", " & _
            "@COTIZACION1, @COTIZACION2, @TOTALCOSTO, GETDATE()) " & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE " & _
            "IP = @IP AND CODEMPRESA = " & codigoEmpresa & " AND CODSUCURSAL = " & codigoSucursal & " AND CODCOMPROBANTE = " & codigoComprobante & " SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Text values go in as parameters, with Nothing sent as an empty string; the numeric
            ' codes are concatenated into the SQL text.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@FECHAAJUSTE", If(fechaAjuste, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALCOSTO", If(totalCosto, ""))
            dr = cmd.ExecuteReader()

            ' The reader must be closed before the same command runs again on this connection; the
            ' number read here is also reused in the audit text.
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                numeroComprobante = dr("NUMERO")
                dr.Close()
            End If
            ' Clearing here lets the numbered detail parameters start from an empty collection.
            cmd.Parameters.Clear()

            sql = ""

            ' Builds one batch of INSERTs with parameters suffixed by row index, so row 2 binds
            ' @CODPRODUCTO2, @CANTIDAD2 and so on without name clashes.
            For i = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i)("Cantidad")
                ' Dots are removed before commas become dots, otherwise the new decimal point
                ' would be stripped too: "1.234,5" becomes "1234,5", then "1234.5", which
                ' ValorNumerico reads as 1234.5.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costopromedio = detalles.Rows(i)("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = detalles.Rows(i)("Costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                ' The detail COTIZACION1 and COTIZACION2 columns are written as literal zeros; the
                ' header's exchange rates are not copied down.
                sql = _
                sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE," & _
                " CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO,COTIZACION1,COTIZACION2) VALUES (" & _
                "@CODPRODUCTO" & i & ", " & codigo & ", @CANTIDAD" & i & ", @COSTOPROMEDIO" & i & ", @COSTO" & i & ", " & 0 & ", " & 0 & ") " & vbCrLf
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & i, ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO" & i, ValorNumerico(costopromedio))
                cmd.Parameters.AddWithValue("@COSTO" & i, ValorNumerico(costo))
            Next

            ' With no detail rows the batch text stays empty, which SqlCommand refuses to execute,
            ' so an adjustment without lines ends in rollback and 0.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Clears the numbered parameters, so the stock loop below works with only its two
            ' reusable ones.
            cmd.Parameters.Clear()

            ' Each row runs its own stock statement; AsignarParametro overwrites @PRODUCTOAJUSTE
            ' and @CANTIDADAJUSTE in place instead of adding duplicates.
            For j = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(j)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                AsignarParametro("@PRODUCTOAJUSTE", detalles.Rows(j)("CODPRODUCTO"))
                AsignarParametro("@CANTIDADAJUSTE", ValorNumerico(cantidad))
                sql = ""

                ' Upsert of branch stock: type 1 adds the quantity and any other type subtracts
                ' it. A product with no PRODUCTOSUCURSAL row gets one created with the signed
                ' quantity and STOCKINICIAL 0. For example, stock 10 with type 2 and quantity 3
                ' becomes 7, while a missing row with the same input starts at -3.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                "DECLARE @TIPOAJUSTE INTEGER " & _
                "SET @TIPOAJUSTE = " & tipoAjuste & " " & _
                "SET @CODPRODUCTO = @PRODUCTOAJUSTE " & _
                "SET @CODSUCURSAL = " & codigoSucursal & " " & _
                "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) BEGIN " & _
                "     IF @TIPOAJUSTE = 1 " & _
                "         BEGIN " & _
                "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, FECGRA ) " & _
                "            VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDADAJUSTE,0,GETDATE() ) " & _
                "         END " & _
                "     ELSE " & _
                "         BEGIN " & _
                "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, FECGRA ) " & _
                "            VALUES(@CODPRODUCTO,@CODSUCURSAL,-@CANTIDADAJUSTE,0,GETDATE() ) " & _
                "         END " & _
                "END " & _
                "ELSE " & _
                "BEGIN " & _
                "     IF @TIPOAJUSTE = 1 " & _
                "         BEGIN " & _
                "             UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADAJUSTE " & _
                "             WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                "         END " & _
                "     ELSE " & _
                "         BEGIN " & _
                "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADAJUSTE " & _
                "              WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                "         END " & _
                "END "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            Dim nombre_computadora As String
            Dim mac As String
            Dim objIPHost As System.Net.IPHostEntry
            Dim ip As String
            Dim descripcion As String

            ' Type 1 is labelled an increase and every other value a decrease, the same split the
            ' stock SQL uses.
            If tipoAjuste = 1 Then
                descripcion = "AJUSTE EN MAS"
            Else
                descripcion = "AJUSTE EN MENOS"
            End If
            ' MAC address, host name and the first address resolved for that host identify the
            ' workstation in the audit record.
            mac = GetMacAddress()

            nombre_computadora = System.Net.Dns.GetHostName()
            objIPHost = System.Net.Dns.GetHostByName(nombre_computadora)
            ip = objIPHost.AddressList(0).ToString()

            ' Passing cmd makes the audit insert run inside myTrans. The text combines the branch,
            ' voucher type plus direction, number, currency, rates, dates, total and line count.
            ' The three numeric flags here are 1, 0, 0, whereas Eliminar passes 0, 0, 1.
            auditoria.InsertarMovimiento("Ajustes", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), _
                                        funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", _
                                        codigoComprobante, codigoEmpresa) & " " & descripcion & " ", numeroComprobante & " ", _
                                        funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, _
                                        cotizacion2, fechaAjuste, Now.ToShortDateString, "", totalCosto, CStr(detalles.Rows.Count), 1, 0, 0, ip, mac, codigoUsuario, codigoEmpresa, _
                                        cmd)


            ' Commit comes only after the header, details, stock and audit have all succeeded, so
            ' a failure in any one undoes the others.
            myTrans.Commit()
            Return codigo


        Catch ex As Exception
            ' If the rollback itself fails, its error is shown; every path through this handler
            ' still returns 0.
            Try
                myTrans.Rollback("InsertarAjustes")
            Catch exn As SqlException
                MsgBox(exn.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Runs on success and failure alike, leaving no parameters behind for the next call
            ' and closing the connection.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Asks WMI for IP-enabled network adapters and returns the first non-null MacAddress, or an
    ''' empty string when none reports one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim consulta As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim mac As String
        Dim moReturn As ManagementObject

        Using searcher As New ManagementObjectSearcher(consulta)
            Using moc As ManagementObjectCollection = searcher.Get()
                For Each moReturn In moc
                    mac = CStr(moReturn.GetPropertyValue("MacAddress"))
                    If Not (mac Is Nothing) Then
                        Return mac
                    End If
                Next
            End Using
        End Using

        Return ""


    End Function
    ''' <summary>
    ''' Parses with the invariant culture, so '.' is the decimal point. Callers convert the local
    ''' format first; empty or non-numeric text throws, and that aborts the surrounding transaction.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Sets the value if the named parameter already exists, else adds it, so loops can rebind the
    ''' same name on each pass.
    ''' </summary>
    Private Sub AsignarParametro(ByVal nombre As String, ByVal valor As Object)
        If cmd.Parameters.Contains(nombre) Then
            cmd.Parameters(nombre).Value = valor
        Else
            cmd.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub
    ''' <summary>
    ''' Removes an adjustment and undoes its stock effect, returning True on commit and False after
    ''' a rollback. The reversal uses the caller's detalles table, not the rows stored for the
    ''' adjustment.
    ''' </summary>
    Public Function Eliminar(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, _
    ByVal tipoAjuste As Integer, ByVal codEmpresa As Long, ByVal codigoComprobante As Long, _
     ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, _
     ByVal fechaAjuste As String, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal numero As String) As Boolean

        Dim i As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarAjustes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' Reverses each line: a type 1 adjustment is subtracted back and any other type is
            ' added back. Products with no PRODUCTOSUCURSAL row are left untouched, because only
            ' UPDATE is used.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                AsignarParametro("@CANTIDADAJUSTE", ValorNumerico(cantidad))
                AsignarParametro("@PRODUCTOAJUSTE", detalles.Rows(i)("Codproducto"))
                If tipoAjuste = 1 Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADAJUSTE" & _
                    " WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & _
                    "@PRODUCTOAJUSTE"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADAJUSTE" & _
                    " WHERE CODSUCURSAL = " & codigoSucursal & " AND CODPRODUCTO = " & _
                    "@PRODUCTOAJUSTE"
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Clears the stock parameters before the deletes, which build their SQL with the code
            ' concatenated.
            cmd.Parameters.Clear()


            sql = ""
            ' Details are deleted before the header, so no AJUSTEDETALLE rows are left referring
            ' to a removed CODAJUSTE.
            sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM AJUSTE WHERE CODAJUSTE = " & codigoAjuste & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim descripcion As String

            If tipoAjuste = 1 Then
                descripcion = "AJUSTE EN MAS"
            Else
                descripcion = "AJUSTE EN MENOS"
            End If

            Dim nombre_computadora As String
            Dim mac As String
            Dim objIPHost As System.Net.IPHostEntry
            Dim ip As String

            mac = GetMacAddress()
            nombre_computadora = System.Net.Dns.GetHostName()
            objIPHost = System.Net.Dns.GetHostByName(nombre_computadora)
            ip = objIPHost.AddressList(0).ToString()


            ' Audits inside the same transaction as the deletes, using the number supplied by the
            ' caller.
            auditoria.InsertarMovimiento("Ajustes", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", _
                                      codigoSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", _
                                      codigoComprobante, codEmpresa) & " " & descripcion & " ", numero & " ", _
                                      funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codEmpresa), cotizacion1, _
                                      cotizacion2, fechaAjuste, Now.ToShortDateString, "", totalcosto, CStr(detalles.Rows.Count), 0, 0, 1, ip, mac, codigoUsuario, _
                                      codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A failed rollback is not shown here, unlike in Insertar; both paths return False.
            Try
                myTrans.Rollback("EliminarAjustes")
            Catch exn As SqlException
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
    ''' Rewrites an adjustment in place: it undoes the stock effect of the stored lines, replaces
    ''' the detail rows, updates the header and applies the new lines to stock, all in one
    ''' transaction. It returns True on commit and False after a rollback.
    ''' </summary>
    Public Function Modificar(ByVal cod_Ajuste As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, _
                                 ByVal codigo_comprobante As Long, ByVal numero_AJUSTE As String, _
                                 ByVal fecha_AJUSTE As String, ByVal cotizacion1 As String, _
                                 ByVal cotizacion2 As String, ByVal codconcepto As Long, _
                                 ByVal tipoAJUSTE As Integer, ByVal totalcosto As String, ByVal detalles As DataTable) As Boolean

        Dim i As Integer
        Dim j As Long


        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarAjuste")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try


                sql = ""
                ' The cursor reads each stored line together with the stored header's TIPOAJUSTE
                ' and CODSUCURSAL, which overwrite the variables set before it. The old effect is
                ' therefore reversed against the old type and branch even when the caller changes
                ' them. DEALLOCATE releases the cursor, so the same name can be declared on the
                ' next call.
                sql = "DECLARE @CODAJUSTE NUMERIC(18) DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @CANTIDAD NUMERIC(18,5) DECLARE @TIPOAJUSTE INTEGER SET @CODSUCURSAL = " & codigo_sucursal & " SET @CODAJUSTE = " & cod_Ajuste & " " & _
                "DECLARE CURSOR_DETALLE CURSOR FOR SELECT AD.CODPRODUCTO,AD.CANTIDADAJUSTE,A.TIPOAJUSTE,A.CODSUCURSAL FROM AJUSTEDETALLE AD, AJUSTE A WHERE AD.CODAJUSTE = @CODAJUSTE AND AD.CODAJUSTE = A.CODAJUSTE OPEN CURSOR_DETALLE FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD,@TIPOAJUSTE,@CODSUCURSAL WHILE @@FETCH_STATUS = 0 BEGIN " & _
                "        IF @TIPOAJUSTE = 1 " & _
                "		BEGIN " & _
                "			UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                "			WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL       " & _
                " END " & _
                "	ELSE " & _
                "		BEGIN " & _
                "			UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                "			WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL" & _
                "		        END " & _
                "	FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD,@TIPOAJUSTE,@CODSUCURSAL " & _
                "END " & _
                "DEALLOCATE CURSOR_DETALLE "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""

                ' The old lines are removed only after their stock effect has been reversed,
                ' because the cursor above reads them.
                sql = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = " & cod_Ajuste & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                ' The voucher number comes from the caller as is; unlike Insertar, no number is
                ' generated and DETPC is not touched.
                sql = "UPDATE AJUSTE SET CODMONEDA = " & codigo_moneda & ", " & _
                    "CODUSUARIO = " & codigo_usuario & ", " & _
                    "CODSUCURSAL = " & codigo_sucursal & ", " & _
                    "CODCONCEPTO = " & codconcepto & ", " & _
                    "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                    "NUMAJUSTE = @NUMAJUSTE, " & _
                    "FECHAAJUSTE = @FECHAAJUSTE, " & _
                    "TIPOAJUSTE = " & tipoAJUSTE & ", " & _
                    "COTIZACION1 = @COTIZACION1, " & _
                    "COTIZACION2 = @COTIZACION2, " & _
                    "TOTALCOSTOAJUSTE = @TOTALCOSTO, " & _
                "FECGRA = GETDATE() WHERE CODAJUSTE = " & cod_Ajuste & ""

                cmd.CommandText = sql
                ' These header parameters are not cleared afterwards. The stock statement further
                ' down reads @FECHAAJUSTE from this collection, so clearing before that loop would
                ' break it.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NUMAJUSTE", If(numero_AJUSTE, ""))
                cmd.Parameters.AddWithValue("@FECHAAJUSTE", If(fecha_AJUSTE, ""))
                cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
                cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
                cmd.Parameters.AddWithValue("@TOTALCOSTO", If(totalcosto, ""))
                cmd.ExecuteNonQuery()
                sql = ""

                ' Same index-suffixed batch as in Insertar, written under the existing cod_Ajuste
                ' instead of a new code.
                For i = 0 To detalles.Rows.Count - 1
                    cantidad = detalles.Rows(i)("Cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costopromedio = detalles.Rows(i)("costopromedio")
                    costopromedio = costopromedio.Replace(".", "")
                    costopromedio = costopromedio.Replace(",", ".")
                    costo = detalles.Rows(i)("Costo")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    sql = _
                    sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE," & _
                    " CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO,COTIZACION1,COTIZACION2) VALUES (" & _
                    "@CODPRODUCTO" & i & ", " & cod_Ajuste & ", @CANTIDAD" & i & ", @COSTOPROMEDIO" & i & ", @COSTO" & i & ", " & 0 & ", " & 0 & ") " & vbCrLf
                    cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i)("Codproducto"))
                    cmd.Parameters.AddWithValue("@CANTIDAD" & i, ValorNumerico(cantidad))
                    cmd.Parameters.AddWithValue("@COSTOPROMEDIO" & i, ValorNumerico(costopromedio))
                    cmd.Parameters.AddWithValue("@COSTO" & i, ValorNumerico(costo))
                Next

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' Reapplies stock from the new lines, with the same rules as Insertar. Rows it
                ' creates here also get ULTIMOINVENTARIO set from the @FECHAAJUSTE still bound
                ' from the header update.
                For j = 0 To detalles.Rows.Count - 1
                    cantidad = detalles.Rows(j)("Cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    AsignarParametro("@PRODUCTOAJUSTE", detalles.Rows(j)("CODPRODUCTO"))
                    AsignarParametro("@CANTIDADAJUSTE", ValorNumerico(cantidad))
                    sql = ""

                    sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                        "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                    "DECLARE @TIPOAJUSTE INTEGER " & _
                    "SET @TIPOAJUSTE = " & tipoAJUSTE & " " & _
                    "SET @CODPRODUCTO = @PRODUCTOAJUSTE " & _
                        "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                    "IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,FECGRA ) " & _
                    "            VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDADAJUSTE,0,@FECHAAJUSTE,GETDATE() ) " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "             INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,FECGRA ) " & _
                    "            VALUES(@CODPRODUCTO,@CODSUCURSAL,-@CANTIDADAJUSTE,0,@FECHAAJUSTE,GETDATE() ) " & _
                    "         END " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "     IF @TIPOAJUSTE = 1 " & _
                    "         BEGIN " & _
                    "             UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDADAJUSTE " & _
                    "             WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "     ELSE " & _
                    "         BEGIN " & _
                    "              UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDADAJUSTE " & _
                    "              WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                    "         END " & _
                    "END "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next


            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The error is shown before rolling back, so the user sees the original failure even
            ' if the rollback then fails too.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarAjuste")
            Catch exn As SqlException
                MsgBox(exn.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ' The connection is closed directly and then passed to ser.Cerrar as in the other
            ' methods.
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Lists every adjustment code for one company and branch. Errors are swallowed, so a failure
    ''' returns the cleared or partly filled table; no ORDER BY is given, so row order is whatever
    ''' the server returns.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & sucursal & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one adjustment header with trimmed descriptions of its branch, voucher type, concept
    ''' and currency, and the date formatted by CONVERT style 103 as dd/mm/yyyy. Because every join
    ''' is INNER, a header whose related row is missing yields no row at all.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigoAjuste As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = " SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              " A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, " & _
              " C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, " & _
              " A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, " & _
              " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA " & _
              " FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO " & _
              " INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA " & _
              " WHERE CODAJUSTE = " & codigoAjuste & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Loads the stored lines of one adjustment with product details, returning COSTOPROMEDIO as 0
    ''' when it is null. Lines whose product is not in PRODUCTOS are dropped by the join.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoAjuste As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODAJUSTE, V.CODPRODUCTO, V.CANTIDADAJUSTE, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.COSTOULTIMO, " & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA,P.CODLINEA AS CODLINEA " & _
        "FROM AJUSTEDETALLE V, PRODUCTOS P WHERE V.CODAJUSTE = " & codigoAjuste & " AND V.CODPRODUCTO = P.CODPRODUCTO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns one product's description, currency and costs, with COSTOPP reported as 0 when null;
    ''' an unknown code gives an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & _
        "FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    ''' <summary>
    ''' Returns the branch stock of one product. A missing row and any failure, including a value
    ''' that cannot convert to Decimal, both give 0, so 0 does not tell those cases apart from real
    ''' zero stock.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                Return dr("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            ' Closing the reader here covers the early Return paths; after a failure or an earlier
            ' call, dr may still refer to a reader that is already closed.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class

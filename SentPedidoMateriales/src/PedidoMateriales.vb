' Records, edits and deletes material requests for work orders in SQL Server, and keeps branch
' stock in PRODUCTOSUCURSAL in step with them. Inserting a request subtracts each line's quantity
' from stock, while editing or deleting first adds the stored quantities back. Each write method
' opens the shared connection, starts a snapshot transaction, runs its statements and the audit
' entry through the one shared command, and commits; any exception rolls back and returns False.
' The read methods clear and refill class-level tables and return those same instances, so a later
' call overwrites what an earlier caller holds. Connection, command, transaction, reader and loop
' scratch fields are shared by all methods, so calls on one instance must run one at a time.
Imports System.Data.SqlClient
Imports System.Environment
Public Class PedidoMateriales

#Region "Definiciones"

    ''' <summary>
    ''' Used only to fetch descriptive text (branch, voucher type, order number, technician) for the
    ''' audit message.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives cmd in every write method, so the audit row is written while cmd still carries the
    ''' open transaction.
    ''' </summary>
    Private auditoria As New VelneLin.Auditoria

    Private ser As New BD.ABD
    ''' <summary>
    ''' Single connection reused by every method; each method closes it in Finally, except drtotal,
    ''' which leaves it open when it succeeds.
    ''' </summary>
    Private sqlc As New SqlClient.SqlConnection
    ''' <summary>
    ''' Shared command. Parameters are cleared before each statement because AddWithValue appends,
    ''' and a leftover parameter would be sent again with the next statement.
    ''' </summary>
    Private cmd As New SqlClient.SqlCommand


    ''' <summary>
    ''' Replaced at the start of every write method; the Catch blocks roll back whichever
    ''' transaction was stored last.
    ''' </summary>
    Private myTrans As SqlTransaction
    Private sql As String

    'Campos de busqueda
    Private dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Returned by reference from DsRecorrerDescripcion, so callers see its contents change on the
    ''' next call.
    ''' </summary>
    Private dtDescripcion As New DataTable("MOVIMIENTO")
    ''' <summary>
    ''' Returned by reference from DsRecorrerDetalle; its column names match those the write methods
    ''' read from detalle.
    ''' </summary>
    Private dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Shared reader; Insertar closes it after reading the new code, while drtotal hands it to the
    ''' caller still open.
    ''' </summary>
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' Shared loop index; its value plus one becomes CODDETALLE, so detail lines are numbered 1 to
    ''' n in DataTable order.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Scratch text for each detail value after its separators are converted, reused across rows
    ''' and methods.
    ''' </summary>
    Dim cantidad As String
    Dim precio As String
    Dim costoUltimo As String
    Dim costoPP As String
    Dim porcentajeIVA As String

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Creates a request header with a new internal code and voucher number, inserts one detail
    ''' line per detalle row, lowers branch stock by each quantity, and audits the insert. Returns
    ''' True only after commit; any failure rolls everything back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal fechaMovimiento As String, _
                              ByVal codTecnico As Long, _
                              ByVal codOT As Long, _
                              ByVal codMoneda As Long, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal detalle As DataTable, _
                              ByVal ip As String, _
                              ByVal codSucursal As Long, _
                              ByVal codComprobante As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long) As Boolean

        ' Filled from the final SELECT of the header batch; if that batch returns no row, codigo
        ' stays 0.
        Dim codigo As Long
        Dim numero As String

        'Abrimos la conexion
        ser.Abrir(sqlc)

        'Iniciamos la Transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "InsertarPedidoMateriales")

        'Le Pasamos la Transaccion al Objeto Command
        cmd.Connection = sqlc
        ' Header, detail lines, stock changes and the audit call all run in this transaction and
        ' are kept only by the Commit at the end.
        cmd.Transaction = myTrans

        Try

            'Sql
            sql = ""
            ' The exclusive app lock is owned by the transaction, so concurrent inserts wait until
            ' commit or rollback, which protects both the MAX+1 code and the number search. The
            ' number starts at DETPC.ULTIMO+1 for this company, branch, IP and voucher type, and
            ' rises while a header with that number and voucher type exists. Example: ULTIMO 41
            ' with 42 and 43 already used gives 44. That number is stored in the header and
            ' written back to DETPC.ULTIMO.
            sql = "EXEC sp_getapplock @Resource = 'OTPEDIDOCABECERA', @LockMode = 'Exclusive', @LockOwner = 'Transaction' " _
                & "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, " _
                & "@NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " _
                & "@CODIGO AS NUMERIC(18) SET @CODIGO = " _
                & "(SELECT ISNULL(MAX(CODOTPEDIDO), 0) + 1 FROM OTPEDIDOCABECERA) " _
                & "SET  @CONDICION = 10 " _
                & "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " _
                & "FROM DETPC D " _
                & "WHERE D.CODEMPRESA = " & codEmpresa & " " _
                & "AND D.CODSUCURSAL = " & codSucursal _
                & " AND D.IP = @IP " _
                & "AND D.CODCOMPROBANTE = " & codComprobante & ") " _
                & "WHILE @CONDICION = 10 " _
                & "	BEGIN " _
                & "		SELECT @EXISTE=ISNULL(MAX(CODOTPEDIDO),0) FROM OTPEDIDOCABECERA " _
                & "       WHERE NUMOTPEDIDO = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " _
                & "		IF @EXISTE = 0 " _
                & "			BEGIN " _
                & "				SET @NUMEROCOMPROBANTE = @NUMORDEN " _
                & "				SET @CONDICION=20 " _
                & "			END " _
                & "		ELSE " _
                & "			BEGIN " _
                & "				SET @NUMORDEN=@NUMORDEN + 1 " _
                & "			END " _
                & "		END " _
                & "INSERT INTO OTPEDIDOCABECERA(CODOTPEDIDO, CODSUCURSAL, CODCOMPROBANTE, " _
                & "CODTECNICO, CODOT, NUMOTPEDIDO, FECHAMOV, CODMONEDA, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & codTecnico & ", " & codOT & ", @NUMEROCOMPROBANTE, @FECHAMOV, " & codMoneda & ", @COTIZACION1, @COTIZACION2" & _
                    ", " & codUsuario & ", " & codEmpresa & ", GETDATE()) " & vbCrLf & _
                    "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & _
                    "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                    "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO"
            ' Clears anything left on the shared command from an earlier call before this batch's
            ' parameters are added.
            cmd.Parameters.Clear()
            ' If(x, "") turns Nothing into an empty string, because a parameter whose value is
            ' Nothing is treated as not supplied and the batch would fail.
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAMOV", If(fechaMovimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql

            'Ejecutando el Sql
            dr = cmd.ExecuteReader
            ' The reader must be closed before cmd runs another statement on this connection.
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                numero = dr.Item("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'Inicializando la variable Sql
            sql = ""
            ' An empty detalle inserts a header with no lines and changes no stock.
            For i = 0 To detalle.Rows.Count - 1
                ' Each value is expected as text with "." for thousands and "," for decimals:
                ' "1.234,50" becomes "1234,50" and then "1234.50", which ANumero parses. A value
                ' already using "." as the decimal point, such as "12.5", would become "125".
                cantidad = detalle.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precio = detalle.Rows(i).Item("PRECIO")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")
                costoUltimo = detalle.Rows(i).Item("COSTOULTIMO")
                costoUltimo = costoUltimo.Replace(".", "")
                costoUltimo = costoUltimo.Replace(",", ".")
                costoPP = detalle.Rows(i).Item("COSTOPP")
                costoPP = costoPP.Replace(".", "")
                costoPP = costoPP.Replace(",", ".")
                porcentajeIVA = detalle.Rows(i).Item("PORCENTAJEIVA")
                porcentajeIVA = porcentajeIVA.Replace(".", "")
                porcentajeIVA = porcentajeIVA.Replace(",", ".")

                ' Each row inserts its detail line and lowers that product's stock at codSucursal.
                ' If the branch has no stock row yet, one is created with the negated quantity, so
                ' requesting 3 units of an unstocked product leaves CANTIDAD at -3.
                ' ULTIMOINVENTARIO is the current date as dd/mm/yyyy text (style 103).
                sql = "INSERT INTO OTPEDIDODETALLE(CODDETALLE, CODOTPEDIDO, CODPRODUCTO, CANTIDAD, PRECIO, COSTOULTIMO, COSTOPP, " & _
                    "PORCENTAJEIVA, ESTADO, CODMONEDAPRODUCTO) VALUES(" & i + 1 & ", " & _
                codigo & ", @CODPRODUCTO, @CANTIDAD, @PRECIO, " & _
                "@COSTOULTIMO, @COSTOPP, @PORCENTAJEIVA, " & _
                "@ESTADO, @CODMONEDA)" & vbCrLf & _
                "IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                "WHERE CODSUCURSAL = " & codSucursal & " " & _
                "AND CODPRODUCTO = @CODPRODUCTO) " & _
                "BEGIN " & _
                "UPDATE PRODUCTOSUCURSAL " & _
                "SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                "WHERE CODSUCURSAL = " & codSucursal & " " & _
                "AND CODPRODUCTO = @CODPRODUCTO " & _
                "END " & _
                "ELSE " & _
                "BEGIN " & _
                "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                "VALUES(@CODPRODUCTO, " & codSucursal & ", - @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103),  '', GETDATE()) " & _
                "END " & vbCrLf

                cmd.Parameters.Clear()
                ' Product code, state and currency go in exactly as stored in the row; only the
                ' five numeric columns are converted.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CODPRODUCTO"))
                ' A value that does not parse throws FormatException here, which sends control to
                ' the Catch and rolls back every row written so far.
                cmd.Parameters.AddWithValue("@CANTIDAD", ANumero(cantidad))
                cmd.Parameters.AddWithValue("@PRECIO", ANumero(precio))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ANumero(costoUltimo))
                cmd.Parameters.AddWithValue("@COSTOPP", ANumero(costoPP))
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", ANumero(porcentajeIVA))
                cmd.Parameters.AddWithValue("@ESTADO", detalle.Rows(i).Item("ESTADO"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalle.Rows(i).Item("CODMONEDA"))

                cmd.CommandText = sql
                'Ejecutando el Sql
                cmd.ExecuteNonQuery()

            Next

            cmd.Parameters.Clear()

            ' The MAC address and local IP are gathered only for the audit entry.
            Dim macAddress As String = GetMacAddress()

            Dim ip_local As String
            'Obtenemos la dirección local
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()
            ' Only the first address of the host entry is used; an empty address list would throw
            ' and roll back the whole insert.
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            ' In the audit call below, the three integers after the line count are 1, 0, 0 here,
            ' 0, 1, 0 in Modificar and 0, 0, 1 in Eliminar, and the new voucher number is passed
            ' as the document number.
            ip_local = iphe.AddressList(0).ToString()

            'Auditoria
            auditoria.InsertarMovimiento("Pedido de Materiales", _
                funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                & " Orden Nº = " & funcion.Descripcion_Tabla("NUMOT", "OTCABECERA", "CODOT", codOT, codEmpresa) _
                & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), _
                numero, "", "", "", fechaMovimiento, "", "", "", _
                detalle.Rows.Count, 1, 0, 0, ip_local, macAddress, codUsuario, codEmpresa, cmd)

            'Aceptamos la Transaccion
            myTrans.Commit()
            ' The audit row was written before Commit and is kept or discarded along with the
            ' request.
            Return True

        Catch ex As Exception

            ' Rollback uses the name given to BeginTransaction. Whether or not the rollback itself
            ' throws, the method returns False.
            Try
                'Deshacemos la Transaccion
                myTrans.Rollback("InsertarPedidoMateriales")
                ' Shown only in Insertar, and only after the rollback succeeds; Modificar and
                ' Eliminar fail silently.
                MsgBox(ex.ToString)
            Catch exr As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            'Limpiamos los parametros
            cmd.Parameters.Clear()

            'Cerramos la Conexion
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Rewrites a request in place. It updates the header, adds every stored line quantity back to
    ''' stock, deletes the stored lines, then inserts detalle as the new lines and subtracts their
    ''' quantities. num and codComprobante are used only in the audit text, and the voucher number
    ''' is not changed.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, _
                              ByVal num As String, _
                              ByVal codComprobante As Long, _
                              ByVal fechaMovimiento As String, _
                              ByVal codTecnico As Long, _
                              ByVal codOT As Long, _
                              ByVal codMoneda As Long, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal detalle As DataTable, _
                              ByVal codSucursal As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long) As Boolean

        'Abrimos la conexion
        ser.Abrir(sqlc)

        'Iniciamos la Transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "ModificarPedidoMateriales")

        'Le Pasamos la Transaccion al Objeto Command
        cmd.Connection = sqlc
        ' Every statement below, including the audit, runs in this transaction, so a failure
        ' restores both the old lines and the old stock.
        cmd.Transaction = myTrans

        Try

            'Sql
            sql = ""
            ' Branch, voucher type and number are left as stored; only date, currency, exchange
            ' rates, work order and technician change.
            sql = "UPDATE OTPEDIDOCABECERA " & _
                "SET " & _
                "FECHAMOV = @FECHAMOV, " & _
                "CODMONEDA = " & codMoneda & ", " & _
                "COTIZACION1 = @COTIZACION1, " & _
                "COTIZACION2 = @COTIZACION2, " & _
                "CODOT = " & codOT & ", " & _
                "CODTECNICO = " & codTecnico & ", " & _
                "FECGRA = GETDATE() " & _
                "WHERE CODOTPEDIDO = " & codigo & ""

            'Pasando el Sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAMOV", If(fechaMovimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.CommandText = sql

            'Ejecutando el Sql
            cmd.ExecuteNonQuery()
            ' The following cursor batch has no parameters. For each stored line it adds the
            ' quantity back to the stock row of the header's own branch, creating the row with
            ' that quantity if it is missing. Example: a stored line of 5 units raises that
            ' branch's CANTIDAD by 5. The inner BEGIN and COMMIT TRAN nest inside the client
            ' transaction, so nothing is kept until myTrans.Commit. XACT_ABORT ON makes a runtime
            ' error abort the batch and surface as an exception.
            cmd.Parameters.Clear()

            'Inicializando la variable Sql
            sql = " SET XACT_ABORT ON " & _
                " DECLARE @CODIGO AS NUMERIC(18,0) " & _
                " DECLARE @CODPRODUCTO AS NUMERIC(18,0) " & _
                " DECLARE @CODSUCURSAL AS NUMERIC(18, 0) " & _
                " DECLARE @CANTIDAD AS NUMERIC(18,5) " & _
                " SET @CODIGO = " & codigo & " " & _
                " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                " SELECT D.CODPRODUCTO, C.CODSUCURSAL, D.CANTIDAD " & _
                " FROM OTPEDIDOCABECERA C INNER JOIN OTPEDIDODETALLE D ON C.CODOTPEDIDO = D.CODOTPEDIDO " & _
                " WHERE C.CODOTPEDIDO = @CODIGO " & _
                " OPEN CURSOR_DETALLE " & _
                " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                " AND CODPRODUCTO = @CODPRODUCTO) " & _
                " BEGIN " & _
                " BEGIN TRAN " & _
                " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                " AND CODPRODUCTO = @CODPRODUCTO " & _
                "  " & _
                " IF @@ERROR = 0 " & _
                " BEGIN " & _
                " COMMIT TRAN " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " ROLLBACK TRAN " & _
                " END " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " BEGIN TRAN " & _
                " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " & _
                " ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                " VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                " '', GETDATE()) " & _
                "  " & _
                " IF @@ERROR = 0 " & _
                " BEGIN " & _
                " COMMIT TRAN " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " ROLLBACK TRAN " & _
                " END " & _
                " END " & _
                " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                " END " & _
                " CLOSE CURSOR_DETALLE " & _
                " DEALLOCATE CURSOR_DETALLE "

            'Pasando el Sql
            cmd.CommandText = sql

            'Ejecutando el Sql
            cmd.ExecuteNonQuery()

            'Inicializando la variable Sql
            sql = ""

            ' Runs after the stock is restored, because the cursor reads these lines; deleting
            ' them first would leave the old quantities subtracted.
            sql = "DELETE FROM OTPEDIDODETALLE " & _
            "WHERE CODOTPEDIDO = " & codigo & ""

            'Pasando el Sql
            cmd.CommandText = sql

            'Ejecutnado el Sql
            cmd.ExecuteNonQuery()

            'Inicializando la variable Sql
            sql = ""

            'Recorre el DataTable e inserta el detalle
            For i = 0 To detalle.Rows.Count - 1
                ' Same separator conversion as in Insertar: "2,5" becomes "2.5" and "1.000"
                ' becomes "1000".
                cantidad = detalle.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precio = detalle.Rows(i).Item("PRECIO")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")
                costoUltimo = detalle.Rows(i).Item("COSTOULTIMO")
                costoUltimo = costoUltimo.Replace(".", "")
                costoUltimo = costoUltimo.Replace(",", ".")
                costoPP = detalle.Rows(i).Item("COSTOPP")
                costoPP = costoPP.Replace(".", "")
                costoPP = costoPP.Replace(",", ".")
                porcentajeIVA = detalle.Rows(i).Item("PORCENTAJEIVA")
                porcentajeIVA = porcentajeIVA.Replace(".", "")
                porcentajeIVA = porcentajeIVA.Replace(",", ".")

                ' New lines are renumbered from 1 and subtract stock at the codSucursal argument,
                ' while the restore above used the branch stored on the header.
                sql = "INSERT INTO OTPEDIDODETALLE(CODDETALLE, CODOTPEDIDO, CODPRODUCTO, CANTIDAD, PRECIO, COSTOULTIMO, COSTOPP, " & _
                    "PORCENTAJEIVA, ESTADO, CODMONEDAPRODUCTO) VALUES(" & i + 1 & ", " & codigo & ", " & _
                    "@CODPRODUCTO, @CANTIDAD, @PRECIO, @COSTOULTIMO, " & _
                    "@COSTOPP, @PORCENTAJEIVA, @ESTADO, @CODMONEDA)" & vbCrLf & _
                    "IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                    "WHERE CODSUCURSAL = " & codSucursal & " " & _
                    "AND CODPRODUCTO = @CODPRODUCTO) " & _
                    "BEGIN " & _
                    "UPDATE PRODUCTOSUCURSAL " & _
                    "SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                    "WHERE CODSUCURSAL = " & codSucursal & " " & _
                    "AND CODPRODUCTO = @CODPRODUCTO " & _
                    "END " & _
                    "ELSE " & _
                    "BEGIN " & _
                    "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                    "VALUES(@CODPRODUCTO, " & codSucursal & ", - @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103),  '', GETDATE()) " & _
                    "END " & vbCrLf

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ANumero(cantidad))
                cmd.Parameters.AddWithValue("@PRECIO", ANumero(precio))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ANumero(costoUltimo))
                cmd.Parameters.AddWithValue("@COSTOPP", ANumero(costoPP))
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", ANumero(porcentajeIVA))
                cmd.Parameters.AddWithValue("@ESTADO", detalle.Rows(i).Item("ESTADO"))
                ' Leftover parameters from the previous row were cleared above, so each row's
                ' statement carries only its own values.
                cmd.Parameters.AddWithValue("@CODMONEDA", detalle.Rows(i).Item("CODMONEDA"))

                cmd.CommandText = sql
                'Ejecutando el Sql
                cmd.ExecuteNonQuery()

            Next

            cmd.Parameters.Clear()

            ' Local MAC and IP are collected only for the audit entry, as in Insertar.
            Dim macAddress As String = GetMacAddress()

            Dim ip_local As String
            'Obtenemos la dirección local
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            ' Only the first address of the host entry is used; an empty list would throw and roll
            ' back the whole update.
            ip_local = iphe.AddressList(0).ToString()

            'Auditoria
            auditoria.InsertarMovimiento("Pedido de Materiales", _
                funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                & " Orden Nº = " & funcion.Descripcion_Tabla("NUMOT", "OTCABECERA", "CODOT", codOT, codEmpresa) _
                & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), _
                num, "", "", "", fechaMovimiento, "", "", "", _
                detalle.Rows.Count, 0, 1, 0, ip_local, macAddress, codUsuario, codEmpresa, cmd)

            'Aceptamos la Transaccion
            myTrans.Commit()
            ' Reached only after Commit; the header update, stock restore, line replacement and
            ' audit become visible together.
            Return True

        Catch ex As Exception

            ' Unlike Insertar, no message is shown; the caller learns of the failure only from the
            ' False result.
            Try
                'Deshacemos la Transaccion
                myTrans.Rollback("ModificarPedidoMateriales")
            Catch exr As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            'Limpiamos los parametros
            cmd.Parameters.Clear()

            'Cerramos la Conexion
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Parses with the invariant culture, where "." is the decimal point and thousands separators
    ''' are not allowed, so the Replace steps must run first. Example: "1234.50" gives 1234.50.
    ''' Empty or non-numeric text throws FormatException.
    ''' </summary>
    Private Shared Function ANumero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the MacAddress of the first one that has a
    ''' value, in the order WMI returns them; returns "" when none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim consultaWMI As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using objetoBusqueda As New Management.ManagementObjectSearcher(consultaWMI)
            Dim objetoGestion As Management.ManagementObject
            Using coleccionObjetos As Management.ManagementObjectCollection = objetoBusqueda.Get()
                Dim dirMAC As String
                For Each objetoGestion In coleccionObjetos
                    dirMAC = objetoGestion("MacAddress")
                    If (dirMAC IsNot Nothing) Then
                        Return dirMAC
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Deletes a request. It adds every stored line quantity back to branch stock, deletes the
    ''' lines, then the header, and audits the deletion. detalle supplies only the line count for
    ''' the audit, and the quantities restored are the ones stored in the database.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, _
                             ByVal num As String, _
                             ByVal codComprobante As Long, _
                             ByVal fechaMovimiento As String, _
                             ByVal codTecnico As Long, _
                             ByVal codOT As Long, _
                             ByVal detalle As DataTable, _
                             ByVal codSucursal As Long, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long) As Boolean

        'Abrimos la conexion
        ser.Abrir(sqlc)

        'Iniciamos la Transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "EliminarPedidoMateriales")

        'Le Pasamos la Transaccion al Objeto Command
        cmd.Connection = sqlc
        ' The stock restore, both deletes and the audit share this transaction, so a failure
        ' leaves the request and its stock effect untouched.
        cmd.Transaction = myTrans

        Try

            'Inicializando la variable Sql
            sql = " SET XACT_ABORT ON " & _
                " DECLARE @CODIGO AS NUMERIC(18,0) " & _
                " DECLARE @CODPRODUCTO AS NUMERIC(18,0) " & _
                " DECLARE @CODSUCURSAL AS NUMERIC(18, 0) " & _
                " DECLARE @CANTIDAD AS NUMERIC(18,5) " & _
                " SET @CODIGO = " & codigo & " " & _
                " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                " SELECT D.CODPRODUCTO, C.CODSUCURSAL, D.CANTIDAD " & _
                " FROM OTPEDIDOCABECERA C INNER JOIN OTPEDIDODETALLE D ON C.CODOTPEDIDO = D.CODOTPEDIDO " & _
                " WHERE C.CODOTPEDIDO = @CODIGO " & _
                " OPEN CURSOR_DETALLE " & _
                " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                " WHILE @@FETCH_STATUS = 0 " & _
                " BEGIN " & _
                " IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                " AND CODPRODUCTO = @CODPRODUCTO) " & _
                " BEGIN " & _
                " BEGIN TRAN " & _
                " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                " AND CODPRODUCTO = @CODPRODUCTO " & _
                "  " & _
                " IF @@ERROR = 0 " & _
                " BEGIN " & _
                " COMMIT TRAN " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " ROLLBACK TRAN " & _
                " END " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " BEGIN TRAN " & _
                " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " & _
                " ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                " VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                " '', GETDATE()) " & _
                "  " & _
                " IF @@ERROR = 0 " & _
                " BEGIN " & _
                " COMMIT TRAN " & _
                " END " & _
                " ELSE " & _
                " BEGIN " & _
                " ROLLBACK TRAN " & _
                " END " & _
                " END " & _
                " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                " END " & _
                " CLOSE CURSOR_DETALLE " & _
                " DEALLOCATE CURSOR_DETALLE "

            'Pasando el Sql
            cmd.CommandText = sql

            'Ejecutando el Sql
            cmd.ExecuteNonQuery()

            'Inicializando la variable Sql
            sql = ""

            ' The order is required: the cursor above joins header and lines, so it must run
            ' first, and the lines are removed before their header.
            sql = "DELETE FROM OTPEDIDODETALLE " & _
            "WHERE CODOTPEDIDO = " & codigo & " "

            'Pasando el Sql
            cmd.CommandText = sql

            'Ejecutnado el Sql
            cmd.ExecuteNonQuery()

            'Inicializando la variable Sql
            sql = ""

            'Inicializando la variable Sql
            sql = "DELETE FROM OTPEDIDOCABECERA " & _
            "WHERE CODOTPEDIDO = " & codigo & " "

            'Pasando el Sql
            cmd.CommandText = sql

            'Ejecutnado el Sql
            cmd.ExecuteNonQuery()

            ' Local MAC and IP are collected only for the audit entry.
            Dim macAddress As String = GetMacAddress()

            Dim ip_local As String
            'Obtenemos la dirección local
            Dim strHostName As String
            strHostName = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strHostName)
            ' Only the first address of the host entry is used; an empty list would throw and roll
            ' back the deletion.
            ip_local = iphe.AddressList(0).ToString()

            'Auditoria
            auditoria.InsertarMovimiento("Pedido de Materiales", _
                funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                & " Orden Nº = " & funcion.Descripcion_Tabla("NUMOT", "OTCABECERA", "CODOT", codOT, codEmpresa) _
                & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), _
                num, "", "", "", fechaMovimiento, "", "", "", _
                detalle.Rows.Count, 0, 0, 1, ip_local, macAddress, codUsuario, codEmpresa, cmd)

            'Aceptamos la Transaccion
            myTrans.Commit()
            ' Reached only after Commit, so True means the stock was restored and both rows are
            ' gone.
            Return True

        Catch ex As Exception

            ' Rollback uses the name given to BeginTransaction; if the rollback itself throws, the
            ' method still returns False.
            Try
                'Deshacemos la Transaccion
                myTrans.Rollback("EliminarPedidoMateriales")
            Catch exr As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            'Cerramos la Conexion
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Returns every request code for the company given in codigo. Errors are shown, and a failure
    ''' returns the table empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        'Limpiamos el DataTable
        dtCodigo.Rows.Clear()

        'Abrimos la Conexion
        ser.Abrir(sqlc)

        'Instanciamos el DataAdapter
        da = New SqlDataAdapter

        ' Rows were cleared above, so dtCodigo holds only this call's result, and the previous
        ' caller's reference sees the same change.
        sql = ""

        'Sql
        sql = "SELECT CODOTPEDIDO FROM OTPEDIDOCABECERA " & _
            "WHERE CODEMPRESA = " & codigo & " "

        Try

            'Enviamos el Sql
            cmd.Connection = sqlc
            ' Fill leaves sqlc open because it was already open; the Finally closes it.
            cmd.CommandText = sql

            'Instanciamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            'Llenamos el DataTable
            da.Fill(dtCodigo)

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            'Cerramos la Conexicon
            ser.Cerrar(sqlc)

        End Try

        'Retornamos el DataTable
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Returns one row for request codigo with the branch, voucher type, technician, work order and
    ''' currency details joined in. Because all joins are inner, a request whose related row is
    ''' missing returns no rows. The date comes as dd/mm/yyyy text (style 103).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        'Limpiamos el DataTable
        dtDescripcion.Rows.Clear()

        'Abrimos la Conexion
        ser.Abrir(sqlc)

        sql = ""

        'Sql
        sql = " SELECT S.CODSUCURSAL, " & _
            " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
            " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            " TC.CODCOMPROBANTE, " & _
            " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
            " RTRIM(TC.DESCOMPROBANTE) AS TIPOCOMPROBANTE, " & _
            " OTPC.NUMOTPEDIDO AS NUMERO, " & _
            " T.CODTECNICO, " & _
            " RTRIM(T.NUMTECNICO) AS NUMTECNICO, " & _
            " RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
            " OT.CODOT, OT.NUMOT, " & _
            " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
            " OTPC.COTIZACION1, OTPC.COTIZACION2, " & _
            " CONVERT(VARCHAR(10), OTPC.FECHAMOV, 103) AS FECHAMOVIMIENTO " & _
            " FROM OTPEDIDOCABECERA OTPC INNER JOIN SUCURSAL S ON OTPC.CODSUCURSAL = S.CODSUCURSAL " & _
            " INNER JOIN TIPOCOMPROBANTE TC ON OTPC.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            " INNER JOIN OTTECNICO T ON OTPC.CODTECNICO = T.CODTECNICO " & _
            " INNER JOIN OTCABECERA OT ON OTPC.CODOT = OT.CODOT " & _
            " INNER JOIN MONEDA M ON OTPC.CODMONEDA = M.CODMONEDA " & _
            " WHERE OTPC.CODOTPEDIDO = " & codigo & ""

        ' cmd still carries whatever Connection and Transaction the last write method left on it;
        ' only Connection is reset here.
        Try

            'Enviamos el Sql
            cmd.Connection = sqlc
            cmd.CommandText = sql

            'Instanciamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            'Llenamos el DataTable
            da.Fill(dtDescripcion)

        Catch ex As Exception

            ' The table was cleared before the query, so after an error it is returned empty.
            MsgBox(ex.ToString)

        Finally

            'Cerramos la Conexicon
            ser.Cerrar(sqlc)

        End Try

        'Retornamos el DataTable
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns the lines of request codigo in CODDETALLE order, which is the order they were
    ''' inserted. CODMONEDAPRODUCTO is renamed CODMONEDA, the name the write methods read back from
    ''' detalle.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        'Limpiamos el DataTable
        dtDetalle.Rows.Clear()

        'Abrimos la Conexion
        ser.Abrir(sqlc)

        sql = ""

        'Sql
        sql = " SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) " & _
            "AS DESCRIPCION, OTPD.CANTIDAD, OTPD.PRECIO, OTPD.COSTOULTIMO, OTPD.COSTOPP, " & _
            "OTPD.PORCENTAJEIVA, OTPD.ESTADO, OTPD.CODMONEDAPRODUCTO AS CODMONEDA " & _
            "FROM OTPEDIDODETALLE OTPD INNER JOIN PRODUCTOS P ON OTPD.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE OTPD.CODOTPEDIDO = " & codigo & " ORDER BY OTPD.CODDETALLE"

        ' As in the other read methods, only Connection is reset on the shared command before
        ' Fill.
        Try

            'Enviamos el Sql
            cmd.Connection = sqlc
            cmd.CommandText = sql

            'Instanciamos el DataAdapter
            da = New SqlDataAdapter(cmd)

            'Llenamos el DataTable
            da.Fill(dtDetalle)

        Catch ex As Exception

            ' The table was cleared before the query, so after an error it is returned empty.
            MsgBox(ex.ToString)

        Finally

            'Cerramos la Conexicon
            ser.Cerrar(sqlc)

        End Try

        'Retornamos el DataTable
        Return dtDetalle

    End Function

    ''' <summary>
    ''' Returns an open reader with the labour total and the stored total of work order codigo. An
    ''' aggregate with no GROUP BY always yields one row, so an order without labour rows, or an
    ''' unknown order, gives IMPORTE 0 and TOTALOT 0 or its stored value. The connection stays open
    ''' on success, and the caller must close the reader before this instance runs another command.
    ''' </summary>
    Public Function drtotal(ByVal codigo As Long) As SqlDataReader
        'Abrimos la Conexion
        ser.Abrir(sqlc)

        sql = ""

        'SQL
        sql = "SELECT ISNULL(SUM(MO.IMPORTE),0) AS IMPORTE, ISNULL(MAX(OT.TOTALOT),0) AS TOTALOT FROM OTMANOOBRA MO RIGHT OUTER JOIN OTCABECERA OT ON MO.CODOT = OT.CODOT WHERE OT.CODOT = " & codigo & " "

        Try

            'Enviamos el Sql
            cmd.Connection = sqlc
            ' Only Connection is reset on the shared command before the query runs.
            cmd.CommandText = sql

            'Ejecutamos la consulta 
            dr = cmd.ExecuteReader

        Catch ex As Exception

            MsgBox(ex.ToString)
            ' On failure the caller gets Nothing and the connection is already closed.
            dr = Nothing
            ser.Cerrar(sqlc)

        Finally

        End Try

        'Devolvemos el valor de la consulta
        Return dr

    End Function

#End Region

End Class

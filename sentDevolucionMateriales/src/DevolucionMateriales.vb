' Records, edits and deletes material returns against a work-order request in SQL Server, keeps
' branch stock in step with them, and reads them back for display. Each write method hands sqlc to
' ser.Abrir, starts one named transaction, runs several batches on the shared cmd, passes cmd to
' the audit call and then commits. If any step throws, the method rolls back, shows the error in a
' message box and returns False. Stock moves by line quantity: Insertar adds it, Eliminar
' subtracts the stored lines, and Modificar subtracts the stored lines, replaces them and adds the
' new ones. The connection, command, transaction and scratch values are instance fields, so calls
' on one instance must run one at a time.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Dns
Imports System.Net
Imports System.Net.Sockets
Imports System.Management
Imports System.Globalization

Public Class DevolucionMateriales

    ''' <summary>
    ''' Used only to turn codes into descriptions for the audit text.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' One connection, command and transaction serve every method; myTrans is replaced on each
    ''' write call.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction

    Dim sql As String

    ''' <summary>
    ''' The result tables live as long as the instance. Each read method clears the rows and refills
    ''' the same object, so a table returned earlier changes on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("MOVIMIENTO")
    Dim dtDetalle As New DataTable("DETALLE")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Scratch values for the detail loops: each holds one line's value as normalized text before
    ''' Decimal.Parse reads it.
    ''' </summary>
    Dim i As Integer, cantidad As String, precio As String, costoUltimo As String
    Dim costoPP As String, porcentajeIVA As String

    ''' <summary>
    ''' Creates the connection and command once; each method attaches the connection, and the writes
    ''' also attach the transaction, before use.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Adds a header with a new internal code and the next free number, writes each detail line,
    ''' raises branch stock by each quantity, moves the DETPC counter forward and audits, all in one
    ''' transaction. Returns True after commit and False once a failure has been handled.
    ''' </summary>
    Public Function Insertar(ByVal fechaMovimiento As String, ByVal codotpedido As Long, _
                             ByVal codMoneda As Long, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal detalle As DataTable, _
                             ByVal ip As String, ByVal codSucursal As Long, _
                             ByVal codComprobante As Long, ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long, Optional ByVal codtecnico As String = "") As Boolean

        ' Abrir and BeginTransaction run before Try, so a failure here reaches the caller as an
        ' exception rather than as False.
        ser.Abrir(sqlc)
        ' The MAX read takes update locks held until commit, so callers pass one at a time and
        ' cannot read the same MAX and DETPC value. The number-finding loop only avoids numbers already committed.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevolucionMateriales")
        ' SqlClient rejects a command on a connection with a pending transaction unless the
        ' command is enlisted in it.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            Dim codigo As Long, num As String
            sql = ""
            ' One batch picks the code, finds a number, inserts the header and moves the counter
            ' forward. Example: if DETPC.ULTIMO is 41 and returns 42 and 43 already exist for this
            ' voucher type, the loop tries 42 and 43, settles on 44, inserts it and sets ULTIMO to
            ' 44. The free-number check filters only by CODCOMPROBANTE, so numbers are unique per
            ' voucher type across branches. ISNULL covers only a DETPC row whose ULTIMO is null,
            ' so a matching DETPC row is expected.
            sql = " DECLARE @EXISTE INTEGER, " & _
                  " @CONDICION INTEGER, " & _
                  " @NUMEROCOMPROBANTE INTEGER, " & _
                  " @NUMORDEN INTEGER, " & _
                  " @CODIGO AS NUMERIC(18) " & _
                  " SET @CODIGO = (SELECT ISNULL(MAX(CODOTDEVOLUCION), 0) + 1 FROM OTDEVOLUCIONCABECERA WITH (UPDLOCK, HOLDLOCK)) " & _
                  " SET  @CONDICION = 10 " & _
                  " SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                  " WHERE D.CODEMPRESA = " & codEmpresa & " " & _
                  " AND D.CODSUCURSAL = " & codSucursal & " " & _
                  " AND D.IP = @IP " & _
                  " AND D.CODCOMPROBANTE = " & codComprobante & ") " & _
                  " WHILE @CONDICION = 10 " & _
                  " BEGIN " & _
                  " SELECT @EXISTE=ISNULL(MAX(CODOTDEVOLUCION),0) FROM OTDEVOLUCIONCABECERA " & _
                  " WHERE NUMOTDEVOLUCION = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " " & _
                  " IF @EXISTE = 0 " & _
                  " BEGIN " & _
                  " SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  " SET @CONDICION=20 " & _
                  " END " & _
                  " ELSE " & _
                  " BEGIN " & _
                  " SET @NUMORDEN=@NUMORDEN + 1 " & _
                  " END " & _
                  " END " & _
                  " INSERT INTO OTDEVOLUCIONCABECERA(CODOTDEVOLUCION, CODSUCURSAL, CODCOMPROBANTE, CODOTPEDIDO, NUMOTDEVOLUCION, " & _
                  " FECHAMOVIMIENTO, CODMONEDA, COTIZACION1, COTIZACION2, " & _
                  " CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  " VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & codotpedido & ", " & _
                  " @NUMEROCOMPROBANTE, @FECHAMOVIMIENTO, " & _
                  " " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & _
                  " " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf & _
                  " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & _
                  " WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & _
                  " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  " SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            ' A Nothing argument is sent as an empty string. Codes are numeric and go straight
            ' into the text; only these text values travel as parameters.
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@FECHAMOVIMIENTO", If(fechaMovimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            ' The batch's final SELECT is its only result set. It gives the internal code, which
            ' the detail rows use, and the assigned number, which the audit uses.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                num = dr("NUMERO")
                ' The reader must be closed before this connection can run the next command.
                dr.Close()
            End If
            cmd.Parameters.Clear()

            sql = ""
            ' CODDETALLE is i + 1, so lines are numbered 1 to n in the DataTable's row order,
            ' which is the order DsRecorrerDetalle returns them in.
            For i = 0 To detalle.Rows.Count - 1

                ' Expects comma-decimal text with dots as thousands marks: "1.234,5" loses its dot
                ' to become "1234,5", then becomes "1234.5", which the invariant parse reads as
                ' 1234.5. A value such as "2.5" would be read as 25.
                cantidad = detalle.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' PRECIO is always the literal 0; the string "0" is spliced into the SQL.
                precio = 0
                costoUltimo = detalle.Rows(i)("COSTOULTIMO")
                costoUltimo = costoUltimo.Replace(".", "")
                costoUltimo = costoUltimo.Replace(",", ".")

                costoPP = detalle.Rows(i)("COSTOPP")
                costoPP = costoPP.Replace(".", "")
                costoPP = costoPP.Replace(",", ".")

                porcentajeIVA = detalle.Rows(i)("PORCENTAJEIVA")
                porcentajeIVA = porcentajeIVA.Replace(".", "")
                porcentajeIVA = porcentajeIVA.Replace(",", ".")

                ' Inserts the line, then adds its quantity to the branch's stock row, or creates
                ' that row with the quantity, zero opening stock, today as dd/mm/yyyy text and an
                ' empty location.
                sql = "INSERT INTO OTDEVOLUCIONDETALLE(CODDETALLE, CODOTDEVOLUCION, CODPRODUCTO, CANTIDAD, PRECIO, COSTOULTIMO, COSTOPP, PORCENTAJEIVA, CODMONEDAPRODUCTO) VALUES(" & _
                                   (i + 1) & ", " & codigo & ", @CODPRODUCTO, @CANTIDAD, " & precio & ", @COSTOULTIMO, @COSTOPP, @PORCENTAJEIVA, @CODMONEDA)" & vbCrLf & _
                                   "IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO) BEGIN " & _
                                   "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO END " & _
                                   "ELSE BEGIN INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                                   "VALUES(@CODPRODUCTO, " & codSucursal & ", + @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                                   " '', GETDATE()) END " & vbCrLf
                cmd.CommandText = sql
                ' These names repeat on every row, so Clear after each execution keeps each row's
                ' batch to one set of them.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CODPRODUCTO"))
                ' A value that does not parse throws FormatException, which rolls back the whole
                ' return, header included.
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", Decimal.Parse(costoUltimo, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTOPP", Decimal.Parse(costoPP, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", Decimal.Parse(porcentajeIVA, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalle.Rows(i)("CODMONEDA"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            ' Machine identity for the audit: the first MAC from WMI and the first address the
            ' local host name resolves to.
            Dim Mac As String = GetMacAddress()
            Dim Host As String
            Dim IPAddr As String

            Host = GetHostName()
            Dim oIPHost As IPHostEntry = GetHostByName(Host)
            IPAddr = oIPHost.AddressList(0).ToString()
            ' cmd still carries the open transaction when it is passed here. Of the three write
            ' methods, Insertar passes the flags 1, 0, 0, Modificar passes 0, 1, 0 and Eliminar
            ' passes 0, 0, 1.
            auditoria.InsertarMovimiento("Devolucion de Materiales", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                                                             & "Pedido Nº = " & funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", codotpedido, codEmpresa), _
                                                         num, "", "", "", fechaMovimiento, _
                                                         "", "", "", _
                                                         detalle.Rows.Count, _
                                                         1, 0, 0, _
                                                         IPAddr, Mac, codUsuario, codEmpresa, cmd)
            ' Commit comes last, so header, lines, stock, counter and anything the audit call ran
            ' on cmd succeed or fail together.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Rolling back with the name given to BeginTransaction undoes the whole
                ' transaction. With no Return on this path, the function falls through and returns
                ' the default False.
                myTrans.Rollback("InsertarDevolucionMateriales")
                MsgBox(ex.ToString)
            Catch ex2 As Exception
                ' Both branches return False, so a failed rollback also ends with False.
                If myTrans.Connection Is Nothing Then
                    Return False
                Else
                    Return False
                End If
            End Try
        Finally
            ' Clears any parameters left by a step that failed before its own Clear, so the next
            ' call starts empty.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Replaces a return's header values and lines in one transaction. It first subtracts the
    ''' stored lines' quantities from stock, then writes the new lines and adds theirs. Example: a
    ''' stored line of 10 units replaced by 12 moves stock by -10 and then +12, a net +2.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal num As String, _
                              ByVal codComprobante As Long, ByVal fechaMovimiento As String, _
                              ByVal codOTPEDIDO As Long, ByVal codMoneda As Long, _
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                              ByVal detalle As DataTable, ByVal codSucursal As Long, _
                              ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                              Optional ByVal codtecnico As String = "") As Boolean


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDevolucionMateriales")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            ' Branch, voucher type and number are left as stored; num is used only in the audit
            ' text.
            sql = "UPDATE OTDEVOLUCIONCABECERA SET FECHAMOVIMIENTO = @FECHAMOVIMIENTO, " & _
                  "CODMONEDA = " & codMoneda & ", COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, " & _
                  "CODOTPEDIDO = " & codOTPEDIDO & "" & _
                  ", FECGRA = GETDATE() " & _
                  "WHERE CODOTDEVOLUCION = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@FECHAMOVIMIENTO", If(fechaMovimiento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Walks the stored lines before they are deleted and subtracts each quantity from the
            ' branch taken from the header. If no stock row exists, it creates one with a negative
            ' quantity. Inner BEGIN/COMMIT TRAN pairs nest inside myTrans, so nothing is lasting
            ' until myTrans.Commit. XACT_ABORT makes a runtime error abort the batch.
            sql = " SET XACT_ABORT ON " & _
                  " DECLARE @CODIGO AS NUMERIC(18,0) " & _
                  " DECLARE @CODPRODUCTO AS NUMERIC(18,0) " & _
                  " DECLARE @CODSUCURSAL AS NUMERIC(18, 0) " & _
                  " DECLARE @CANTIDAD AS NUMERIC(18,5) " & _
                  " SET @CODIGO = " & codigo & " " & _
                  " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                  " SELECT D.CODPRODUCTO, C.CODSUCURSAL, D.CANTIDAD " & _
                  " FROM OTDEVOLUCIONCABECERA C INNER JOIN OTDEVOLUCIONDETALLE D ON C.CODOTDEVOLUCION = D.CODOTDEVOLUCION " & _
                  " WHERE C.CODOTDEVOLUCION = @CODIGO " & _
                  " OPEN CURSOR_DETALLE " & _
                  " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                  " AND CODPRODUCTO = @CODPRODUCTO) " & _
                  " BEGIN " & _
                  " BEGIN TRAN " & _
                  " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD, FECGRA = GETDATE() " & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                  " AND CODPRODUCTO = @CODPRODUCTO " & _
                  "   IF @@ERROR = 0 " & _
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
                  " VALUES(@CODPRODUCTO, @CODSUCURSAL, - @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                  " '', GETDATE()) " & _
                  "   IF @@ERROR = 0 " & _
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
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Must follow the reversal, because the cursor reads these rows.
            sql = "DELETE FROM OTDEVOLUCIONDETALLE WHERE CODOTDEVOLUCION = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            ' Same line write as in Insertar: numbering restarts at 1 and stock goes up by each
            ' new quantity, using the codSucursal argument rather than the stored branch.
            For i = 0 To detalle.Rows.Count - 1


                cantidad = detalle.Rows(i)("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precio = 0
                costoUltimo = detalle.Rows(i)("COSTOULTIMO")
                costoUltimo = costoUltimo.Replace(".", "")
                costoUltimo = costoUltimo.Replace(",", ".")

                costoPP = detalle.Rows(i)("COSTOPP")
                costoPP = costoPP.Replace(".", "")
                costoPP = costoPP.Replace(",", ".")

                porcentajeIVA = detalle.Rows(i)("PORCENTAJEIVA")
                porcentajeIVA = porcentajeIVA.Replace(".", "")
                porcentajeIVA = porcentajeIVA.Replace(",", ".")

                sql = "INSERT INTO OTDEVOLUCIONDETALLE(CODDETALLE, CODOTDEVOLUCION, CODPRODUCTO, CANTIDAD, PRECIO, COSTOULTIMO, COSTOPP, PORCENTAJEIVA, CODMONEDAPRODUCTO) VALUES(" & _
                                   (i + 1) & ", " & codigo & ", @CODPRODUCTO, @CANTIDAD, " & precio & ", @COSTOULTIMO, @COSTOPP, @PORCENTAJEIVA, @CODMONEDA)" & vbCrLf & _
                                   "IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO) BEGIN " & _
                                   "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO END " & _
                                   "ELSE BEGIN INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, UBICACION, FECGRA) " & _
                                   "VALUES(@CODPRODUCTO, " & codSucursal & ", + @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                                   " '', GETDATE()) END " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", Decimal.Parse(costoUltimo, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTOPP", Decimal.Parse(costoPP, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", Decimal.Parse(porcentajeIVA, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalle.Rows(i)("CODMONEDA"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            Dim Mac As String = GetMacAddress()
            Dim Host As String
            Dim IPAddr As String

            Host = GetHostName()
            Dim oIPHost As IPHostEntry = GetHostByName(Host)
            IPAddr = oIPHost.AddressList(0).ToString()
            auditoria.InsertarMovimiento("Devolucion de Materiales", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                                                            & "Pedido Nº = " & funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", codOTPEDIDO, codEmpresa), _
                                             num, "", "", "", fechaMovimiento, _
                                             "", "", "", _
                                             detalle.Rows.Count, _
                                             0, 1, 0, _
                                             IPAddr, Mac, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True


        Catch ex As Exception
            ' The message appears here before the rollback, whereas Insertar shows it after.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarDevolucionMateriales")
            Catch ex2 As Exception
                If myTrans.Connection Is Nothing Then
                    Return False
                Else
                    Return False
                End If
            End Try
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the first non-null MacAddress, or an empty
    ''' string if none has one. Using disposes the searcher and the collection even on early return.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim strSelect As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using objSearcher As New ManagementObjectSearcher(strSelect)
            Dim objManagement As ManagementObject
            Dim sMacAddress As String
            Using moc As ManagementObjectCollection = objSearcher.Get
                For Each objManagement In moc
                    sMacAddress = objManagement.Item("MacAddress")
                    If Not sMacAddress Is Nothing Then
                        Return sMacAddress
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Removes a return in one transaction. It subtracts the stored lines from branch stock,
    ''' deletes the lines and then the header, and audits. detalle supplies only the line count for
    ''' the audit.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal num As String, _
                              ByVal codComprobante As Long, ByVal fechaMovimiento As String, _
                              ByVal codOTPedido As Long, ByVal detalle As DataTable, _
                              ByVal codSucursal As Long, ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, _
                              Optional ByVal codtecnico As String = "") As Boolean


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucionMateriales")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            ' The same reversal batch as in Modificar; the quantities come from the database, not
            ' from detalle.
            sql = " SET XACT_ABORT ON " & _
                  " DECLARE @CODIGO AS NUMERIC(18,0) " & _
                  " DECLARE @CODPRODUCTO AS NUMERIC(18,0) " & _
                  " DECLARE @CODSUCURSAL AS NUMERIC(18,0) " & _
                  " DECLARE @CANTIDAD AS NUMERIC(18,5) " & _
                  " SET @CODIGO = " & codigo & " " & _
                  " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                  " SELECT D.CODPRODUCTO, C.CODSUCURSAL, D.CANTIDAD " & _
                  " FROM OTDEVOLUCIONCABECERA C INNER JOIN OTDEVOLUCIONDETALLE D ON C.CODOTDEVOLUCION = D.CODOTDEVOLUCION " & _
                  " WHERE C.CODOTDEVOLUCION = @CODIGO " & _
                  " OPEN CURSOR_DETALLE " & _
                  " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO, @CODSUCURSAL, @CANTIDAD " & _
                  " WHILE @@FETCH_STATUS = 0 " & _
                  " BEGIN " & _
                  " IF EXISTS(SELECT CANTIDAD FROM PRODUCTOSUCURSAL " & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                  " AND CODPRODUCTO = @CODPRODUCTO) " & _
                  " BEGIN " & _
                  " BEGIN TRAN " & _
                  " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                  " AND CODPRODUCTO = @CODPRODUCTO " & _
                  "   IF @@ERROR = 0 " & _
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
                  " VALUES(@CODPRODUCTO, @CODSUCURSAL, - @CANTIDAD, 0, CONVERT(VARCHAR, GETDATE(), 103), " & _
                  " '', GETDATE()) " & _
                  "   IF @@ERROR = 0 " & _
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
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            ' Detail rows go before their header, and after the cursor has read them.
            sql = "DELETE FROM OTDEVOLUCIONDETALLE WHERE CODOTDEVOLUCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM OTDEVOLUCIONCABECERA WHERE CODOTDEVOLUCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim Mac As String = GetMacAddress()
            Dim Host As String
            Dim IPAddr As String

            Host = GetHostName()
            Dim oIPHost As IPHostEntry = GetHostByName(Host)
            IPAddr = oIPHost.AddressList(0).ToString()
            auditoria.InsertarMovimiento("Devolucion de Materiales", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) _
                                                         & "Pedido Nº = " & funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", codOTPedido, codEmpresa), _
                                         num, "", "", "", fechaMovimiento, _
                                         "", "", "", _
                                         detalle.Rows.Count, _
                                         0, 0, 1, _
                                         IPAddr, Mac, codUsuario, codEmpresa, cmd)

            ' The stock reversal, both deletes and the audit call become lasting together here.
            myTrans.Commit()
            Return True


        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarDevolucionMateriales")
            Catch ex2 As Exception
                If myTrans.Connection Is Nothing Then
                    Return False
                Else
                    Return False
                End If
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Fills dtCodigo with return codes for one company: the argument is compared with CODEMPRESA.
    ''' On error it returns what was filled, possibly nothing, without a message.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter()
        sql = ""
        sql = "SELECT CODOTDEVOLUCION FROM OTDEVOLUCIONCABECERA WHERE CODEMPRESA = " & codigo & " "
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill adds rows to the same table instance; the earlier Clear keeps results from
            ' piling up across calls.
            da.Fill(dtCodigo)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo

    End Function

    ''' <summary>
    ''' Loads one return's header with display fields for branch, voucher type, order request, its
    ''' work order and currency. Because all joins are inner, a missing related row yields no rows.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The movement date comes back as dd/mm/yyyy text (style 103), the same style the stock
        ' rows use for ULTIMOINVENTARIO.
        sql = " SELECT S.CODSUCURSAL, " & _
              " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " TC.CODCOMPROBANTE, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              " RTRIM(TC.DESCOMPROBANTE) AS TIPOCOMPROBANTE, " & _
              " OTDC.NUMOTDEVOLUCION AS NUMERO, " & _
              " OTPC.CODOTPEDIDO AS CODOTPEDIDO, OTPC.NUMOTPEDIDO AS NUMOTPEDIDO, " & _
              " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              " OT.CODOT AS CODOT, OT.NUMOT AS NUMOT, " & _
              " OTDC.COTIZACION1, OTDC.COTIZACION2, " & _
              " CONVERT(VARCHAR(10), OTDC.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO " & _
              " FROM OTDEVOLUCIONCABECERA OTDC INNER JOIN SUCURSAL S ON OTDC.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON OTDC.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN OTPEDIDOCABECERA OTPC ON OTPC.CODOTPEDIDO = OTDC.CODOTPEDIDO " & _
              " INNER JOIN OTCABECERA OT ON OTPC.CODOT = OT.CODOT " & _
              " INNER JOIN MONEDA M ON OTDC.CODMONEDA = M.CODMONEDA " & _
              " WHERE OTDC.CODOTDEVOLUCION = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Loads one return's lines in CODDETALLE order. The line currency comes back under the name
    ''' CODMONEDA, so the columns carry the names that Insertar and Modificar read from detalle.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' CANTIDAD and PRECIO are selected twice. The adapter keeps the first under the plain name
        ' and gives the repeats numbered names such as CANTIDAD1.
        sql = " SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, OTDD.CANTIDAD, OTDD.PRECIO, " & _
              "OTDD.CANTIDAD, OTDD.PRECIO, OTDD.COSTOULTIMO, OTDD.COSTOPP, OTDD.PORCENTAJEIVA, " & _
              "OTDD.CODMONEDAPRODUCTO AS CODMONEDA " & _
              "FROM OTDEVOLUCIONDETALLE OTDD INNER JOIN PRODUCTOS P ON OTDD.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE OTDD.CODOTDEVOLUCION = " & codigo & " ORDER BY OTDD.CODDETALLE"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle

    End Function


End Class

' Stores workshop work orders in SQL Server: each order has a header row, product lines that move
' branch stock, service lines with a mechanic and hours, and, when the order flag is 1, a row in
' the vehicle's revision schedule. Insertar, Modificar and Eliminar each open the shared
' connection through ser and run every statement on one serializable transaction through the
' shared command. They then write an audit entry through that same command and commit, rolling
' back and returning False on failure. The DsRecorrer methods and the two Datos lookups clear,
' refill and return reusable DataTable fields. Because the connection, command, transaction, SQL
' text and scratch values are fields, calls on one instance must run one at a time.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Net
Imports System.Management


Public Class SentOrdenTrabajoTaller
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    ''' <summary>
    ''' ser opens sqlc at the start of every method and closes it in each Finally, so the connection
    ''' is open only for the length of one call.
    ''' </summary>
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Each writing method replaces myTrans and points cmd.Transaction at it before any statement
    ''' runs; the audit call later relies on cmd still carrying it.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' dtCodigo and dtDescripcion are built here and the other tables in New. Each lookup clears
    ''' and refills the same instance and returns it, so a caller holding an earlier result sees it
    ''' change on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtProducto As DataTable
    Dim dtServicio As DataTable
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As DataTable
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' costo is scratch text for the current line's cost. The field total is only written where no
    ''' parameter of that name hides it, as in Eliminar.
    ''' </summary>
    Dim costo As String
    Dim total As String
   
    ''' <summary>
    ''' i is a field rather than a local; it counts the line loops and also builds the per-row
    ''' parameter suffixes.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Creates the command and an unopened connection once per instance; every later call reuses
    ''' these two objects instead of making new ones.
    ''' </summary>
    Public Sub New()
        ' DsRecorrerDetalleServicio and DsRecorrerDetalleProducto both fill this table, so the
        ' header that DsRecorrerDescripcion returns is not cleared under the form's bindings.
        ' Only rows are cleared, so columns from an earlier fill stay in its schema.
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtServicio = New DataTable("TIPOSERVICIOS")
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Adds a new order in one transaction: header, optional schedule row, product lines with their
    ''' stock moves, service lines, then the audit entry. Returns True only after Commit; any
    ''' exception rolls back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal numorden As String, ByVal codvehiculo As Long, ByVal kilometrajeactual As String, ByVal fechaentrada As String, ByVal fechasalida As String, ByVal observacion As String, ByVal total As String, ByVal orden As Long, ByVal kmproximo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codsucursal As String, ByVal detalle As DataTable, ByVal detalle1 As DataTable, ByVal sucursal As Long, ByVal CodCompra As String) As Boolean

        Dim codigo As Long
        Dim numero As String

        ' A purchase code of 0 becomes the text "NULL", which ValorSql turns into DBNull, so
        ' CODCOMPRA is stored empty rather than as 0. VB compares the string with 0 numerically,
        ' so "0" matches.
        If CodCompra = 0 Then
            CodCompra = "NULL"
        End If

        ' Abrir runs before the Try, so a failure to open the connection reaches the caller as an
        ' exception instead of a False result.
        ser.Abrir(sqlc)
        ' Serializable isolation keeps the ranges read by the MAX(...) + 1 lookups locked until
        ' commit. The transaction name is the one the Catch passes to Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "InsertarOrdenTrabajoTaller")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            If codsucursal = 0 Then
                codsucursal = "NULL"
            End If

            sql = ""
            ' The new key is the highest CODORDENTALLER plus one, or 1 on an empty table; with
            ' keys 1 to 41 present the order gets 42. The trailing SELECT hands back that key and
            ' the order number. SALIDAREAL and REVISADO start NULL, CODSUCURSALORIGEN gets
            ' sucursal and FECGRA the server time.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODORDENTALLER), 0) + 1 " & _
                                 "FROM ORDENTRABAJOTALLER) " & _
                  "INSERT INTO ORDENTRABAJOTALLER ( " & _
                    "CODORDENTALLER," & _
                    "NUMORDENTALLER," & _
                    "CODVEHICULO," & _
                    "KILOMETRAJEACTUAL," & _
                    "FECHAENTRADA," & _
                    "FECHASALIDA," & _
                    "SALIDAREAL," & _
                    "OBSERVACION," & _
                    "TOTAL," & _
                    "ORDEN_M," & _
                    "REVISADO," & _
                    "KMPROXIMO," & _
                    "CODUSUARIO," & _
                    "CODEMPRESA," & _
                    "FECGRA," & _
                    "CODSUCURSAL," & _
                    "CODSUCURSALORIGEN," & _
                    "CODCOMPRA " & _
                  ")" & _
                  "VALUES(" & _
                    "@CODIGO, " & _
                    "@NUMORDEN," & _
                    codvehiculo & "," & _
                    "@KILOMETRAJEACTUAL," & _
                    "@FECHAENTRADA," & _
                    "@FECHASALIDA, " & _
                    "NULL , " & _
                    "@OBSERVACION," & _
                    "@TOTAL," & _
                    orden & "," & _
                    "NULL," & _
                    "@KMPROXIMO," & _
                    codUsuario & "," & _
                    codEmpresa & ", " & _
                    "GETDATE()," & _
                    "@CODSUCURSAL , " & sucursal & ", @CODCOMPRA" & _
                ")" & vbNewLine & _
                  "SELECT @CODIGO AS CODIGO , @NUMORDEN AS NUMERO "

            Me.cmd.CommandText = sql
            Me.cmd.Parameters.Clear()
            ' If(x, "") sends an empty string for a Nothing argument, so no parameter is left
            ' without a value.
            Me.cmd.Parameters.AddWithValue("@NUMORDEN", If(numorden, ""))
            Me.cmd.Parameters.AddWithValue("@KILOMETRAJEACTUAL", If(kilometrajeactual, ""))
            Me.cmd.Parameters.AddWithValue("@FECHAENTRADA", If(fechaentrada, ""))
            Me.cmd.Parameters.AddWithValue("@FECHASALIDA", If(fechasalida, ""))
            Me.cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            Me.cmd.Parameters.AddWithValue("@TOTAL", ValorSql(total))
            Me.cmd.Parameters.AddWithValue("@KMPROXIMO", If(kmproximo, ""))
            Me.cmd.Parameters.AddWithValue("@CODSUCURSAL", ValorSql(codsucursal))
            Me.cmd.Parameters.AddWithValue("@CODCOMPRA", ValorSql(CodCompra))
            ' codigo read from this result is the key that every later statement in the method
            ' ties its rows to.
            Me.dr = cmd.ExecuteReader()
            If dr.HasRows = True Then
                Me.dr.Read()
                codigo = CLng(Me.dr.Item("CODIGO"))
                numero = CStr(Me.dr.Item("NUMERO"))
                Me.dr.Close()
            End If
            Me.cmd.Parameters.Clear()

            ' orden = 1 puts the order into the vehicle's revision schedule.
            If orden = 1 Then

                sql = ""
                ' Closes the vehicle's pending schedule rows: a NULL FECHAREVISION becomes '0'
                ' through ISNULL, which matches the '0' built from CInt(0), so only rows not yet
                ' revised get today's date.
                sql = " UPDATE PLANILLAREVISION SET FECHAREVISION = GETDATE() " & _
                        "WHERE CODVEHICULO = " & codvehiculo & _
                        " AND ISNULL(CONVERT (VARCHAR(20),FECHAREVISION,103),0) = '" & CInt(0) & "' "

                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()

                sql = ""
                ' The new schedule row takes the next CODPLANILLA (MAX + 1, or 1 when empty),
                ' links to this order and keeps the current and next kilometre values. Its
                ' FECHAREVISION is NULL, so after the update above it is the vehicle's only
                ' pending row.
                sql = sql & _
                    " DECLARE @CODIGOPLANILLA AS NUMERIC(18) " & _
                    "SET @CODIGOPLANILLA = (SELECT ISNULL(MAX(CODPLANILLA), 0) + 1 " & _
                    "FROM PLANILLAREVISION) " & _
                    "INSERT INTO PLANILLAREVISION ( " & _
                    "CODPLANILLA," & _
                    "CODORDENTALLER," & _
                    "CODVEHICULO," & _
                    "KMACTUAL," & _
                    "REVISARKM," & _
                    "FECHAREVISION" & _
                    ")" & _
                    "VALUES(" & _
                    "@CODIGOPLANILLA, " & _
                    codigo & " ," & _
                    codvehiculo & "," & _
                    "@KILOMETRAJEACTUAL," & _
                    "@KMPROXIMO, " & _
                    "NULL)"

                Me.cmd.CommandText = sql
                ' Only the two kilometre values are bound; the order key and the vehicle are
                ' written into the text.
                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@KILOMETRAJEACTUAL", If(kilometrajeactual, ""))
                Me.cmd.Parameters.AddWithValue("@KMPROXIMO", If(kmproximo, ""))
                Me.cmd.ExecuteNonQuery()
                Me.cmd.Parameters.Clear()

            End If

            ' All product lines go to the server as one batch. Variables are declared once at its
            ' head, because T-SQL rejects a second DECLARE of the same name in one batch; each row
            ' then adds an INSERT plus its stock block.
            If detalle.Rows.Count <> 0 Then

                sql = ""
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & _
                        "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                        "DECLARE @FECHA VARCHAR(10) " & _
                        "DECLARE @CONTROLASTOCK NUMERIC(1) " & _
                        "DECLARE @CANTIDAD NUMERIC(18,5) " & vbNewLine
                Me.cmd.Parameters.Clear()
                ' @FECHAENTRADA is bound once and read by every row's stock block as the
                ' ULTIMOINVENTARIO date of a new branch row.
                Me.cmd.Parameters.AddWithValue("@FECHAENTRADA", If(fechaentrada, ""))

                For i = 0 To detalle.Rows.Count - 1
                    costo = CStr(detalle.Rows(i).Item("Costo"))
                    ' Dots are dropped and the comma becomes the decimal point, so "1.250,50"
                    ' becomes "1250.50" and "2,5" becomes "2.5" before it reaches COSTOUNITARIO,
                    ' and likewise TOTAL for the quantity.
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    ' total here is the parameter, already sent as @TOTAL above. From this point
                    ' it holds the last converted line amount, and that value is what the audit
                    ' entry receives.
                    total = CStr(detalle.Rows(i).Item("Cantidad"))
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    ' The index suffix keeps each row's values apart in the single command. For
                    ' two rows the batch uses @PRODUCTO_0, @COSTO_0 and @CANTIDAD_0, then
                    ' @PRODUCTO_1 and so on.
                    Me.cmd.Parameters.AddWithValue("@PRODUCTO_" & i, detalle.Rows(i).Item("CodProducto"))
                    Me.cmd.Parameters.AddWithValue("@COSTO_" & i, costo)
                    Me.cmd.Parameters.AddWithValue("@CANTIDAD_" & i, total)
                    sql = sql & "INSERT INTO ORDENTALLERPRODUCTO(CODORDENTALLER, CODPRODUCTO, COSTOUNITARIO,TOTAL) " & _
                                "VALUES(" & codigo & ", " & _
                                        "@PRODUCTO_" & i & ", " & _
                                        "@COSTO_" & i & ", " & _
                                        "@CANTIDAD_" & i & ")" & vbNewLine

                    ' Stock moves only for products with CONTROLASTOCK = 1; an unknown product
                    ' reads as 0 through the outer ISNULL and is skipped. An existing branch row
                    ' is reduced by the quantity. Otherwise a branch row is created with that
                    ' quantity taken out (a negative stock) and the entry date as ULTIMOINVENTARIO.
                    sql = sql & _
                        " SET @CODPRODUCTO = @PRODUCTO_" & i & _
                        " SET @CONTROLASTOCK =  ISNULL((SELECT ISNULL(CONTROLASTOCK,0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO_" & i & "),0) " & _
                        "SET @FECHA = @FECHAENTRADA " & _
                        " SET @CODSUCURSAL = " & sucursal & _
                        "  SET @CANTIDAD  = @CANTIDAD_" & i & " " & vbNewLine & _
                        "IF @CONTROLASTOCK = 1   " & _
         "BEGIN  " & _
         "IF EXISTS(SELECT CODPRODUCTO  FROM PRODUCTOSUCURSAL  WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL)   " & _
         "BEGIN     UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
         "    WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL   " & _
         "END " & vbNewLine & _
         " ELSE     " & _
         " BEGIN           " & _
         "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
         "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & vbTab & _
         "        VALUES(@CODPRODUCTO,@CODSUCURSAL,-@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
         " END END " & vbNewLine
                Next
            
                ' One round trip runs every line. An error in any statement surfaces here, and the
                ' Catch rolls the whole transaction back, header included.
                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()

            End If

            If detalle1.Rows.Count <> 0 Then

                sql = ""
                ' Clearing first is needed because the product batch left names such as @COSTO_0
                ' in the collection, and adding them again would put the same name in the command
                ' twice.
                Me.cmd.Parameters.Clear()
                For i = 0 To detalle1.Rows.Count - 1

                    costo = CStr(detalle1.Rows(i).Item("Costo"))
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    total = CStr(detalle1.Rows(i).Item("Cantidad"))
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    Me.cmd.Parameters.AddWithValue("@SERVICIO_" & i, detalle1.Rows(i).Item("CodServicio"))
                    Me.cmd.Parameters.AddWithValue("@MECANICO_" & i, detalle1.Rows(i).Item("CodMecanico"))
                    Me.cmd.Parameters.AddWithValue("@COSTO_" & i, costo)
                    ' In a service row Cantidad is the hours worked, stored in HORASTRABAJO after
                    ' the same dot-and-comma conversion used for products.
                    Me.cmd.Parameters.AddWithValue("@HORAS_" & i, total)
                    ' Service lines touch no stock; each row is one INSERT tied to codigo with its
                    ' service, mechanic, cost and hours.
                    sql = sql & "INSERT INTO ORDENTALLERSERVICIO(CODORDENTALLER, CODSERVICIO, CODMECANICO,COSTOUNITARIO,HORASTRABAJO) " & _
                                "VALUES(" & codigo & ", " & _
                                        "@SERVICIO_" & i & ", " & _
                                        "@MECANICO_" & i & " , " & _
                                        "@COSTO_" & i & ", " & _
                                        "@HORAS_" & i & ")"
                Next

                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()
            End If

            ' The audit entry records the machine: the first IP-enabled adapter's MAC address and
            ' the first address the DNS lookup returns for this host name.
            Dim macAddr As String = GetMacAddress()

            Dim hostName As String
            hostName = Dns.GetHostName()
            Dim hostInfo As IPHostEntry
            hostInfo = Dns.GetHostByName(hostName)
            Dim Hostname1 As String = ""
            Hostname1 = hostInfo.AddressList(0).ToString()

            Me.cmd.Parameters.Clear()
            ' The audit call starts from an empty parameter collection on the same command, which
            ' still holds the open connection and transaction, so whatever it runs through cmd
            ' belongs to this transaction. Insertar passes the flags 1, 0, 0, Modificar passes 0,
            ' 1, 0 and Eliminar passes 0, 0, 1.
            auditoria.InsertarMovimiento("Orden de TrabajoTaller", "", "", numero, "", "", "", fechaentrada, "", observacion, total, CStr(detalle.Rows.Count), 1, 0, 0, Hostname1, macAddr, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Rollback uses the name given at BeginTransaction. If the rollback itself throws,
                ' the method still returns False, and Finally closes the connection either way.
                myTrans.Rollback("InsertarOrdenTrabajoTaller")
                MsgBox(ex.ToString)
            Catch
                If Not myTrans.Connection Is Nothing Then

                    Return False
                End If
            End Try
            Return False

        Finally
            ' Finally runs on success and on failure, so the parameters are emptied and the
            ' connection is closed before the Boolean reaches the caller.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Rewrites an existing order in one transaction. It first gives back to branch stock the
    ''' quantities of the order's stored product lines, then updates the header and schedule. Next
    ''' it deletes and reinserts every product line, taking stock again, and every service line, and
    ''' finally writes the audit entry. The give-back must come before the product lines are
    ''' deleted, because its cursor reads the old quantities from ORDENTALLERPRODUCTO.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal codvehiculo As Long, ByVal orden As Long, ByVal fechaentrada As String, ByVal fechasalida As String, ByVal observacion As String, ByVal kilometrajeactual As String, ByVal kmproximo As String, ByVal total As String, ByVal codsucursal As String, ByVal detalle As DataTable, ByVal detalle1 As DataTable, ByVal sucursal As Long, ByVal CodCompra As String) As Boolean

        If CodCompra = 0 Then
            CodCompra = "NULL"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "ModificarOrdenTrabajoTaller")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The cursor walks the stored lines whose product has CONTROLASTOCK = 1 and adds each
            ' TOTAL back to that product's row for branch sucursal. A product with no row in that
            ' branch is left alone, since only UPDATE runs. For example, a stored line of 3 units
            ' on a branch row at 7 leaves it at 10 before the new lines take stock out again.
            sql = "DECLARE @CODIGO NUMERIC(18) " & _
                   " DECLARE @CODPRODUCTO NUMERIC(18) " & _
                   " DECLARE @CODSUCURSAL NUMERIC(18) " & _
                   " DECLARE @CANTIDAD NUMERIC(18,5) " & _
                   " SET @CODSUCURSAL = " & sucursal & " " & _
                   " SET @CODIGO = " & codigo & " " & _
                   " DECLARE CURSOR_DETALLE CURSOR FOR " & _
                   " SELECT OTP.CODPRODUCTO,OTP.TOTAL " & _
                   "FROM ORDENTALLERPRODUCTO OTP " & _
                   " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OTP.CODPRODUCTO " & _
                   " WHERE P.CONTROLASTOCK = 1 AND OTP.CODORDENTALLER = @CODIGO " & _
                   " OPEN CURSOR_DETALLE " & _
                   " FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD " & _
                   " WHILE @@FETCH_STATUS = 0 " & _
                   " BEGIN " & vbTab & vbTab & vbTab & _
                   "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbTab & vbTab & vbTab & _
                   "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbTab & _
                   "FETCH NEXT FROM CURSOR_DETALLE INTO @CODPRODUCTO,@CANTIDAD " & _
                   " END " & _
                   " DEALLOCATE CURSOR_DETALLE "

            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            ' An empty next-kilometre value becomes "NULL" here so ValorSql sends DBNull for the
            ' header update and the schedule row.
            If kmproximo = "" Then
                kmproximo = "NULL"
            End If

            ' As in Insertar, a branch code of 0 is stored as NULL.
            If codsucursal = 0 Then
                codsucursal = "NULL"
            End If

            sql = ""
            ' CODVEHICULO, NUMORDENTALLER and CODSUCURSALORIGEN are not in the SET list, so an
            ' edit keeps the vehicle, number and origin branch written by the insert.
            sql = "UPDATE ORDENTRABAJOTALLER " & _
                    " SET  FECHAENTRADA = @FECHAENTRADA, " & _
                    " FECHASALIDA = @FECHASALIDA , " & _
                    " KILOMETRAJEACTUAL= @KILOMETRAJEACTUAL, " & _
                    " KMPROXIMO= @KMPROXIMO, " & _
                    " OBSERVACION= @OBSERVACION, " & _
                    " ORDEN_M = " & orden & " , " & _
                    " CODSUCURSAL = @CODSUCURSAL , " & _
                    " TOTAL = @TOTAL, " & _
                    " FECGRA = GETDATE() , " & _
                    " CODCOMPRA = @CODCOMPRA " & _
                    " WHERE CODORDENTALLER = " & codigo & ""

            Me.cmd.CommandText = sql
            Me.cmd.Parameters.Clear()
            Me.cmd.Parameters.AddWithValue("@FECHAENTRADA", If(fechaentrada, ""))
            Me.cmd.Parameters.AddWithValue("@FECHASALIDA", If(fechasalida, ""))
            Me.cmd.Parameters.AddWithValue("@KILOMETRAJEACTUAL", ValorSql(kilometrajeactual))
            Me.cmd.Parameters.AddWithValue("@KMPROXIMO", ValorSql(kmproximo))
            Me.cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            Me.cmd.Parameters.AddWithValue("@CODSUCURSAL", ValorSql(codsucursal))
            Me.cmd.Parameters.AddWithValue("@TOTAL", ValorSql(total))
            Me.cmd.Parameters.AddWithValue("@CODCOMPRA", ValorSql(CodCompra))
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            If orden = 1 Then

                sql = ""
                ' As on insert, the vehicle's unrevised rows get today's date. This includes this
                ' order's own row if it was still pending, and the next batch reopens that row.
                sql = " UPDATE PLANILLAREVISION SET FECHAREVISION = GETDATE() " & _
                        "WHERE CODVEHICULO = " & codvehiculo & _
                        " AND ISNULL(CONVERT (VARCHAR(20),FECHAREVISION,103),0) = '" & CInt(0) & "' "

                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()

                sql = ""
                ' If the vehicle has no schedule row for this order, one is added as in Insertar.
                ' Otherwise that row's FECHAREVISION goes back to NULL, undoing the date the
                ' previous statement gave it, so this order stays the pending one. @CODIGOPLANILLA
                ' is computed in both cases but is used only on insert.
                sql = sql & _
                    " DECLARE @CODIGOPLANILLA AS NUMERIC(18) " & _
                    "SET @CODIGOPLANILLA = (SELECT ISNULL(MAX(CODPLANILLA), 0) + 1 " & _
                    "FROM PLANILLAREVISION) " & _
                    "IF NOT EXISTS(SELECT CODPLANILLA          FROM PLANILLAREVISION           WHERE CODVEHICULO = " & codvehiculo & _
                    " AND CODORDENTALLER =  " & codigo & " ) BEGIN  " & _
                    " INSERT INTO PLANILLAREVISION ( " & _
                    "CODPLANILLA," & _
                    "CODORDENTALLER," & _
                    "CODVEHICULO," & _
                    "KMACTUAL," & _
                    "REVISARKM, " & _
                    "FECHAREVISION) " & _
                    "VALUES(" & _
                    "@CODIGOPLANILLA, " & _
                    codigo & " ," & _
                    codvehiculo & "," & _
                    "@KILOMETRAJEACTUAL," & _
                    "@KMPROXIMO, NULL)" & _
                    "END ELSE    BEGIN         UPDATE PLANILLAREVISION SET FECHAREVISION = NULL        WHERE CODORDENTALLER = " & codigo & "  END "

                Me.cmd.CommandText = sql
                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@KILOMETRAJEACTUAL", If(kilometrajeactual, ""))
                Me.cmd.Parameters.AddWithValue("@KMPROXIMO", ValorSql(kmproximo))
                Me.cmd.ExecuteNonQuery()
                Me.cmd.Parameters.Clear()

            End If

            sql = ""
            ' The old product lines are removed only after the cursor has returned their stock;
            ' the loop below takes stock for the new lines and inserts them.
            sql = "DELETE FROM ORDENTALLERPRODUCTO WHERE CODORDENTALLER = " & codigo & ""
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            ' An empty detalle leaves the order with no product lines, and the stock returned by
            ' the cursor is not taken out again.
            If detalle.Rows.Count <> 0 Then

                sql = ""
                ' Unlike Insertar, each row's stock block comes before its INSERT; both statements
                ' sit in the same batch and transaction.
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & _
                        "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                        "DECLARE @FECHA VARCHAR(10)  " & _
                        "DECLARE @CONTROLASTOCK NUMERIC(1) " & _
                        "DECLARE @CANTIDAD NUMERIC(18,5) " & vbNewLine
                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@FECHAENTRADA", If(fechaentrada, ""))

                For i = 0 To detalle.Rows.Count - 1
                    costo = CStr(detalle.Rows(i).Item("Costo"))
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    total = CStr(detalle.Rows(i).Item("Cantidad"))
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    Me.cmd.Parameters.AddWithValue("@PRODUCTO_" & i, detalle.Rows(i).Item("CodProducto"))
                    Me.cmd.Parameters.AddWithValue("@COSTO_" & i, costo)
                    Me.cmd.Parameters.AddWithValue("@CANTIDAD_" & i, total)
                    sql = sql & _
                          " SET @CODPRODUCTO = @PRODUCTO_" & i & _
                                " SET @CONTROLASTOCK =  ISNULL((SELECT ISNULL(CONTROLASTOCK,0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO_" & i & "),0) " & _
                                "SET @FECHA = @FECHAENTRADA " & _
                                " SET @CODSUCURSAL = " & sucursal & _
                                " SET @CANTIDAD  = @CANTIDAD_" & i & " " & _
                                "IF @CONTROLASTOCK = 1  " & _
                                "BEGIN  IF EXISTS(SELECT CODPRODUCTO " & _
                                "         FROM PRODUCTOSUCURSAL " & _
                                "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                                " BEGIN " & vbTab & "        " & _
                                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & vbTab & _
                                "        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                                " END  ELSE  BEGIN " & vbTab & _
                                "        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                                "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & vbTab & _
                                "        VALUES(@CODPRODUCTO,@CODSUCURSAL,-@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL) " & _
                                "   END END "
                    sql = sql & "INSERT INTO ORDENTALLERPRODUCTO(CODORDENTALLER, CODPRODUCTO, COSTOUNITARIO,TOTAL) " & _
                            "VALUES(" & codigo & ", " & _
                                    "@PRODUCTO_" & i & ", " & _
                                    "@COSTO_" & i & ", " & _
                                    "@CANTIDAD_" & i & ")" & vbNewLine
                Next

                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()

            End If

            sql = ""
            ' Service lines are replaced wholesale: every old row is deleted and each row of
            ' detalle1 is inserted again, so an empty detalle1 leaves the order without services.
            sql = "DELETE FROM ORDENTALLERSERVICIO WHERE CODORDENTALLER = " & codigo & ""
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            If detalle1.Rows.Count <> 0 Then

                sql = ""
                Me.cmd.Parameters.Clear()
                For i = 0 To detalle1.Rows.Count - 1

                    costo = CStr(detalle1.Rows(i).Item("Costo"))
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")

                    total = CStr(detalle1.Rows(i).Item("Cantidad"))
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    Me.cmd.Parameters.AddWithValue("@SERVICIO_" & i, detalle1.Rows(i).Item("CodServicio"))
                    Me.cmd.Parameters.AddWithValue("@MECANICO_" & i, detalle1.Rows(i).Item("CodMecanico"))
                    Me.cmd.Parameters.AddWithValue("@COSTO_" & i, costo)
                    Me.cmd.Parameters.AddWithValue("@HORAS_" & i, total)
                    sql = sql & "INSERT INTO ORDENTALLERSERVICIO(CODORDENTALLER, CODSERVICIO, CODMECANICO,COSTOUNITARIO,HORASTRABAJO) " & _
                                "VALUES(" & codigo & ", " & _
                                        "@SERVICIO_" & i & ", " & _
                                        "@MECANICO_" & i & " , " & _
                                        "@COSTO_" & i & ", " & _
                                        "@HORAS_" & i & ")"
                Next

                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()
            End If

            Dim macAddr As String = GetMacAddress()

            Dim hostName As String
            hostName = Dns.GetHostName()
            Dim hostInfo As IPHostEntry
            hostInfo = Dns.GetHostByName(hostName)
            Dim Hostname1 As String = ""
            Hostname1 = hostInfo.AddressList(0).ToString()

            Me.cmd.Parameters.Clear()
            ' Here numero comes from the caller rather than from the database, and the flags 0, 1,
            ' 0 set this entry apart from the insert and delete audits.
            auditoria.InsertarMovimiento("Orden de TrabajoTaller", "", "", numero, "", "", "", fechaentrada, "", observacion, total, CStr(detalle.Rows.Count), 0, 1, 0, Hostname1, macAddr, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' The error is shown only when the rollback itself fails with a SqlException; a
                ' rollback that succeeds returns False with no message.
                myTrans.Rollback("ModificarOrdenTrabajoTaller")
            Catch e1 As SqlException
                Dim ex2 As SqlException = e1
                MsgBox(ex2.ToString)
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
    ''' Asks WMI for network adapters with IP enabled and returns the first MacAddress that is not
    ''' Nothing, or an empty string when none has one. The Using blocks dispose the searcher and its
    ''' result collection even on the early Return.
    ''' </summary>
    Private Shared Function GetMacAddress() As [String]
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using managObjS As New ManagementObjectSearcher(query)
            Using searchProcedure As ManagementObjectCollection = managObjS.Get()
                Dim PC As ManagementObject
                Dim macAddress As String

                For Each PC In searchProcedure
                    macAddress = CStr(PC("MacAddress"))
                    If Not macAddress Is Nothing Then
                        Return macAddress
                    End If
                Next
            End Using
        End Using

        Return ""
    End Function

    ''' <summary>
    ''' Turns the marker text "NULL" into DBNull.Value so the parameter goes to SQL Server as NULL;
    ''' any other text is passed unchanged. For example, codsucursal 0 becomes "NULL" and then
    ''' DBNull, while "15" stays "15".
    ''' </summary>
    Private Shared Function ValorSql(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Reopens an order by clearing REVISADO and SALIDAREAL in its header; lines, stock and
    ''' schedule are left as they are. Returns True after commit, False on any error, and always
    ''' closes the connection in Finally.
    ''' </summary>
    Function cambiaestadoordentrabajo(ByVal codigo As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "AbrirOrdenTrabajoTaller")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = " UPDATE ORDENTRABAJOTALLER SET REVISADO =  NULL , SALIDAREAL = NULL WHERE CODORDENTALLER = " & codigo & "  "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Deletes an order in one transaction. It removes the order's schedule rows, reopens the
    ''' vehicle's latest remaining schedule row and gives back stock for each product line in
    ''' detalle. It then deletes the product lines, service lines and header and writes the audit
    ''' entry. detalle must carry CODPRODUCTO and CANTIDAD columns.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal codvehiculo As Long, ByVal fechaentrada As String, ByVal observacion As String, ByVal detalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sucursal As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "EliminarOrdenTrabajoTaller")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM PLANILLAREVISION WHERE CODORDENTALLER = " & codigo & " "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            ' After this order's schedule rows are gone, the row with the highest remaining
            ' CODORDENTALLER for the vehicle gets FECHAREVISION NULL and becomes the pending one
            ' again. With no schedule rows left for the vehicle, @CODIGO is NULL and the UPDATE
            ' matches nothing.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  " SET @CODIGO = (SELECT MAX(CODORDENTALLER) FROM PLANILLAREVISION WHERE CODVEHICULO = " & codvehiculo & ") " & _
                  " UPDATE PLANILLAREVISION SET FECHAREVISION = NULL " & _
                  " WHERE CODORDENTALLER = @CODIGO  "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            ' Each line runs as its own command. Stock is only added back to an existing branch
            ' row of a CONTROLASTOCK = 1 product; unlike the insert path, no branch row is
            ' created. For example, "1.500,25" becomes 1500.25, and a branch row at 0 goes to
            ' 1500.25.
            For i = 0 To detalle.Rows.Count - 1
                total = CStr(detalle.Rows(i).Item("CANTIDAD"))
                total = total.Replace(".", "")
                total = total.Replace(",", ".")

                sql = ""
                sql = " DECLARE @CODSUCURSAL NUMERIC(18) " & _
                      " DECLARE @CONTROLASTOCK NUMERIC(1) " & _
                      " SET @CONTROLASTOCK =  ISNULL((SELECT ISNULL(CONTROLASTOCK,0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO),0) " & _
                      " SET @CODSUCURSAL = " & sucursal & _
                       "  IF @CONTROLASTOCK = 1 " & _
                       " BEGIN " & _
                       " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                       " WHERE CODSUCURSAL = @CODSUCURSAL " & _
                       " AND CODPRODUCTO = @PRODUCTO " & _
                       " END "
                Me.cmd.CommandText = sql
                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@PRODUCTO", detalle.Rows(i).Item("CODPRODUCTO"))
                Me.cmd.Parameters.AddWithValue("@CANTIDAD", total)
                Me.cmd.ExecuteNonQuery()
            Next

            sql = ""
            sql = "DELETE FROM ORDENTALLERPRODUCTO WHERE CODORDENTALLER = " & codigo & " "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENTALLERSERVICIO WHERE CODORDENTALLER = " & codigo & " "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            ' The header is deleted last, after the schedule, product and service rows that carry
            ' its CODORDENTALLER.
            sql = "DELETE FROM ORDENTRABAJOTALLER WHERE CODORDENTALLER = " & codigo & " "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()

            Dim macAddr As String = GetMacAddress()

            Dim hostName As String
            hostName = Dns.GetHostName()
            Dim hostInfo As IPHostEntry
            hostInfo = Dns.GetHostByName(hostName)
            Dim Hostname1 As String = ""
            Hostname1 = hostInfo.AddressList(0).ToString()

            Me.cmd.Parameters.Clear()
            ' The flags 0, 0, 1 mark the delete audit. total is the field, which the loop leaves
            ' at the last line's converted quantity.
            auditoria.InsertarMovimiento("Orden de TrabajoTaller", "", "", numero, "", "", "", fechaentrada, "", observacion, total, CStr(detalle.Rows.Count), 0, 0, 1, Hostname1, macAddr, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Unlike the other two writing methods, this one shows the error before it attempts
            ' the rollback.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarOrdenTrabajoTaller")
            Catch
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
    ''' The argument is matched against CODEMPRESA, so the result lists every order key of that
    ''' company. Errors are swallowed, which leaves the table empty after the row clear.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODORDENTALLER FROM ORDENTRABAJOTALLER WHERE CODEMPRESA = " & codigo & ""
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

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' Returns the header of one order with its dates split into style 103 day/month/year text
        ' and style 108 time text, and with NULLs turned into 0 or ''. Because of the INNER JOIN
        ' on VEHICULOS, an order whose vehicle row is missing returns nothing. Branches and
        ' purchase are LEFT JOINs, and only CODCOMPRA stays NULL when unset.
        sql = " SELECT RTRIM(OT.NUMORDENTALLER) AS NUMORDENTALLER,ISNULL(OT.CODVEHICULO,0) AS CODVEHICULO , " & _
              " RTRIM(V.NUMVEHICULO) AS NUMVEHICULO , RTRIM(V.DESVEHICULO) AS DESVEHICULO , " & _
              " ISNULL(OT.KILOMETRAJEACTUAL,0) AS KILOMETRAJEACTUAL, ISNULL(CONVERT(VARCHAR(10),OT.FECHAENTRADA,103),'') AS FECHAENTRADA , " & _
              " ISNULL(CONVERT(VARCHAR(10),OT.FECHAENTRADA,108),'')AS HORAENTRADA , " & _
              " ISNULL(CONVERT(VARCHAR(10),OT.FECHASALIDA,103),'')AS FECHASALIDA , " & _
              " ISNULL(CONVERT(VARCHAR(10),OT.FECHASALIDA,108),'')AS HORASALIDA , " & _
              " ISNULL(CONVERT(VARCHAR(10),OT.SALIDAREAL,103),'') AS SALIDAREAL , " & _
              " ISNULL(CONVERT(VARCHAR(10),OT.SALIDAREAL,108),'') AS HORAREAL , " & _
              " ISNULL(OT.REVISADO,0) AS REVISADO, ISNULL(OT.ORDEN_M,0) AS ORDEN ," & _
              "ISNULL(OT.KMPROXIMO,0) AS KMPROXIMO, " & _
              " RTRIM(OT.OBSERVACION) AS OBSERVACION, ISNULL(S.NUMSUCURSAL,'') AS NUMSUCURSAL,ISNULL(S.DESSUCURSAL,'')AS DESSUCURSAL, " & _
              " ISNULL(OT.TOTAL,0) AS TOTAL , " & _
              "ISNULL(OT.CODSUCURSALORIGEN,0) AS CODSUCURSALORIGEN,ISNULL(SU.NUMSUCURSAL,'') AS NUMSUCURSALORIGEN, " & _
              " ISNULL(SU.DESSUCURSAL,'')AS DESSUCURSALORIGEN, " & _
              " OT.CODCOMPRA AS CODCOMPRA, " & _
              " ISNULL(CS.NUMCOMPRA,'') AS NUMCOMPRA " & _
              " FROM ORDENTRABAJOTALLER OT " & _
              " INNER JOIN VEHICULOS V ON V.CODVEHICULO = OT.CODVEHICULO " & _
              " LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = OT.CODSUCURSAL " & _
              " LEFT OUTER JOIN SUCURSAL SU ON SU.CODSUCURSAL = OT.CODSUCURSALORIGEN " & _
              " LEFT OUTER JOIN COMPRAS CS ON OT.CODCOMPRA = CS.CODCOMPRA " & _
              " WHERE OT.CODORDENTALLER =  " & codigo & "  "
        ' Errors are swallowed here; the caller gets the cleared table and cannot tell a failure
        ' from an unknown order.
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
    ''' Lists the order's service lines with service and mechanic codes and texts, returning
    ''' HORASTRABAJO as TOTAL. A line whose service or mechanic row is missing is dropped by the
    ''' INNER JOINs. A later DsRecorrerDetalleProducto call empties this returned table.
    ''' </summary>
    Public Function DsRecorrerDetalleServicio(ByVal codigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
       
        sql = " SELECT OTS.CODORDENTALLER AS CODORDENTALLER , " & _
              " OTS.CODSERVICIO AS CODSERVICIO,  OTS.CODMECANICO AS CODMECANICO," & _
              " RTRIM(S.NUMSERVICIO) AS NUMSERVICIO,RTRIM(M.NUMMECANICO) AS NUMMECANICO ," & _
              " RTRIM(S.DESSERVICIO) AS DESSERVICIO, RTRIM(M.NOMBRE) AS DESMECANICO ," & _
              "ISNULL(OTS.COSTOUNITARIO,0) AS COSTO ,ISNULL(OTS.HORASTRABAJO,0) AS TOTAL " & _
              " FROM ORDENTALLERSERVICIO OTS " & _
              " INNER JOIN TIPOSERVICIOS S  ON S.CODSERVICIO = OTS.CODSERVICIO " & _
              " INNER JOIN MECANICO M  ON M.CODMECANICO = OTS.CODMECANICO " & _
              " WHERE OTS.CODORDENTALLER =  " & codigo & " "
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

    ''' <summary>
    ''' Lists the order's product lines with barcode and description, returning the stored quantity
    ''' as TOTAL and a NULL cost or quantity as 0. A line whose product is missing from PRODUCTOS is
    ''' dropped by the INNER JOIN.
    ''' </summary>
    Public Function DsRecorrerDetalleProducto(ByVal codigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""

        sql = " SELECT OTP.CODORDENTALLER AS CODORDENTALLER ,  OTP.CODPRODUCTO AS CODPRODUCTO, " & _
              " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA,RTRIM(P.DESPRODUCTO) AS DESPRODUCTO ," & _
              " ISNULL(OTP.COSTOUNITARIO,0) AS COSTO ,ISNULL(OTP.TOTAL,0) AS TOTAL " & _
              " FROM ORDENTALLERPRODUCTO OTP " & _
              " INNER JOIN PRODUCTOS  P  ON P.CODPRODUCTO = OTP.CODPRODUCTO " & _
              " WHERE OTP.CODORDENTALLER =  " & codigo & " "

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

    ''' <summary>
    ''' Reads one product's texts, currency code and three cost figures, plus PORCENTAJEIVA through
    ''' a LEFT JOIN, so a product without an IVA row still comes back with 0. An unknown code leaves
    ''' the table empty; errors are shown and the empty table is returned.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = " SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA,RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
               " P.CODMONEDA, " & _
               " ISNULL(P.COSTOANTERIOR,0) AS COSTOANTERIOR,ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " & _
               " ISNULL(P.COSTOPP, 0) AS COSTOPP,  " & _
               " ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA " & _
               " FROM PRODUCTOS P  " & _
               " LEFT OUTER JOIN IVA I ON P.CODIVA = I.CODIVA  " & _
               " WHERE P.CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns the service's number, description and unit cost (0 when NULL). An unknown code gives
    ''' an empty table, and an error is shown before that table is returned.
    ''' </summary>
    Public Function ServicioDatos(ByVal codigoservicio As Long) As DataTable

        ser.Abrir(sqlc)
        dtServicio.Rows.Clear()
        sql = ""
        sql = " SELECT RTRIM(S.NUMSERVICIO) AS NUMSERVICIO,RTRIM(S.DESSERVICIO) AS DESSERVICIO, " & _
               " ISNULL(S.COSTOUNITARIO,0) AS COSTOUNITARIO " & _
               " FROM TIPOSERVICIOS S  " & _
               " WHERE S.CODSERVICIO = " & codigoservicio & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtServicio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtServicio
    End Function

End Class

Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports VelneLin
Imports BD.ABD
Imports System.Net
Imports System.Net.Dns
Imports System.Management
''' <summary>
''' Records, reverses, adjusts and reads back supplier purchases in a SQL Server database, using one
''' connection, one command and one SQL text field shared by every method. Insertar writes the
''' header and everything hanging off it in a single transaction and then adds an audit entry:
''' detail lines, cost and stock updates, installments, payment order, payment methods, cheques,
''' cards, credit notes, linked orders, expenses, markups and recalculated sale prices. Eliminar
''' deletes those rows, child tables first, and reverses stock. Modificar swaps products and IVA on
''' existing lines. The DsRecorrer functions and ProductoDatos each clear one DataTable field,
''' refill it and return that same instance, so a later call overwrites what an earlier caller
''' holds. Because cmd, dr, da and sql are fields, calls on one instance must not overlap.
''' </summary>
Public Class Compras
	''' <summary>
	''' Per-row scratch values, overwritten on each loop pass; after conversion they hold
	''' dot-decimal text that is spliced straight into SQL.
	''' </summary>
	Private costo_promedio, porcentaje, cantidad, costo, poriva, ultimocosto As String
	Private costoBruto, costopp, costoppmaestro, costopp1, mayorista, detalle As String
	''' <summary>
	''' Supplies the Descripcion_Tabla, Validar_Tabla and Maximo calls that the write methods use to
	''' read single values while building their statements.
	''' </summary>
	Private funcion As New Funcion.Funcion()
	''' <summary>
	''' Receives one InsertarMovimiento call after a successful Insertar or Eliminar, together with
	''' the shared command, which at that point still carries the open transaction.
	''' </summary>
	Private auditoria As New Auditoria()
	''' <summary>
	''' Every public method passes sqlc to Abrir before use and to Cerrar in its Finally block, so
	''' the connection is open only for the length of one call.
	''' </summary>
	Private ser As New BD.ABD()
	Private sqlc As SqlConnection
	''' <summary>
	''' Shared by all methods; its Parameters collection survives between statements, which is why
	''' AsignarParametro overwrites existing names and Insertar clears the collection at start and
	''' end.
	''' </summary>
	Private cmd As SqlCommand
	''' <summary>
	''' Set by Insertar, Eliminar, Modificar and ModificaDetalle; the commit and rollback calls in
	''' each method act on the transaction that method began.
	''' </summary>
	Private myTrans As SqlTransaction
	''' <summary>
	''' Holds the statement text being built; some loops append several statements to it so that a
	''' single ExecuteNonQuery runs the whole batch.
	''' </summary>
	Private sql As String
	''' <summary>
	''' Must be closed before the next command runs on sqlc, because by default a SqlConnection
	''' allows only one open data reader at a time.
	''' </summary>
	Private dr As SqlDataReader
	Private da As SqlDataAdapter
	''' <summary>
	''' Result tables, one per read method, created once per instance and reused; only their rows
	''' are cleared between calls.
	''' </summary>
	Private dtCodigo As New DataTable("CODIGO")
	Private dtDescripcion As New DataTable("DESCRIPCION")
	Private dtProducto As New DataTable("PRODUCTO")
	Private dtDetalle As New DataTable("DETALLE")
	Private dtCuotas As New DataTable("CUOTAS")
	Private dtOrdenCompra As New DataTable("ORDENCOMPRA")
	Private dtGastoCompra As New DataTable("GASTOCOMPRA")
	Private dtPorcentajePrecio As New DataTable("PORCENTAJEPRECIO")
	Private dtFormaPago As New DataTable("FORMAPAGO")
	Private dtCheque As New DataTable("CHEQUE")
	Private dtTarjeta As New DataTable("TARJETA")
	Private dtNotaCredito As New DataTable("NOTACREDITO")
	''' <summary>
	''' Creates the connection and command once; Abrir is always handed this same sqlc, and the
	''' write methods attach cmd to it before use.
	''' </summary>
	Public Sub New()
		Me.cmd = New SqlCommand()
		Me.sqlc = New SqlConnection()
	End Sub
	''' <summary>
	''' Returns the new CODCOMPRA, or 0 after any failure (the failure is shown in a message box and
	''' the transaction is rolled back). Header amounts go to SQL as string parameters, while detail
	''' and payment amounts arrive in comma-decimal form and are converted. When nroordenpago is
	''' blank a new payment order is created; otherwise the order with that number is linked to the
	''' purchase. canDecimales sets the rounding of sale prices.
	''' </summary>
	Public Function Insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal canDecimales As Integer, Optional ByVal nroordenpago As String = "") As Long
		Me.ser.Abrir(sqlc)
		' Every statement below runs on cmd under this one transaction, so a failure at any step
		' rolls back everything written before it.
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarCompra")
		cmd.Connection = Me.sqlc
		cmd.Transaction = myTrans
		' The header parameters added next stay in the collection for the whole method, so later
		' batches can still refer to @FECHACOMPRA, @TOTALCOMPRA, @COTIZACION1 and @COTIZACION2.
		Me.cmd.Parameters.Clear()
		AsignarParametro("@NUMCOMPRA", numero_compra)
		AsignarParametro("@FECHACOMPRA", fecha_compra)
		AsignarParametro("@NUMRESPONSABLE", numresponsable)
		AsignarParametro("@COTIZACION1", cotizacion1)
		AsignarParametro("@COTIZACION2", cotizacion2)
		AsignarParametro("@TOTALEXENTA", total_exenta)
		AsignarParametro("@TOTALGRAVADA", total_gravada)
		AsignarParametro("@TOTALIVA", total_iva)
		AsignarParametro("@TOTALCOMPRA", total_compra)
		AsignarParametro("@TOTALDESCUENTO", total_descuento)
		AsignarParametro("@BASEIMPONIBLE", baseImponible)
		Dim codigo As Long
		Dim cod_cheque As Long
		Dim f, j As Integer
		Dim canDebito As Byte
		Dim linNumero As Long
		Dim col As Integer
		Dim myRow As DataRow
		Dim factura As Byte
		Try
			Me.sql = ""
			' The next CODCOMPRA is MAX+1. UPDLOCK with HOLDLOCK keeps the lock until the
			' transaction ends, so two concurrent purchases cannot read the same maximum. On an
			' empty table ISNULL yields 0, so the first purchase gets 1. RES_CODEMPRESA repeats
			' codigo_empresa, and FECGRA takes the server's clock.
			Me.sql = "DECLARE @CODCOMPRA NUMERIC(18,5) " & _
					"SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS WITH (UPDLOCK, HOLDLOCK))" & _
					"INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA,TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO) " & _
				" VALUES (@CODCOMPRA," & CStr(codigo_moneda) & ", " & CStr(codigo_usuario) & ", " & CStr(codigo_empresa) & ", " & CStr(codigo_sucursal) & ", " & CStr(codigo_proveedor) & ", " & CStr(codigo_comprobante) & ", @NUMCOMPRA, @FECHACOMPRA, @NUMRESPONSABLE, " & CStr(codigo_empresa) & ", @COTIZACION1, @COTIZACION2, @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALCOMPRA, @TOTALDESCUENTO, @BASEIMPONIBLE, GETDATE(), " & codigo_tipogastodet & ", " & codigo_centrocosto & ", " & modalidadPago & ") " & _
					"SELECT @CODCOMPRA AS CODCOMPRA "
			Me.cmd.CommandText = sql
			' The batch ends with a SELECT of the new key; codigo stays at its default 0 if no row
			' comes back.
			dr = cmd.ExecuteReader
			Do While dr.Read
				codigo = CLng(dr("CODCOMPRA"))
			Loop
			dr.Close()
			Me.sql = ""
			' The T-SQL variables are declared once at the top of the batch; each detail row
			' appends SET statements that reuse them, so every row's inserts, cost updates and
			' stock upserts run in one round trip.
			Me.sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & _
					"DECLARE @CODSUCURSAL NUMERIC(18) " & _
					"DECLARE @FECHA VARCHAR(10) " & _
					"DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf
			For f = 0 To detalles.Rows.Count - 1
				' Each figure is converted from comma-decimal to dot-decimal by dropping thousands
				' dots and then turning the comma into a dot, e.g. "1.250,5" becomes "1250,5" and
				' then "1250.5". The order matters: reversed, "1,5" would become "1.5" and then
				' "15".
				cantidad = detalles.Rows(f).Item("cantidad")
				cantidad = cantidad.Replace(".", "")
				cantidad = cantidad.Replace(",", ".")
				costo = detalles.Rows(f).Item("costo")
				costo = costo.Replace(".", "")
				costo = costo.Replace(",", ".")
				costoBruto = detalles.Rows(f).Item("costoBruto")
				costoBruto = costoBruto.Replace(".", "")
				costoBruto = costoBruto.Replace(",", ".")
				ultimocosto = detalles.Rows(f).Item("UltimoCosto")
				ultimocosto = ultimocosto.Replace(".", "")
				ultimocosto = ultimocosto.Replace(",", ".")
				poriva = detalles.Rows(f).Item("poriva")
				poriva = poriva.Replace(".", "")
				poriva = poriva.Replace(",", ".")
				costo_promedio = detalles.Rows(f).Item("FactorPromedio")
				costo_promedio = costo_promedio.Replace(".", "")
				costo_promedio = costo_promedio.Replace(",", ".")
				costoppmaestro = detalles.Rows(f).Item("CostoPPMaestro")
				costoppmaestro = costoppmaestro.Replace(".", "")
				costoppmaestro = costoppmaestro.Replace(",", ".")
				costopp1 = detalles.Rows(f).Item("Costopp")
				costopp1 = costopp1.Replace(".", "")
				costopp1 = costopp1.Replace(",", ".")
				mayorista = detalles.Rows(f).Item("sugemayo")
				mayorista = mayorista.Replace(".", "")
				mayorista = mayorista.Replace(",", ".")
				If mayorista = "" Then
					mayorista = "0"
				End If
				detalle = detalles.Rows(f).Item("sugedeta")
				detalle = detalle.Replace(".", "")
				detalle = detalle.Replace(",", ".")
				If detalle = "" Then
					detalle = "0"
				End If
				' Codproducto is spliced exactly as it appears in the row; each detail line
				' records the converted gross, average, master-average and unit costs together
				' with quantity and IVA.
				Me.sql = Me.sql & " INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA) VALUES (" & detalles.Rows(f).Item("Codproducto") & ", " & codigo & ", " & costoBruto & ", " & costo_promedio & ", " & costoppmaestro & "," & cantidad & ", " & poriva & ", " & costo & ",GETDATE()) " & vbCrLf
				' In a SQL Server UPDATE the right-hand sides see the row before the update, so
				' COSTOANTERIOR receives the old ULTIMOCOSTO before ULTIMOCOSTO is overwritten.
				Me.sql = Me.sql & " UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & ultimocosto & ", COSTOPP = " & costopp1 & " WHERE CODPRODUCTO = " & detalles.Rows(f).Item("Codproducto") & " " & vbCrLf
				' Branch stock upsert: an existing PRODUCTOSUCURSAL row gets the quantity added,
				' otherwise a new row starts with that quantity, STOCKINICIAL 0 and
				' ULTIMOINVENTARIO set to the purchase date taken from the @FECHACOMPRA parameter.
				Me.sql = Me.sql & " SET @CODPRODUCTO = " & detalles.Rows(f).Item("Codproducto") & " SET @CODSUCURSAL = " & CStr(codigo_sucursal) & " SET @FECHA = @FECHACOMPRA " & _
								"SET @CANTIDAD  = " & cantidad & " " & _
								"IF EXISTS(SELECT CODPRODUCTO " & _
								"         FROM PRODUCTOSUCURSAL " & _
								"         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
								"BEGIN " & _
								"	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
								"	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
								"END " & _
								"ELSE " & _
								"BEGIN " & _
								"	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
								"           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
								"	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
								"END " & vbCrLf
			Next
			Me.cmd.CommandText = Me.sql
			' Runs the whole accumulated detail batch at once; a failure in any row aborts the
			' purchase.
			Me.cmd.ExecuteNonQuery()
			' One FACTURAPAGAR row per installment; IMPORTECUOTA and SALDOCUOTA both start at the
			' full installment amount.
			For f = 0 To detpaganza.Rows.Count - 1

				Dim importe As String = detpaganza.Rows(f).Item("importe")
				importe = importe.Replace(".", "")
				importe = importe.Replace(",", ".")

				Me.sql = ""
				Me.sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
						"VALUES (" & CStr(codigo) & ", " & detpaganza.Rows(f).Item("cuota") & _
						", " & codigo_usuario & ", " & codigo_empresa & _
						", @VENCIMIENTO, " & importe & ", " & importe & ",GETDATE())"
				' Setting @VENCIMIENTO again on each pass overwrites the previous row's value,
				' because AsignarParametro updates an existing parameter in place.
				AsignarParametro("@VENCIMIENTO", Convert.ToString(detpaganza.Rows(f).Item("vencimiento")))
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			Me.sql = ""
			' Either links an existing payment order, matched by number and company, or creates a
			' new one for the purchase total.
			If Not nroordenpago.Trim() = "" Then
				AsignarParametro("@NROORDEN", nroordenpago)
				Me.sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & CStr(codigo) & " WHERE NROORDEN = @NROORDEN AND CODEMPRESA = " + CStr(codigo_empresa) + " "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Else
				' New order number is MAX+1 within the company, under the same locking as the
				' purchase key; ESTADO starts at 0, CONCEPTO is empty and IMPORTE comes from
				' @TOTALCOMPRA.
				Me.sql = "DECLARE @NUMERO AS NUMERIC(18) " & _
						" SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WITH (UPDLOCK, HOLDLOCK) " & _
						"WHERE CODEMPRESA = " + CStr(codigo_empresa) + " ) " & _
						"INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, FECORDEN, CONCEPTO, " & _
						" IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " & _
						" VALUES (@NUMERO, " & CStr(codigo_moneda) & ", " & codigo_proveedor & ", " & codigo_sucursal & ", " & _
						" @FECHACOMPRA, '', @TOTALCOMPRA, " & CStr(codigo_usuario) & "," & CStr(codigo_empresa) & ", GETDATE(), @COTIZACION1, @COTIZACION2, 0, " & codigo & ") " & _
						"SELECT @NUMERO AS NUMERO "
				Me.cmd.CommandText = Me.sql
				dr = cmd.ExecuteReader
				Do While dr.Read
					' Keeps the new order number so the cheque loop below can bind it as
					' @NROORDEN.
					nroordenpago = dr("NUMERO")
				Loop
				dr.Close()
			End If
			Me.sql = ""
			' LIN becomes CODPAGO; the cheque, card and credit-note tables refer back to these
			' rows through their "linea" column.
			For f = 0 To detFormaPago.Rows.Count - 1
				Dim cotizacionPago1 As String = detFormaPago.Rows(f).Item("cotizacion1")
				Dim cotizacionPago2 As String = detFormaPago.Rows(f).Item("cotizacion2")
				Dim importe As String = detFormaPago.Rows(f).Item("importe")

				cotizacionPago1 = cotizacionPago1.Replace(".", "")
				cotizacionPago1 = cotizacionPago1.Replace(",", ".")
				cotizacionPago2 = cotizacionPago2.Replace(".", "")
				cotizacionPago2 = cotizacionPago2.Replace(",", ".")
				importe = importe.Replace(".", "")
				importe = importe.Replace(",", ".")

				Me.sql = ""
				Me.sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
						"VALUES(" & detFormaPago.Rows(f).Item("LIN") & ", " & CStr(codigo) & ", " & detFormaPago.Rows(f).Item("CODTIPOPAGO") & ", " & detFormaPago.Rows(f).Item("CODMONEDA") & ", " & cotizacionPago1 & ", " & cotizacionPago2 & ", " & importe & ") "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			Me.sql = ""
			For f = 0 To detCheque.Rows.Count - 1
				col = detCheque.Rows(f).Item("linea")
				' Rows.Find needs detFormaPago to have a primary key on the column that "linea"
				' refers to; the currency, rates and amount for the cheque come from the matching
				' payment row, not from the cheque row.
				myRow = detFormaPago.Rows.Find(col)
				Dim cotizacionPago1 As String = myRow("cotizacion1")
				Dim cotizacionPago2 As String = myRow("cotizacion2")
				Dim importe As String = myRow("importe")

				cotizacionPago1 = cotizacionPago1.Replace(".", "")
				cotizacionPago1 = cotizacionPago1.Replace(",", ".")
				cotizacionPago2 = cotizacionPago2.Replace(".", "")
				cotizacionPago2 = cotizacionPago2.Replace(",", ".")
				importe = importe.Replace(".", "")
				importe = importe.Replace(",", ".")

				' DEBITADO is stored as 1 when the cheque falls due after the purchase date, else
				' 0; e.g. due 15/03 against a purchase on 01/03 gives 1. Both strings are parsed
				' with CDate under the current culture.
				If CDate(detCheque.Rows(f).Item("VENCIMIENTO")) > CDate(fecha_compra) Then
					factura = 1
				Else
					factura = 0
				End If
				' When the IMPRIMECHEQUE value for this debit type is 1, the batch also advances
				' the chequebook's ULTIMONUMERO to the number finally used.
				canDebito = CByte(funcion.Descripcion_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(f).Item("CODTIPODEBITO"), codigo_empresa))
				AsignarParametro("@CUENTA", Convert.ToString(detCheque.Rows(f).Item("CUENTA")))
				AsignarParametro("@BENEFICIARIO", Convert.ToString(detCheque.Rows(f).Item("BENEFICIARIO")))
				AsignarParametro("@VENCIMIENTO", Convert.ToString(detCheque.Rows(f).Item("VENCIMIENTO")))
				' CODDEBITO is MAX+1 under lock. The WHILE loop starts at the requested cheque
				' number and steps up until no DEBITOS row has that number for the same cheque
				' type, account, bank and company. If 100 and 101 are taken, a request for 100 is
				' stored as 102.
				Me.sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) " & _
						"SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS WITH (UPDLOCK, HOLDLOCK)) " & _
						"SET @CONDICION = 10 " & _
						"SET @NUMORDEN = " & detCheque.Rows(f).Item("NUMERO") & " " & _
						"WHILE @CONDICION = 10 " & _
						"	BEGIN " & _
						"		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS" & _
						"        WHERE NUMBOLETA = @NUMORDEN" & _
						"        AND CODTIPOCHEQUE = " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & " " & _
						" AND NUMCUENTA = @CUENTA " & _
						"        AND CODBANCO = " & detCheque.Rows(f).Item("CODBANCO") & " " & _
						" AND CODEMPRESA = " & CStr(codigo_empresa) & " " & _
						"		IF @EXISTE = 0 " & _
						"			BEGIN " & _
						"				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
						"				SET @CONDICION=20 " & _
						"			END " & _
						"		ELSE " & _
						"			BEGIN " & _
						"				SET @NUMORDEN=@NUMORDEN + 1 " & _
						"			END " & _
						"		END " & _
						"INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, " & _
						"IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO,  NOMBREBENE, COTIZACION1, " & _
						"COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & _
						" VALUES ( @CODIGODEBITO, @CUENTA, " & detCheque.Rows(f).Item("CODBANCO") & _
						" , " & detCheque.Rows(f).Item("CODTIPODEBITO") & " , @NUMEROCOMPROBANTE, @FECHACOMPRA, " & _
						"" & importe & ", '', '', '', '', " & _
						"'', @BENEFICIARIO,  " & cotizacionPago1 & ", " & cotizacionPago2 & ", " & _
						"" & codigo_usuario & ", " & codigo_empresa & ", GETDATE (), " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & ", " & _
						"  @VENCIMIENTO, " & factura & ", 0)"
				If canDebito = 1 Then
					Me.sql = sql & "UPDATE CHEQUERA " & _
							"SET ULTIMONUMERO =  @NUMEROCOMPROBANTE " & _
							"WHERE CODTIPOCHEQUE = " & detCheque.Rows(f).Item("CODTIPOCHEQUE") & " " & _
							"AND CODEMPRESA = " & CStr(codigo_empresa) & " " & _
							"AND NUMCUENTA = @CUENTA " & _
							"AND CODBANCO = " & detCheque.Rows(f).Item("CODBANCO") & ""
				End If
				' The trailing SELECT returns the new CODDEBITO, which keys both link rows written
				' next.
				Me.sql = sql & " SELECT @CODIGODEBITO AS CODIGODEBITO "
				Me.cmd.CommandText = Me.sql
				dr = cmd.ExecuteReader
				Do While dr.Read
					cod_cheque = dr("CODIGODEBITO")
				Loop
				dr.Close()
				Me.sql = ""
				' Binds whichever order number applies: the one passed in, or the one just
				' created.
				AsignarParametro("@NROORDEN", nroordenpago)
				' ORDENPAGOCHEQUE gets its own MAX+1 key; IMPORTE and IMPORTEPAGO both carry the
				' cheque amount.
				Me.sql = "DECLARE @CODAFECTADA NUMERIC(18) " & _
						"SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 " & _
						"FROM ORDENPAGOCHEQUE WITH (UPDLOCK, HOLDLOCK)) " & _
						"INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, COTIZACION2, " & _
						"IMPORTE, IMPORTEPAGO) VALUES (@CODAFECTADA, " & cod_cheque & ", @NROORDEN, " & CStr(codigo_empresa) & ", " & myRow("CODMONEDA") & ", " & cotizacionPago1 & ", " & cotizacionPago2 & ", " & importe & _
						", " & importe & ")"
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
				Me.sql = ""
				' Eliminar reads CODDEBITO from this table to find the debits to delete, so this
				' row is what ties the cheque back to the purchase.
				Me.sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, IMPORTE, COTIZACION1, COTIZACION2) VALUES(" & _
								CStr(col) & ", " & codigo & ", " & cod_cheque & ", " & myRow("CODMONEDA") & ", " & importe & ", " & cotizacionPago1 & ", " & cotizacionPago2 & ") "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			Me.sql = ""
			For f = 0 To detTarjeta.Rows.Count - 1
				col = detTarjeta.Rows(f).Item("linea")
				myRow = detFormaPago.Rows.Find(col)
				Dim cotizacionPago1 As String = myRow("cotizacion1")
				Dim cotizacionPago2 As String = myRow("cotizacion2")
				Dim importe As String = myRow("importe")

				cotizacionPago1 = cotizacionPago1.Replace(".", "")
				cotizacionPago1 = cotizacionPago1.Replace(",", ".")
				cotizacionPago2 = cotizacionPago2.Replace(".", "")
				cotizacionPago2 = cotizacionPago2.Replace(",", ".")
				importe = importe.Replace(".", "")
				importe = importe.Replace(",", ".")

				sql = " "
				Me.sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, NUMTARJETA, IMPORTE, " & _
							"CODMONEDA, COTIZACION1, COTIZACION2) " & _
							"VALUES(" & CStr(col) & ", " & codigo & ", " & detTarjeta.Rows(f).Item("CODTARJETA") & ", " & _
							"" & detTarjeta.Rows(f).Item("NUMERO") & ", " & importe & ", " & myRow("CODMONEDA") & ", " & cotizacionPago1 & ", " & _
							cotizacionPago2 & ") "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			' Looked up once, outside the loop; every credit-note row of this purchase gets the
			' same CODCOMPROBANTE.
			Dim cod_cred As Long = funcion.Validar_Tabla(("CODCOMPROBANTE"), ("TIPOCOMPROBANTE"), ("NCREDITO"), CStr(1), CStr(codigo_empresa))
			Me.sql = ""
			For f = 0 To detNotaCredito.Rows.Count - 1
				col = detNotaCredito.Rows(f).Item("linea")
				myRow = detFormaPago.Rows.Find(col)
				Dim cotizacionPago1 As String = myRow("cotizacion1")
				Dim cotizacionPago2 As String = myRow("cotizacion2")
				Dim importe As String = myRow("importe")

				cotizacionPago1 = cotizacionPago1.Replace(".", "")
				cotizacionPago1 = cotizacionPago1.Replace(",", ".")
				cotizacionPago2 = cotizacionPago2.Replace(".", "")
				cotizacionPago2 = cotizacionPago2.Replace(",", ".")
				importe = importe.Replace(".", "")
				importe = importe.Replace(",", ".")

				Me.sql = ""
				Me.sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & CStr(col) & ", " & CStr(codigo) & ", " & CStr(cod_cred) & ", " & detNotaCredito.Rows(f).Item("NUMERO") & ", " & importe & ", " & myRow("CODMONEDA") & ", " & cotizacionPago1 & ", " & cotizacionPago2 & ") "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			' Keys for COMPRASORDENCOMPRA are handed out locally, starting one above the current
			' maximum and counting up per row; e.g. a maximum of 41 gives 42, 43 and so on.
			linNumero = funcion.Maximo(("CODDETORDEN"), ("COMPRASORDENCOMPRA"))
			If linNumero = 0 Then
				linNumero = 1
			Else
				linNumero = linNumero + 1
			End If
			For f = 0 To detOrdenCompra.Rows.Count - 1
				Me.sql = ""
				Me.sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
						"VALUES(" & linNumero & ", " & detOrdenCompra.Rows(f).Item("CODORDENCOMPRA") & ", " & CStr(codigo) & ")"
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
				linNumero = linNumero + 1
			Next
			For f = 0 To detGastoCompra.Rows.Count - 1
				Dim cotizacionGasto1 As String = detGastoCompra.Rows(f).Item("COTIZACION1")
				Dim cotizacionGasto2 As String = detGastoCompra.Rows(f).Item("COTIZACION2")
				Dim Importe As String = detGastoCompra.Rows(f).Item("IMPORTE")

				cotizacionGasto1 = cotizacionGasto1.Replace(".", "")
				cotizacionGasto1 = cotizacionGasto1.Replace(",", ".")
				cotizacionGasto2 = cotizacionGasto2.Replace(".", "")
				cotizacionGasto2 = cotizacionGasto2.Replace(",", ".")
				Importe = Importe.Replace(".", "")
				Importe = Importe.Replace(",", ".")
				Me.sql = ""
				Me.sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, " & _
						"COTIZACION2, IMPORTE) VALUES(" & codigo & ", " & detGastoCompra.Rows(f).Item("CODGASTO") & ", " & detGastoCompra.Rows(f).Item("CODMONEDA") & ", " & _
						"" & cotizacionGasto1 & ", " & cotizacionGasto2 & ", " & Importe & ")"
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			' Stores the markup percentage for each client type, converted the same way as the
			' other amounts.
			For f = 0 To detPorcentajePrecio.Rows.Count - 1
				porcentaje = detPorcentajePrecio.Rows(f).Item("PORCENTAJE")
				porcentaje = porcentaje.Replace(".", "")
				porcentaje = porcentaje.Replace(",", ".")
				Me.sql = ""
				Me.sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
						"VALUES(" & codigo & ", " & detPorcentajePrecio.Rows(f).Item("CODTIPOCLIENTE") & ", " & porcentaje & ", " & CStr(codigo_usuario) & ", " & CStr(codigo_empresa) & ", " & "GETDATE())"
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next
			' Crosses every detail line with every client type. Type 1 takes the sugemayo price,
			' type 2 takes sugedeta, and any other type keeps "0", which produces no statement.
			For f = 0 To detalles.Rows.Count - 1
				For j = 0 To detPorcentajePrecio.Rows.Count - 1
					Dim precio As String = "0"
					If detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE") = 1 Then
						precio = detalles.Rows(f).Item("sugemayo")
						precio = precio.Replace(".", "")
						precio = precio.Replace(",", ".")
					End If
					If detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE") = 2 Then
						precio = detalles.Rows(f).Item("sugedeta")
						precio = precio.Replace(".", "")
						precio = precio.Replace(",", ".")
					End If
					Dim cotizacion As String = detalles.Rows(f).Item("COTIZACION")
					cotizacion = cotizacion.Replace(".", "")
					cotizacion = cotizacion.Replace(",", ".")
					Dim cohinciente As String = detalles.Rows(f).Item("COHEFICIENTE")
					cohinciente = cohinciente.Replace(".", "")
					cohinciente = cohinciente.Replace(",", ".")


					If Not precio = "0" Then
						Me.sql = ""
						' The stored price is price / COHEFICIENTE * header cotizacion1 / row
						' COTIZACION, rounded to canDecimales. Example: 11000 / 1.1 * 1 / 1 with 0
						' decimals gives 10000. An existing PRECIO row for that client type,
						' branch, product and company is updated; otherwise one is inserted with
						' the product's currency and the priority whose ORDEN is '1'. A zero
						' COTIZACION raises a divide error and rolls back the purchase.
						Me.sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), @CODUSUARIO AS NUMERIC(9), " & _
								"@CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), @COTIZACION AS NUMERIC(18,5) " & _
								"SET @CODTIPOCLIENTE = " & detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE") & " " & _
								"SET @CODSUCURSAL	= " & CStr(codigo_sucursal) & " " & _
								"SET @CODPRODUCTO	= " & detalles.Rows(f).Item("CODPRODUCTO") & " " & _
								"SET @CODUSUARIO	= " & CStr(codigo_usuario) & " " & _
								"SET @CODEMPRESA	= " & CStr(codigo_empresa) & " " & _
								"SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS " & _
								"WHERE CODPRODUCTO = " & detalles.Rows(f).Item("CODPRODUCTO") & ") " & _
								"SET @PRECIOVENTA	= (" & precio & " / " & cohinciente & ") " & _
								"SET @COTIZACION	= " & cotizacion & " " & _
								"IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
								"		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
								"		AND CODSUCURSAL = @CODSUCURSAL " & _
								"		AND CODPRODUCTO = @CODPRODUCTO " & _
								"		AND CODEMPRESA = @CODEMPRESA) " & _
								"	BEGIN " & _
								"		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & ") " & _
								"		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
								"		AND CODSUCURSAL = @CODSUCURSAL " & _
								"		AND CODPRODUCTO = @CODPRODUCTO " & _
								"		AND CODEMPRESA = @CODEMPRESA " & _
								"	END " & _
								"ELSE " & _
								"	BEGIN " & _
								"		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
								"		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
								"		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA)  " & _
								"		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
								"		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
								"		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
								"		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & "), GETDATE()) " & _
								"	END"
						Me.cmd.CommandText = Me.sql
						Me.cmd.ExecuteNonQuery()
					End If
				Next
			Next
			' Removes the purchase's parameters so the audit call receives the shared command with
			' none left over.
			Me.cmd.Parameters.Clear()
			' Workstation details for the audit: MAC of the first IP-enabled adapter that has one,
			' the host name, and the first address resolved for it.
			Dim cmac As String = GetMacAddress()
			Dim nombre_pc As String = Dns.GetHostName()
			Dim Mi_iphe As IPHostEntry = Dns.GetHostByName(nombre_pc)
			Dim cip As String = Mi_iphe.AddressList(0).ToString
			' Uses the same command and so the same transaction. The flags 1, 0, 0 here differ
			' from the 0, 0, 1 that Eliminar passes.
			auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla(("DESSUCURSAL"), ("SUCURSAL"), ("CODSUCURSAL"), CStr(codigo_sucursal), codigo_empresa), funcion.Descripcion_Tabla(("DESCOMPROBANTE"), ("TIPOCOMPROBANTE"), ("CODCOMPROBANTE"), codigo_comprobante, codigo_empresa) & " ", numero_compra & " ", funcion.Descripcion_Tabla(("DESMONEDA"), ("MONEDA"), ("CODMONEDA"), codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_compra, Date.Now.ToShortDateString, "", total_compra, detalles.Rows.Count, CByte(1), CByte(0), CByte(0), cip, cmac, codigo_usuario, CLng(codigo_empresa), Me.cmd)
			' Commit comes only after the audit write, so a failed audit undoes the whole
			' purchase.
			Me.myTrans.Commit()
			Insertar = codigo
		Catch ex As Exception
			MsgBox(ex.ToString())
			' If the rollback itself throws while the transaction still has a connection, the
			' function returns 0 at once; either way the result is 0 and Finally still closes the
			' connection.
			Try
				myTrans.Rollback("InsertarCompra")
			Catch ex2 As SqlException
				MsgBox(ex2.ToString())
				If Not myTrans.Connection Is Nothing Then
					Insertar = 0
					Exit Function
				End If
			End Try
			Insertar = 0
		Finally
			' Runs on every path, including Exit Function inside the Catch, leaving no parameters
			' behind for the next call.
			Me.cmd.Parameters.Clear()
			Me.ser.Cerrar(sqlc)
		End Try
	End Function
	''' <summary>
	''' Adds the parameter or replaces its value by name; Nothing becomes an empty string.
	''' AddWithValue infers NVarChar from a String, so SQL Server converts each value to the
	''' column's type.
	''' </summary>
	Private Sub AsignarParametro(ByVal nombre As String, ByVal valor As String)
		If valor Is Nothing Then
			valor = ""
		End If
		If Me.cmd.Parameters.Contains(nombre) Then
			Me.cmd.Parameters(nombre).Value = valor
		Else
			Me.cmd.Parameters.AddWithValue(nombre, valor)
		End If
	End Sub
	''' <summary>
	''' Queries WMI for adapters with IP enabled and returns the first non-null MacAddress, or an
	''' empty string when none has one; the Using blocks dispose the searcher and the result
	''' collection.
	''' </summary>
	Private Shared Function GetMacAddress() As String
		Dim query = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
		Using search = New ManagementObjectSearcher(query)
			Using moc As ManagementObjectCollection = search.Get()
				For Each info As Object In moc
					Dim mo As ManagementObject = DirectCast(info, ManagementObject)
					Dim mac As String = CStr(mo("MacAddress"))
					If mac IsNot Nothing Then
						Return mac
					End If
				Next
			End Using
		End Using
		Return ""
	End Function
	''' <summary>
	''' Returns True after commit, or False after a rollback. Removes the purchase and its child
	''' rows, then subtracts the quantities in detdetalle from branch stock and resets each
	''' product's COSTOPP to its CostoPPMaestro, all in one transaction.
	''' </summary>
	Public Function Eliminar(ByVal cod_compra As Long, ByVal detdetalle As DataTable, ByVal codsucursal As Long, ByVal codempresa As Long, ByVal codigo_comprobante As Long, ByVal codigo_usuario As Long, ByVal codigo_moneda As Long, ByVal totalcompra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_compra As String, ByVal numero As String) As Boolean
		Dim i As Long
		Dim codi(9999) As Long
		Dim ac_pendientes As Long = 0
		Me.ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarCompras")
		cmd.Connection = Me.sqlc
		cmd.Transaction = myTrans
		Try
			Me.sql = ""
			' The debit codes are read before the link rows are deleted, because
			' COMPRASCHEQUESEMITIDOS is the only place that ties a debit to this purchase.
			Me.sql = "SELECT CODDEBITO AS CODDEBITO " & _
					"FROM COMPRASCHEQUESEMITIDOS " & _
					"WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			dr = cmd.ExecuteReader
			Do While dr.Read
				' Collects the codes into codi, with ac_pendientes counting them, for use after
				' the link rows are gone.
				codi(ac_pendientes) = dr("CODDEBITO")
				ac_pendientes += 1
			Loop
			dr.Close()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			' For each collected debit, the payment-order link is deleted before the DEBITOS row
			' it points to.
			If ac_pendientes >= 1 Then
				For i = 0 To ac_pendientes - 1
					Me.sql = ""
					Me.sql = "DELETE FROM ORDENPAGOCHEQUE " & _
							"WHERE CODDEBITO = " & codi(i) & " " & _
							"DELETE FROM DEBITOS WHERE CODDEBITO = " & codi(i) & " "
					Me.cmd.CommandText = Me.sql
					Me.cmd.ExecuteNonQuery()
				Next
			End If
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			' Deletes every payment order linked to the purchase, including one that Insertar only
			' linked through nroordenpago.
			Me.sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""
			Me.sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.sql = ""

			Me.sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()

			Me.sql = ""
			' The header is deleted last among the purchase tables, after every row that
			' references its CODCOMPRA.
			Me.sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & ""
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()

			Me.sql = ""
			' Stock reversal is built as a single batch. Each row subtracts its quantity from the
			' given branch and sets COSTOPP to the stored master average; e.g. cantidad "3,5"
			' subtracts 3.5.
			For i = 0 To detdetalle.Rows.Count - 1

				cantidad = detdetalle.Rows(i).Item("cantidad")
				cantidad = cantidad.Replace(".", "")
				cantidad = cantidad.Replace(",", ".")
				costopp = detdetalle.Rows(i).Item("CostoPPMaestro")
				costopp = costopp.Replace(".", "")
				costopp = costopp.Replace(",", ".")

				Me.sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODPRODUCTO = " & detdetalle.Rows(i).Item("CodProducto") & " AND CODSUCURSAL = " & codsucursal & " " & _
								"UPDATE PRODUCTOS SET COSTOPP = " & costopp & " WHERE CODPRODUCTO = " & detdetalle.Rows(i).Item("CodProducto") & " " & vbCrLf
			Next
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Dim cmac As String = GetMacAddress()
			Dim nombre_pc As String = Dns.GetHostName()
			Dim Mi_iphe As IPHostEntry = Dns.GetHostByName(nombre_pc)
			Dim cip As String = Mi_iphe.AddressList(0).ToString
			' Audit entry written in the same transaction before commit, so a failure here also
			' restores the deleted purchase.
			auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla(("DESSUCURSAL"), ("SUCURSAL"), ("CODSUCURSAL"), codsucursal, codempresa), funcion.Descripcion_Tabla(("DESCOMPROBANTE"), ("TIPOCOMPROBANTE"), ("CODCOMPROBANTE"), codigo_comprobante, codempresa) & " ", numero & " ", funcion.Descripcion_Tabla(("DESMONEDA"), ("MONEDA"), ("CODMONEDA"), codigo_moneda, codempresa), cotizacion1, cotizacion2, fecha_compra, Date.Now.ToShortDateString, "", totalcompra, detdetalle.Rows.Count, CByte(0), CByte(0), CByte(1), cip, cmac, codigo_usuario, codempresa, cmd)

			myTrans.Commit()
			Eliminar = True
		Catch ex As Exception
			MsgBox(ex.ToString())
			Try
				myTrans.Rollback("EliminarCompras")
			Catch ex2 As SqlException
				If Not myTrans.Connection Is Nothing Then
					Eliminar = False
					Exit Function
				End If
			End Try
			Eliminar = False
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
	End Function
	''' <summary>
	''' Returns True on commit. Only three things change: the product and IVA of each existing
	''' detail line, the branch stock moved from the old product to the new one, and the header
	''' totals and user.
	''' </summary>
	Public Function Modificar(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codempresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal canDecimales As Integer, Optional ByVal nroordenpago As String = "") As Boolean
		Me.ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarCompras")
		cmd.Connection = Me.sqlc
		cmd.Transaction = myTrans
		Dim f As Integer
		Dim importe2 As String
		Try
			Dim anterior As New DataTable("ANTERIOR")
			' The stock branch is the one stored on the purchase, not the codigo_sucursal
			' argument.
			Dim cod_sucu As Integer = funcion.Validar_Tabla(("CODSUCURSAL"), ("COMPRAS"), ("CODCOMPRA"), CStr(Val(cod_compra)), CStr(codempresa))
			Me.sql = ""
			' Existing lines are read in LINEANUMERO order, and row f of detalles is paired with
			' row f of this result by position. The caller's rows must follow that order, and
			' detalles must not have more rows than the stored purchase, or the index fails and
			' everything rolls back.
			Me.sql = "SELECT CODPRODUCTO, CANTIDADCOMPRA AS CANTIDAD FROM COMPRASDETALLE WHERE CODCOMPRA = " & CStr(cod_compra) & " ORDER BY LINEANUMERO"
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(anterior)
			For f = 0 To detalles.Rows.Count - 1
				' The quantity comes from the stored line, so editing a line moves the same amount
				' of stock; only the product and IVA can change.
				cantidad = anterior.Rows(f).Item("cantidad")
				cantidad = cantidad.Replace(".", "")
				cantidad = cantidad.Replace(",", ".")
				importe2 = detalles.Rows(f).Item("poriva")
				importe2 = importe2.Replace(".", "")
				importe2 = importe2.Replace(",", ".")
				Me.sql = ""
				' A line is found by purchase and its old product code, so two lines with the same
				' product would both be updated.
				Me.sql = "UPDATE COMPRASDETALLE SET CODPRODUCTO = " & detalles.Rows(f).Item("CodProducto") & ", IVA = " & importe2 & _
						" WHERE CODCOMPRA = " & cod_compra & " AND CODPRODUCTO = " & anterior.Rows(f).Item("CodProducto") & " "
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
				Me.sql = ""
				' Subtracts from the old product and adds to the new one in the same branch; when
				' the product is unchanged the two updates cancel out, e.g. -5 then +5.
				Me.sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODPRODUCTO = " & anterior.Rows(f).Item("CodProducto") & " AND " & _
						"CODSUCURSAL = " & cod_sucu & ""
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
				Me.sql = ""
				Me.sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODPRODUCTO = " & detalles.Rows(f).Item("CodProducto") & " AND " & _
							"CODSUCURSAL = " & cod_sucu & ""
				Me.cmd.CommandText = Me.sql
				Me.cmd.ExecuteNonQuery()
			Next

			Me.sql = ""
			' Header totals are spliced as text here, so they must already be valid SQL numerals
			' (dot as the decimal mark).
			Me.sql = "UPDATE COMPRAS SET CODUSUARIO = " & codigo_usuario & ", " & _
				"TOTALEXENTA = " & total_exenta & ", TOTALGRAVADA = " & total_gravada & ", " & _
				"TOTALIVA = " & total_iva & ", TOTALCOMPRA = " & total_compra & ", " & _
				"TOTALDESCUENTO = " & total_descuento & ", BASEIMPONIBLE = " & baseImponible & ", FECGRA = GETDATE() WHERE CODCOMPRA = " & CStr(cod_compra) & " "
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			myTrans.Commit()
			Modificar = True
		Catch ex As Exception
			' Unlike Insertar, the rollback happens before the message is shown, and only
			' ex.Message is displayed.
			Try
				myTrans.Rollback("ModificarCompras")
			Catch ex2 As SqlException
				If Not myTrans.Connection Is Nothing Then
					Modificar = False
					Exit Function
				End If
			End Try
			MsgBox("Error" & vbCrLf & ex.Message)
			Modificar = False
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
	End Function
	''' <summary>
	''' Lists the purchase codes of a company whose ESTADO is NULL. Errors are ignored, so a failure
	''' returns whatever rows were filled, possibly none.
	''' </summary>
	Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
		dtCodigo.Rows.Clear()
		Me.ser.Abrir(sqlc)
		Me.sql = ""
		Me.sql = "SELECT CODCOMPRA FROM COMPRAS WHERE CODEMPRESA = " & CStr(codigo_empresa) & " AND ESTADO IS NULL"
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtCodigo)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerCodigo = dtCodigo
	End Function
	''' <summary>
	''' Header view with descriptions for supplier, currency, branch, voucher type, person in
	''' charge, cost centre, expense type and payment order. Because every join is INNER, a purchase
	''' lacking any of those rows, such as one with no ORDENPAGO, comes back with no rows. Dates use
	''' style 103 (dd/mm/yyyy), and SUBTOTAL is exenta plus gravada, e.g. 1000 + 2000 = 3000.
	''' </summary>
	Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
		dtDescripcion.Rows.Clear()
		Me.ser.Abrir(sqlc)
		Me.sql = ""
		Me.sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " & _
				" C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, (C.TOTALEXENTA + C.TOTALGRAVADA) AS SUBTOTAL, C.COTIZACION1, C.BASEIMPONIBLE, " & _
				" C.COTIZACION2, C.NUMCOMPRA, C.FECGRA,C.CODCENTRO ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO, " & _
				" RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET," & _
				"RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO, " & _
				" RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
				" RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR, " & _
				"  RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
				" RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO," & _
				"ISNULL(P.NROTIMBRADO,'') AS TIMBRADO , " & _
				" RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(MODALIDADPAGO, 0) AS MODALIDADPAGO, " & _
				" OP.NROORDEN, OP.IMPORTE " & _
				" FROM COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR " & _
				" INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
				" INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
				" INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
				" INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE AND C.RES_CODEMPRESA = R.CODEMPRESA " & _
				" INNER JOIN CENTROCOSTO CC ON C.CODCENTRO = CC.CODCENTRO " & _
				" INNER JOIN TIPOGASTODET TG ON C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
				" INNER JOIN ORDENPAGO OP ON C.CODCOMPRA = OP.CODCOMPRA " & _
				" WHERE C.CODCOMPRA = " & codigo_de_busqueda & " "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtDescripcion)
		Catch ex As Exception
			MsgBox(ex.ToString())
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerDescripcion = dtDescripcion
	End Function
	''' <summary>
	''' With tipo 0, reads the lines of a saved purchase. Any other value reads the lines of a
	''' purchase order under the same column names, so both can be loaded the same way. For order
	''' lines COSTOBRUTO is COSTO * (1 + PORCENTAJEIVA / 100), e.g. 100 at 10% gives 110, and both
	''' average columns come from the product's current COSTOPP.
	''' </summary>
	Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
		Me.ser.Abrir(sqlc)
		dtDetalle.Rows.Clear()
		Me.sql = ""
		If tipo = 0 Then
			Me.sql = "SELECT C.CODCOMPRA, C.CODPRODUCTO, C.CANTIDADCOMPRA, ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
					"C.IVA, C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
					"ISNULL(C.COSTOPROMEDIOMAESTRO,0) AS COSTOPROMEDIOMAESTRO, " & _
					"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA, " & _
					"ISNULL(C.PRECIOMAY, 0) AS PRECIOMAY, ISNULL(C.PRECIOMIN, 0) AS PRECIOMIN, " & _
					" ISNULL(C.CODTIPOGASTODET,0) AS CODTIPOGASTODET, " & _
					" ISNULL(RTRIM(TG.NUMTIPOGASTODET),'') AS NUMTIPOGASTODET" & _
					" FROM COMPRASDETALLE C INNER JOIN PRODUCTOS P ON C.CODPRODUCTO = P.CODPRODUCTO " & _
					"INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
					"LEFT OUTER JOIN TIPOGASTODET TG ON C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
					"WHERE C.CODCOMPRA = " & codigo & " " & _
					"ORDER BY C.LINEANUMERO "
		Else
			Me.sql = "SELECT D.CODPRODUCTO, D.CANTIDAD AS CANTIDADCOMPRA, ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, " & _
					"D.PORCENTAJEIVA AS IVA, D.COSTO AS COSTOUNITARIO, O.COTIZACION1 AS COTIZACION, " & _
					"O.CODMONEDA AS MONEDAORDEN, (D.COSTO + (D.COSTO * D.PORCENTAJEIVA / 100)) AS COSTOBRUTO, " & _
					"I.COHEFICIENTE, " & _
					" RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA, " & _
					"ISNULL(P.COSTOPP,0) AS COSTOPROMEDIOMAESTRO, " & _
					"0 AS CODTIPOGASTODET, '' AS NUMTIPOGASTODET " & _
					"FROM ORDENCOMPRA O INNER JOIN ORDENCOMPRADETALLE D " & _
					"ON O.CODORDENCOMPRA = D.CODORDENCOMPRA INNER JOIN PRODUCTOS P " & _
					"ON D.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
					"WHERE O.CODORDENCOMPRA = " & codigo & " " & _
					"ORDER BY D.LINEANUMERO "
		End If
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			' Only the rows were cleared, so columns added by an earlier Fill with the other tipo
			' stay in the table, holding DBNull for these rows.
			da.Fill(dtDetalle)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerDetalle = dtDetalle
	End Function
	''' <summary>
	''' Purchase orders linked to the purchase, with their voucher type and order number.
	''' </summary>
	Public Function DsRecorrerOrdenCompra(ByVal codigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtOrdenCompra.Rows.Clear()
		Me.sql = ""
		Me.sql = "SELECT C.CODORDENCOMPRA, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, O.NUMORDENCOMPRA FROM COMPRASORDENCOMPRA C " & _
				"INNER JOIN ORDENCOMPRA O ON C.CODORDENCOMPRA = O.CODORDENCOMPRA " & _
				"INNER JOIN TIPOCOMPROBANTE T ON O.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE C.CODCOMPRA = " & CStr(codigoCompra) & ""
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtOrdenCompra)
		Catch ex As Exception
			MsgBox(ex.ToString())
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerOrdenCompra = dtOrdenCompra
	End Function
	''' <summary>
	''' Expenses of the purchase, with COTIZACION1, COTIZACION2, IMPORTE and CODGASTO under the
	''' names Insertar reads from detGastoCompra.
	''' </summary>
	Public Function DsRecorrerGastoCompra(ByVal codigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtGastoCompra.Rows.Clear()
		Me.sql = ""
		Me.sql = "SELECT G.CODGASTO, RTRIM(G.NUMGASTO) AS NUMGASTO, RTRIM(G.DESGASTO) AS DESGASTO, M.CODMONEDA, " & _
				"RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, COTIZACION1, COTIZACION2, " & _
				"IMPORTE FROM COMPRASGASTOS C INNER JOIN GASTOCOMPRA G ON C.CODGASTO = G.CODGASTO " & _
				"INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA WHERE C.CODCOMPRA = " & CStr(codigoCompra) & ""
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtGastoCompra)
		Catch ex As Exception
			MsgBox(ex.ToString())
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerGastoCompra = dtGastoCompra
	End Function
	''' <summary>
	''' The PORCENTAJE alias matches the column Insertar reads from detPorcentajePrecio, so this
	''' result can be passed back in.
	''' </summary>
	Public Function DsRecorrerPorcentajePrecio(ByVal codigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtPorcentajePrecio.Rows.Clear()
		Me.sql = ""
		Me.sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, " & _
				"RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
				"C.PORCENTAJERECARGO AS PORCENTAJE FROM COMPRASPORCENPRECIO C " & _
				"INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " & _
				"WHERE C.CODCOMPRA = " & CStr(codigoCompra) & ""
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtPorcentajePrecio)
		Catch ex As Exception
			MsgBox(ex.ToString())
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerPorcentajePrecio = dtPorcentajePrecio
	End Function
	''' <summary>
	''' CUOTA, IMPORTE and VENCIMIENTO carry the names Insertar reads from detpaganza; DataTable
	''' column lookup ignores case here, so the result can be sent back when a purchase is saved
	''' again.
	''' </summary>
	Public Function DsRecorrerCuotas(ByVal compra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtCuotas.Rows.Clear()
		Me.sql = ""
		Me.sql = "SELECT F.CODCOMPRA, F.NUMEROCUOTA AS CUOTA, " & _
				 "F.IMPORTECUOTA AS IMPORTE, " & _
				 "CONVERT(VARCHAR(10), F.FECHAVCTO, 103) AS VENCIMIENTO " & _
				 "FROM FACTURAPAGAR F WHERE F.CODCOMPRA = " & compra & " "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtCuotas)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerCuotas = dtCuotas
	End Function
	''' <summary>
	''' Product description, currency, previous, last and average cost (0 when null), and IVA rate
	''' and coefficient; errors are ignored and leave the table empty.
	''' </summary>
	Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtProducto.Rows.Clear()
		Me.sql = ""
		Me.sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, " & _
				"ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " & _
				"I.PORCENTAJEIVA, I.COHEFICIENTE " & _
				"FROM PRODUCTOS P " & _
				"INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
				 "WHERE CODPRODUCTO = " & codigoProducto & " "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtProducto)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		ProductoDatos = dtProducto
	End Function
	''' <summary>
	''' Returns the product's stock in the branch, or 0 when there is no PRODUCTOSUCURSAL row or the
	''' query fails.
	''' </summary>
	Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
		Me.ser.Abrir(sqlc)
		Me.sql = ""
		Me.sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
				"WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			dr = cmd.ExecuteReader
			If dr.HasRows Then
				dr.Read()
				ProductoSucursal = CDec(dr("CANTIDAD"))
			Else
				ProductoSucursal = 0
			End If
		Catch ex As Exception
			ProductoSucursal = 0
		Finally
			dr.Close()
			Me.ser.Cerrar(sqlc)
		End Try
	End Function
	''' <summary>
	''' Payment methods ordered by CODPAGO, the same number that links them to the cheque, card and
	''' credit-note rows.
	''' </summary>
	Public Function DsRecorrerFormasPago(ByVal CodigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtFormaPago.Rows.Clear()
		Me.sql = ""
		Me.sql = " SELECT CFP.CODPAGO AS CODPAGO, CFP.CODTIPOPAGO AS CODTIPOPAGO, " & _
				" RTRIM(TP.NUMTIPOPAGO) AS NUMTIPOPAGO, " & _
				" CFP.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, " & _
				" CFP.IMPORTE AS IMPORTE, COTIZACION1 AS COTIZACION1, COTIZACION2 AS COTIZACION2 " & _
				" FROM COMPRASFORMAPAGO CFP INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & _
				" INNER JOIN MONEDA M ON CFP.CODMONEDA = M.CODMONEDA " & _
				" WHERE CFP.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtFormaPago)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerFormasPago = dtFormaPago
	End Function
	Public Function DsRecorrerCheque(ByVal CodigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtCheque.Rows.Clear()
		Me.sql = ""
		' NUMCHEQUE is the stored NUMBOLETA, which may be higher than the number requested if
		' Insertar had to skip numbers already used.
		Me.sql = "SELECT C.CODPAGO AS CODPAGO, D.CODBANCO AS CODBANCO, " & _
				"RTRIM(B.NUMBANCO) AS NUMBANCO, RTRIM(B.DESBANCO) AS DESBANCO, " & _
				"RTRIM(D.NUMBOLETA) AS NUMCHEQUE, RTRIM(D.NUMCUENTA) AS NUMCUENTA, " & _
				"TD.CODTIPODEBITO AS CODTIPODEBITO, " & _
				"RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO, " & _
				"RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, TC.CODTIPOCHEQUE AS CODTIPOCHEQUE, " & _
				"RTRIM(TC.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, " & _
				"RTRIM(TC.DESTIPOCHEQUE) AS DESTIPOCHEQUE, RTRIM(D.NOMBREBENE) AS BENEFICIARIO, " & _
				"CONVERT(VARCHAR(10), D.FECHAVENCIMIENTO, 103) AS VENCIMIENTO " & _
				"FROM COMPRASCHEQUESEMITIDOS C INNER JOIN DEBITOS D ON C.CODDEBITO = D.CODDEBITO " & _
				"INNER JOIN BANCO B ON D.CODBANCO = B.CODBANCO " & _
				"INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
				"INNER JOIN TIPOCHEQUE TC ON D.CODTIPOCHEQUE = TC.CODTIPOCHEQUE " & _
				"WHERE C.CODCOMPRA = " & CodigoCompra & " " & _
				"ORDER BY CODPAGO "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtCheque)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerCheque = dtCheque
	End Function
	Public Function DsRecorrerTarjeta(ByVal CodigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtTarjeta.Rows.Clear()
		Me.sql = ""
		' Cards of the purchase, keyed by CODPAGO back to their payment-method row.
		Me.sql = "SELECT CT.CODPAGO AS CODPAGO, CT.CODTARJETA AS CODTARJETA, " & _
				 "RTRIM(T.DESTARJETA) AS DESTARJETA, " & _
				 "RTRIM(CT.NUMTARJETA) AS NUMTARJETA " & _
				 "FROM COMPRASTARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
				 "WHERE CT.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtTarjeta)
		Catch ex As Exception

		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerTarjeta = dtTarjeta
	End Function
	Public Function DsRecorrerNotaCredito(ByVal CodigoCompra As Long) As DataTable
		Me.ser.Abrir(sqlc)
		dtNotaCredito.Rows.Clear()
		Me.sql = ""
		' Credit notes of the purchase, keyed by CODPAGO back to their payment-method row.
		Me.sql = "SELECT NC.CODPAGO, NC.NUMNOTACREDITO FROM COMPRASNOTACREDITO NC WHERE NC.CODCOMPRA = " & CStr(CodigoCompra) & " ORDER BY CODPAGO"
		Try
			Me.cmd.Connection = Me.sqlc
			Me.cmd.CommandText = Me.sql
			da = New SqlDataAdapter(cmd)
			da.Fill(dtNotaCredito)
		Catch ex As Exception
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
		DsRecorrerNotaCredito = dtNotaCredito
	End Function
	''' <summary>
	''' Sets or clears the expense type of every line of one product in a purchase. "0" is turned
	''' into the text "NULL", which NULLIF converts to SQL NULL; any other value, e.g. "7", reaches
	''' SQL Server as a string and is converted to the column's type. Returns True on commit, False
	''' after rollback.
	''' </summary>
	Public Function ModificaDetalle(ByVal codCompra As Long, ByVal codProducto As Long, ByVal CodTipoGasto As String) As Boolean
		Me.ser.Abrir(sqlc)
		myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ActualizaCompras")
		Me.cmd.Connection = Me.sqlc
		Me.cmd.Transaction = myTrans
		If CodTipoGasto = "0" Then
			CodTipoGasto = "NULL"
		End If
		Try
			Me.sql = ""
			AsignarParametro("@CODTIPOGASTODET", CodTipoGasto)
			Me.sql = "UPDATE COMPRASDETALLE SET CODTIPOGASTODET = NULLIF(@CODTIPOGASTODET, 'NULL') " & vbCrLf & _
					"WHERE CODCOMPRA = " & codCompra & " AND CODPRODUCTO = " & codProducto & " "
			Me.cmd.CommandText = Me.sql
			Me.cmd.ExecuteNonQuery()
			Me.myTrans.Commit()
			ModificaDetalle = True
		Catch ex As Exception
			MsgBox(ex.ToString())
			Try
				myTrans.Rollback("ActualizaCompras")
			Catch ex2 As SqlException
				If Not myTrans.Connection Is Nothing Then
					ModificaDetalle = False
					Exit Function
				End If
			End Try
			ModificaDetalle = False
		Finally
			Me.ser.Cerrar(sqlc)
		End Try
	End Function
End Class

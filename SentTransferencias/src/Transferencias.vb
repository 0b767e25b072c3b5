' Records, edits, deletes and reads transfers of goods between two branches of a company.
' Insertar, Eliminar and Modificar each open the shared connection, run their statements under one
' transaction on the shared command, write an audit movement or stock changes, and commit. Any
' failure rolls back and returns 0 or False. The DsRecorrer* and Producto* readers fill
' class-level DataTables without a transaction. Because the connection, command, transaction,
' reader and adapter are fields, one instance must not run two of these methods at the same time.
Imports BD.ABD
Imports Funcion.Funcion
Imports VelneLin.Auditoria
Imports System.Data.SqlClient
Imports System.Management
Imports System.Net
Imports System.Net.Dns

Public Class Transferencias

    Dim funcion As New Funcion.Funcion()
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD

    ''' <summary>
    ''' One connection and one command serve every method. Each method sets cmd.Connection and
    ''' CommandText again, and clears Parameters before it binds new ones.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand

    ''' <summary>
    ''' Holds the transaction of the write method now running. Its name is passed again to Rollback
    ''' in that method's Catch block.
    ''' </summary>
    Dim myTrans As SqlTransaction

    Dim sql As String

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Scratch strings for the decimal text of the current detail line. Only Modificar writes costo
    ''' and costo_promedio.
    ''' </summary>
    Dim costo_promedio As String
    Dim cantidad As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String

    ''' <summary>
    ''' The readers clear the rows of these tables and fill them again, returning the same instance
    ''' each time. A caller that keeps an earlier result will see it replaced on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")

    ''' <summary>
    ''' Creates the header row and one TRANSFERENCIASDETALLETALLER row per detail line, then writes
    ''' the audit movement, all in one transaction. Returns the new CODTRANSFERENCIA, or 0 after a
    ''' rollback.
    ''' </summary>
    Public Function Insertar(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String) As Long

        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir must run first. The name given
        ' here is the one Rollback uses below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidadInsertar As String
            Dim codigo As Long
            sql = ""
            ' @CODIGO is MAX+1 read under UPDLOCK and HOLDLOCK, so a concurrent insert waits on
            ' that read until this transaction ends. @NUMORDEN starts at DETPC.ULTIMO+1 for this
            ' company, origin branch, IP and comprobante; ISNULL gives 1 when ULTIMO is NULL. The
            ' WHILE loop moves up until no transfer of this comprobante and origin branch uses the
            ' number. Example: ULTIMO=41 and numbers 42 and 43 are already taken, so it tries 42,
            ' then 43, and stops at 44.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " & _
            "@CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA WITH (UPDLOCK, HOLDLOCK)) " & _
            "SET @CONDICION = 10 " & _
            "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & _
            "FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " " & _
            "AND D.CODSUCURSAL = " & SucursalOrigen & " AND D.IP = @IP " & _
            "AND D.CODCOMPROBANTE = " & TipoComprobante & ") " & _
            "WHILE @CONDICION = 10 " & _
            vbTab & "BEGIN " & _
            vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA " & _
            "       WHERE NUMTRANSFERENCIA = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & _
            " AND CODSUCURSAL = " & SucursalOrigen & " " & _
            vbTab & vbTab & "IF @EXISTE = 0 " & _
            vbTab & vbTab & vbTab & "BEGIN " & _
            vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
            vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbTab & vbTab & vbTab & "END " & _
            vbTab & vbTab & "ELSE " & _
            vbTab & vbTab & vbTab & "BEGIN " & _
            vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " & _
            vbTab & vbTab & vbTab & "END " & _
            vbTab & vbTab & "END "
            ' Inserts the header with the chosen number. It then stores that number in
            ' DETPC.ULTIMO, so the next call from the same IP starts its search after it. Finally
            ' it selects the code and number as the single result row read below.
            sql = sql & "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMTRANSFERENCIA, FECHATRANSFERENCIA, " & _
            "SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA) " & _
            "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", @NUMEROCOMPROBANTE, @FECHA, " & _
            SucursalDestino & ", @COTIZACION1, @COTIZACION2,GETDATE(), " & TipoComprobante & ", " & CodMoneda & ") " & _
            "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & CodEmpresa & _
            " AND CODSUCURSAL = " & SucursalOrigen & " AND CODCOMPROBANTE = " & TipoComprobante & _
            " SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Appending "" turns a Nothing argument into an empty string, so each parameter gets a
            ' string value.
            cmd.Parameters.Add("@IP", ip & "")
            cmd.Parameters.Add("@FECHA", Fecha & "")
            cmd.Parameters.Add("@COTIZACION1", Cotizacion1 & "")
            cmd.Parameters.Add("@COTIZACION2", Cotizacion2 & "")
            dr = cmd.ExecuteReader
            Dim numero As String
            ' The batch returns one row. If it returned none, codigo would stay 0 and numero
            ' unset.
            While dr.Read
                codigo = dr.Item("CODTRANSFERENCIAS")
                numero = dr.Item("NUMERO")
            End While
            dr.Close()
            cmd.Parameters.Clear()

            ' Quantities arrive in comma-decimal text. Removing dots and then turning the comma
            ' into a dot makes "1.234,5" into "1234.5", which InvariantCulture parses as 1234.5.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                cantidadInsertar = detalles.Rows(i).Item("Cantidad")
                cantidadInsertar = cantidadInsertar.Replace(".", "")
                cantidadInsertar = cantidadInsertar.Replace(",", ".")
                sql = ""

                ' CODVEHICULO takes the "Codproducto" column of the detail table, and CODCHOFER
                ' takes "CodChofer".
                sql = " INSERT INTO " & _
                        "TRANSFERENCIASDETALLETALLER(CODTRANSFERENCIA,CODVEHICULO,CODCHOFER,CANTIDADTRANFERENCIA) " & _
                        "VALUES (" & codigo & ", @CODVEHICULO, @CODCHOFER" & _
                        ", @CANTIDAD) " & vbNewLine

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@CODVEHICULO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.Add("@CODCHOFER", detalles.Rows(i).Item("CodChofer"))
                ' Empty or non-numeric text makes Decimal.Parse throw, which rolls back the header
                ' as well.
                cmd.Parameters.Add("@CANTIDAD", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.ExecuteNonQuery()


            Next
            cmd.Parameters.Clear()
            'Auditorias
            Dim macAddress As String
            Dim nombrepc As String
            Dim hostname As Dns
            Dim direccionIP As IPHostEntry

            ' Gathers the workstation data for the audit row: the MAC of the first IP-enabled
            ' adapter, and the local host name and address.
            macAddress = GetMacAddress()

            ' GetHostName and GetHostByName are Shared members of Dns, so calling them through the
            ' unassigned variable works. An empty AddressList makes index 0 throw and roll
            ' everything back.
            nombrepc = hostname.GetHostName
            direccionIP = hostname.GetHostByName(nombrepc)
            ' The ip argument has already served as @IP for DETPC. From here on it holds the local
            ' machine's first address, and that value goes to the audit.
            ip = direccionIP.AddressList(0).ToString

            ' cmd still carries the open transaction when passed. The three numeric flags are 1,
            ' 0, 0 here and 0, 0, 1 in Eliminar.
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, ip, macAddress, CodUsuario, CodEmpresa, cmd)

            ' Commits only after the audit call, so a failing audit undoes the transfer too.
            myTrans.Commit()

            Insertar = codigo
        Catch ex As Exception
            ' The error is shown to the user before the rollback, unlike Eliminar, which stays
            ' silent.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself raises a SqlException, both branches still return 0. Exit
                ' Function runs the Finally block, so the connection is closed either way.
                myTrans.Rollback("InsertarTransferencias")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Insertar = 0
                    Exit Function
                End If
            End Try
            Insertar = 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for IP-enabled adapter configurations and returns the first MacAddress that is
    ''' not Nothing. It returns "" when no adapter has one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        'Lista de direcciones Mac de las distintas tarjetas conectadas (Ethernet, Wireless).
        'Si falta alguna plaquite puede ser porque alguno de los dispositivos està con la opcion
        'dynamically configured by DHCP
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim mac As String
        Dim currentObject As ManagementObject
        Using searcher As New ManagementObjectSearcher(query)
            Using moc As ManagementObjectCollection = searcher.Get
                For Each currentObject In moc
                    mac = currentObject("MacAddress")
                    If Not mac Is Nothing Then
                        Return mac
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Undoes a transfer's stock movement, deletes its detail and header rows, and writes an audit
    ''' movement in one transaction. Returns True on commit and False after a rollback.
    ''' </summary>
    Public Function Eliminar(ByVal codtransferencias As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cantidad As String
            ' The stock updates check TRANSFERENCIASDETALLE before any delete runs. Moving the
            ' deletes above this loop would make every IF EXISTS false, and no stock would be
            ' restored.
            For i As Integer = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' The same parameter names are reused on each row, so clearing them first keeps
                ' the Add calls from failing on a duplicate name.
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@CANTIDAD", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.Add("@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))

                sql = ""
                ' Deleting undoes the transfer: each quantity whose product line moved stock goes
                ' back to the origin and is taken out of the destination.
                sql = "IF EXISTS (SELECT 1 FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " AND CODPRODUCTO = @CODPRODUCTO) " & _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "IF EXISTS (SELECT 1 FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " AND CODPRODUCTO = @CODPRODUCTO) " & _
                "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()


            sql = ""
            ' The two detail tables are emptied before the header row is removed, so no detail row
            ' is left behind for a deleted header.
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLETALLER WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Auditorias
            Dim macAddress As String
            Dim nombrepc As String
            Dim hostname As Dns
            Dim direccionIP As IPHostEntry
            ' Local variable; the audit records this machine's first address, since no IP is
            ' passed in.
            Dim ip As String

            macAddress = GetMacAddress()

            nombrepc = hostname.GetHostName
            direccionIP = hostname.GetHostByName(nombrepc)
            ip = direccionIP.AddressList(0).ToString

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, ip, macAddress, codusuario, codempresa, cmd)

            myTrans.Commit()

            Eliminar = True
        Catch ex As Exception

            ' No message is shown here; the caller only gets False.
            Try
                myTrans.Rollback("EliminarTransferencias")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Reverses the stock effect of the stored lines, replaces header fields and detail lines, and
    ''' applies the new lines' stock. Everything runs as one batch in one transaction. Returns True
    ''' on commit and False after a rollback.
    ''' </summary>
    Public Function Modificar(ByVal cod_transferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String, ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable) As Boolean

        Dim cantidad As String
        Dim i As Integer
        ' Snapshot of the lines as stored before the edit. Reversal uses it, not the new detail
        ' table.
        Dim detanterior As New DataTable("detanterior")

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Reads the stored origin and destination branches with each line. Reversal then
            ' targets the branches saved in the header, even when the caller changes them.
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
            "A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A " & _
            "WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(detanterior)

            sql = ""
            ' Builds one SQL string that runs in this order: reverse old stock, delete old lines,
            ' update the header, insert new lines and apply new stock. A single ExecuteNonQuery
            ' runs it all.
            For i = 0 To detanterior.Rows.Count - 1
                cantidad = detanterior.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALORIGEN") & " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " " & vbNewLine
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & detanterior.Rows(i).Item("SUCURSALDESTINO") & " AND CODPRODUCTO = " & detanterior.Rows(i).Item("CODPRODUCTO") & " " & vbNewLine
            Next

            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine

            ' Modificar declares no local sql, so Me.sql and sql are the same field and this line
            ' only appends the header UPDATE.
            Me.sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & _
            ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & _
            ", NUMTRANSFERENCIA = @NUMTRANSFERENCIA, FECHATRANSFERENCIA = @FECHATRANSFERENCIA, COTIZACION1 = @COTIZACION1" & _
            ", COTIZACION2 = @COTIZACION2, FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine

            ' Every line gets parameter names suffixed with its index, for example @CODPRODUCTO0
            ' and @CANTIDAD0, because all lines share one command and one batch.
            cmd.Parameters.Clear()
            For i = 0 To detalles.Rows.Count - 1

                ' Me.cantidad is the field, while cantidad below is the local declared at the top.
                ' Both end up holding the same normalized text.
                Me.cantidad = detalles.Rows(i).Item("Cantidad")
                Me.cantidad = Me.cantidad.Replace(".", "")
                Me.cantidad = Me.cantidad.Replace(",", ".")

                ' The detail table must also carry CostoUltimo and CostoPromedio columns,
                ' normalized the same way as the quantity.
                costo = detalles.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                cmd.Parameters.Add("@CODPRODUCTO" & i, detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.Add("@CANTIDAD" & i, Decimal.Parse(Me.cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.Add("@COSTOPROMEDIO" & i, Decimal.Parse(costo_promedio, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.Add("@COSTO" & i, Decimal.Parse(costo, System.Globalization.CultureInfo.InvariantCulture))

                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO) " & _
                "VALUES (" & cod_transferencia & ", @CODPRODUCTO" & i & ", @CANTIDAD" & i & ", @COSTOPROMEDIO" & i & ", @COSTO" & i & ") " & vbNewLine

                Dim validar As Integer
                validar = 0
                ' This runs while the batch is still being built, before any statement in it has
                ' executed. A 0 result picks the INSERT branch for the origin branch.
                validar = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & CLng(detalles.Rows(i).Item("CodProducto")) & " ---", codigo_empresa)

                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                If validar = 0 Then
                    ' With no stock row yet, the origin gets a row starting at minus the quantity,
                    ' dated with the transfer date.
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@CODPRODUCTO" & i & ", " & sucursalorigen & ",-@CANTIDAD" & i & ", 0,  @FECHATRANSFERENCIA,GETDATE()) " & vbNewLine
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD" & i & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbNewLine
                End If

                validar = 0
                validar = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & CLng(detalles.Rows(i).Item("CodProducto")) & " ---", codigo_empresa)

                If validar = 0 Then
                    ' The destination mirrors the origin: a new row with plus the quantity, or an
                    ' increase of an existing row.
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@CODPRODUCTO" & i & ", " & sucursaldestino & ",@CANTIDAD" & i & " , 0, @FECHATRANSFERENCIA, GETDATE()) " & vbNewLine
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & i & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbNewLine
                End If

            Next

            ' The header and date parameters are added after all the per-line ones.
            ' @FECHATRANSFERENCIA is also used by the PRODUCTOSUCURSAL inserts.
            cmd.CommandText = sql
            cmd.Parameters.Add("@NUMTRANSFERENCIA", numero_transferencia & "")
            cmd.Parameters.Add("@FECHATRANSFERENCIA", fecha_transferencia & "")
            cmd.Parameters.Add("@COTIZACION1", cotizacion1 & "")
            cmd.Parameters.Add("@COTIZACION2", cotizacion2 & "")
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            myTrans.Commit()

            Modificar = True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarTransferencias")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try

            ' Reached only after a rollback that did not throw, or one that threw while the
            ' transaction's connection was already gone.
            MsgBox("Error" & vbNewLine & ex.Message)
            Modificar = False

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Codes of every transfer of the company whose comprobante type has NUMTIPOCOMPRO 'TRT'.
    ''' Errors are swallowed, so a failure gives an empty table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT T.CODTRANSFERENCIA FROM TRANFERENCIA T  " & _
        " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
        " AND TC.NUMTIPOCOMPRO = 'TRT' " & _
        " WHERE T.CODEMPRESA = " & codigo_empresa & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerCodigo = dtCodigo

    End Function

    ''' <summary>
    ''' Header data with descriptive names, and the date as dd/mm/yyyy (style 103). The inner join
    ''' with TRANSFERENCIASDETALLETALLER repeats the header once per detail line and drops a
    ''' transfer that has no lines. ASR defaults to 0.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT T.CODTRANSFERENCIA, T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, T.SUCURSALDESTINO, CONVERT(VARCHAR(10), " & _
        "T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, T.COTIZACION1, T.COTIZACION2, T.NUMTRANSFERENCIA, RTRIM(M.NUMMONEDA) AS " & _
        "NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "ISNULL(T.ASR,0) AS ASR, RTRIM(U.DESUSUARIO) AS DESUSUARIO " & _
        "FROM TRANFERENCIA T INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA INNER JOIN SUCURSAL S ON " & _
        "T.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL SU ON T.SUCURSALDESTINO = SU.CODSUCURSAL " & _
        "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN USUARIO U ON " & _
        "T.CODUSUARIO = U.CODUSUARIO INNER JOIN TRANSFERENCIASDETALLETALLER TD ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & _
        "WHERE T.CODTRANSFERENCIA = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerDescripcion = dtDescripcion

    End Function

    ''' <summary>
    ''' Detail lines ordered by LINEANUMERO, with the vehicle code exposed as CODPRODUCTO to match
    ''' the column names the write methods read. Lines whose vehicle or driver row is missing are
    ''' dropped by the inner joins.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()

        ser.Abrir(sqlc)
        ' The connection is set before the Try here, while the other readers set it inside.
        cmd.Connection = sqlc

        sql = ""
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.CODVEHICULO AS CODPRODUCTO, " & _
        "TD.CODCHOFER AS CODCHOFER ,RTRIM(CH.NUMCHOFER) AS NUMCHOFER " & _
        ",RTRIM(CH.DESCHOFER) AS DESCHOFER , TD.CANTIDADTRANFERENCIA AS CANTIDAD , " & _
        "RTRIM(V.NUMVEHICULO) AS CODIGO , RTRIM(V.DESVEHICULO) AS DESCRIPCION  " & _
        "FROM TRANSFERENCIASDETALLETALLER TD INNER JOIN VEHICULOS V ON TD.CODVEHICULO = V.CODVEHICULO  " & _
        "INNER JOIN CHOFERES CH ON CH.CODCHOFER = TD.CODCHOFER " & _
        "WHERE TD.CODTRANSFERENCIA = " & codigo & " ORDER BY TD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        DsRecorrerDetalle = dtDetalle

    End Function

    ''' <summary>
    ''' Driver code and name linked to one vehicle. The result is empty if either row is missing or
    ''' the query fails.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigo As Long) As DataTable

        ser.Abrir(sqlc)

        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(CH.DESCHOFER) AS DESCHOFER , " & _
        "V.CODCHOFER AS CODCHOFER " & _
        "FROM VEHICULOS V INNER JOIN CHOFERES CH ON  CH.CODCHOFER =  V.CODCHOFER " & _
        "WHERE V.CODVEHICULO = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        ProductoDatos = dtProducto

    End Function

    ''' <summary>
    ''' Stock quantity of a product in a branch, from the first matching row. Returns 0 when no row
    ''' exists or the query fails.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD " & _
        "FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " " & _
        "AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ProductoSucursal = dr.Item("CANTIDAD")
            Else
                ProductoSucursal = 0
            End If
        Catch ex As Exception
            ProductoSucursal = 0
        Finally
            ' dr is a field, so it can still hold an earlier reader if ExecuteReader failed here.
            ' Closing a reader that is already closed does not throw.
            If Not dr Is Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class

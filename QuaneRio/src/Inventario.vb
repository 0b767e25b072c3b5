' Keeps inventory count documents in SQL Server. It creates, rewrites and deletes a count header
' (INVENTARIO) with its lines (INVENTARIODETALLE), reads them back, and closes all open counts of
' a branch into branch stock. Each public method calls ser.Abrir on the shared connection, runs
' its SQL through the one shared SqlCommand, and calls ser.Cerrar in Finally. The write methods
' wrap their statements, plus an audit entry written through the same command, in one transaction
' that is committed only at the end. Closing records per-product differences, rewrites branch
' stock and product costs, and marks the counts closed, so counts must be stored before a close
' can apply them. All database objects live in instance fields, so one instance must not run two
' calls at once.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports VelneLin.Auditoria
Imports System.Math
Imports System.Data
Imports System.Net

Public Class Inventario

    ''' <summary>
    ''' funcion supplies the description lookups and auditoria the audit record used by every write
    ''' method. ser.Abrir and ser.Cerrar bracket every use of sqlc.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' sqlc, cmd, myTrans, sql, dr and da are shared by all methods and overwritten by each call,
    ''' so one call must finish before the next starts on the same instance.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' cantidad, costopromedio and costo hold the text of one detail cell while it is turned into
    ''' invariant decimal text for the SQL literal.
    ''' </summary>
    Dim cantidad As String
    Dim costopromedio As String
    Dim costo As String
    ''' <summary>
    ''' The four DataTables are created once and returned by reference. Each read method clears and
    ''' refills its own table, so a table a caller received earlier is emptied and refilled by the
    ''' next call of the same method.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")

    ''' <summary>
    ''' The connection is created here without being opened. Every method passes it to ser.Abrir
    ''' before using cmd, and BeginTransaction in the write methods needs it open.
    ''' </summary>
    Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New System.Data.SqlClient.SqlConnection
    End Sub

    ''' <summary>
    ''' Creates one count header and its lines and returns the new CODINVENTARIO, or 0 on any
    ''' failure. The header batch picks both the key and the document number on the server. The
    ''' lines follow in a second batch that uses that key, and the audit entry comes last. All three
    ''' share myTrans, so a failure in any of them undoes the whole count.
    ''' </summary>
    Public Function Insertar(ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String) As Long
        ser.Abrir(sqlc)
        ' The named transaction opened here covers every statement below, including the audit
        ' call. Catch rolls it back under the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODINVENTARIO is MAX + 1 read WITH (UPDLOCK, HOLDLOCK), so the lock is held until
            ' commit and another run of this batch waits rather than reading the same maximum; an
            ' empty table gives 1. The document number starts at DETPC.ULTIMO + 1 for this
            ' company, branch, machine IP and comprobante. The WHILE loop then moves it up until
            ' no INVENTARIO row of the same CODCOMPROBANTE uses it. Example: with ULTIMO = 41 and
            ' numbers 42 and 43 already taken, the count gets 44 and DETPC.ULTIMO is set to 44.
            sql = "DECLARE @EXISTE NUMERIC(18), @CONDICION INTEGER, @NUMEROCOMPROBANTE NUMERIC(18), @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODINVENTARIO), 0) + 1 FROM INVENTARIO WITH (UPDLOCK, HOLDLOCK)) " & _
                  "SET  @CONDICION = 10 " & _
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codigoSucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigoComprobante & ") " & _
                  "WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODINVENTARIO),0) FROM INVENTARIO        WHERE NUMINVENTARIO = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & " " & _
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
                  "INSERT INTO INVENTARIO(CODINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, NUMINVENTARIO,ESTADO,TIPOINVENTARIO,FECHAINVENTARIO,COTIZACION1,COTIZACION2,CODMONEDA,FECGRA)  " & _
                  "VALUES (@CODIGO," & codigoSucursal & ", " & codigoComprobante & ", " & codigoUsuario & ", " & codigoEmpresa & ", @NUMEROCOMPROBANTE, @ESTADO," & tipoInventario & ",@FECHA, @COTIZACION1, @COTIZACION2," & codigoMoneda & ",GETDATE()) " & _
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & codigoEmpresa & " AND CODSUCURSAL = " & codigoSucursal & " AND CODCOMPROBANTE = " & codigoComprobante & " " & _
                  "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.Parameters.Clear()
            ' @IP selects the DETPC counter row of the calling machine, so each workstation
            ' advances its own sequence. Null text arguments become empty strings, so every
            ' parameter carries a value.
            cmd.Parameters.AddWithValue("@IP", If(Ipmaquina, ""))
            cmd.Parameters.AddWithValue("@ESTADO", If(estado, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fechaInventario, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))

            cmd.CommandText = sql
            ' The batch's final SELECT returns one row: the new key, which becomes the return
            ' value, and the assigned number. numeroInventario is ByVal, so overwriting it changes
            ' only the local copy, which then carries the server-assigned number into the audit
            ' entry.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Insertar = CLng(dr("CODIGO"))
                numeroInventario = CStr(dr("NUMERO"))
                ' The reader is closed before the next command runs, because a SqlConnection
                ' without multiple active result sets cannot execute another command while a
                ' reader is open.
                dr.Close()
            End If
            ' The header parameters are cleared so they do not travel with the detail batch, which
            ' is built as plain text.
            cmd.Parameters.Clear()

            sql = ""
            ' All lines go into one batch, one INSERT per DataTable row, each ending with a line
            ' break. The batch is sent in a single round trip and uses the key just read back.
            For i As Long = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                ' Cantidad arrives with '.' for thousands and ',' for decimals. For example,
                ' '1.234,5' loses its dots to become '1234,5', then the comma becomes a point to
                ' give '1234.5', and the invariant parse and print yield '1234.5', which SQL reads
                ' as a numeric literal. Text that still fails to parse, such as an empty cell,
                ' throws here and rolls back the whole insert.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                cantidad = Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' CostoPromedio goes through the same conversion and is stored in COSTOPP.
                costopromedio = detalles.Rows(i).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costopromedio = Decimal.Parse(costopromedio, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' CodProducto passes through CLng, so a non-numeric cell throws before any line is
                ' sent.
                sql = sql & "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP,FECGRA ) VALUES (" & CLng(detalles.Rows(i).Item("CodProducto")) & ", " & Insertar & ", " & cantidad & "," & costopromedio & ",GETDATE()) " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim inventario As String
            ' tipoInventario 1 is labelled as general and any other value as partial. The label is
            ' used only in the audit description.
            If tipoInventario = 1 Then
                inventario = "INVENTARIO GENERAL"
            Else
                inventario = "INVENTARIO PARCIAL"
            End If
            ' The MAC address and the first address in the local host's DNS entry identify the
            ' workstation in the audit record.
            Dim Mac As String = GetMacAddress()
            Dim HostName As String = Dns.GetHostName()
            Dim ff As IPHostEntry = Dns.GetHostByName(HostName)
            Dim ipPc As String = ff.AddressList.GetValue(0).ToString

            ' The audit entry uses the descriptions looked up for branch, comprobante and
            ' currency, the number read back from the server, the line count, and the flags 1, 0,
            ' 0. Modificar passes 0, 1, 0 and eliminar passes 0, 0, 1 in the same positions. cmd
            ' is handed over still bound to myTrans.
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - CARGA DE INVENTARIO " & inventario & " ", numeroInventario, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 1, 0, 0, ipPc, Mac, codigoUsuario, codigoEmpresa, cmd)

            ' Commit happens only after the audit call returns, so an exception there undoes the
            ' header and the lines together.
            myTrans.Commit()
        Catch ex As Exception
            ' Any failure is shown to the user and the transaction is rolled back by name. If the
            ' rollback itself raises a SqlException, the method still returns 0. A stored key is
            ' never 0 because the MAX + 1 rule starts at 1, so 0 always means nothing was saved.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarInventario")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' Finally closes the connection on every path, including the Return statements inside
            ' Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Replaces all lines of an existing count and returns codInventario on success, or 0 on
    ''' failure. Only INVENTARIODETALLE is rewritten. The header arguments (number, date, state,
    ''' rates, currency, type) are not written to INVENTARIO here and feed only the audit entry.
    ''' </summary>
    Public Function Modificar(ByVal codInventario As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Deleting every line first and reinserting from detalles makes the stored lines match
            ' detalles exactly, including rows that were removed from it. Both steps share
            ' myTrans, so a failure later brings the old lines back.
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Same text-to-decimal conversion as in Insertar. For example, '12,50' becomes
            ' '12.50', and the lines keep the existing codInventario, so the header key and number
            ' stay unchanged.
            For i As Long = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                cantidad = Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

                costopromedio = detalles.Rows(i).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costopromedio = Decimal.Parse(costopromedio, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' UltimoCosto is read for every row, so detalles must contain that column or the
                ' change fails and is rolled back.
                costo = detalles.Rows(i).Item("UltimoCosto")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = sql & "INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP,FECGRA ) VALUES (" & CLng(detalles.Rows(i).Item("CodProducto")) & ", " & codInventario & ", " & cantidad & "," & costopromedio & ",GETDATE()) " & vbCrLf
            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim inventario As String
            If tipoInventario = 1 Then
                inventario = "INVENTARIO GENERAL"
            Else
                inventario = "INVENTARIO PARCIAL"
            End If
            Dim Mac As String = GetMacAddress()
            Dim HostName As String = Dns.GetHostName()
            Dim ff As IPHostEntry = Dns.GetHostByName(HostName)
            Dim ipPc As String = ff.AddressList.GetValue(0).ToString

            ' The flags 0, 1, 0 distinguish this audit entry as a change; the description text is
            ' the same as the one Insertar writes.
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - CARGA DE INVENTARIO " & inventario & " ", numeroInventario, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 0, 1, 0, ipPc, Mac, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' The return value is set only after commit, so a caller that receives codInventario
            ' knows the new lines are stored.
            Modificar = codInventario
        Catch ex As Exception
            ' Unlike Insertar, the error is not shown here; the caller only sees 0, whether or not
            ' the rollback itself succeeded.
            Try
                myTrans.Rollback("ModificarInventario")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Removes a count, lines first and then header, in one transaction and returns True only after
    ''' commit. The other arguments do not take part in finding rows. They only describe the
    ''' deletion in the audit record, and detalles contributes just its row count.
    ''' </summary>
    Public Function eliminar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoInventario As Integer, ByVal codigoEmpresa As Long, ByVal codigoUsuario As Long, ByVal codigoComprobante As Long, ByVal codigoMoneda As Long, ByVal numero As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaInventario As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Lines are deleted before the header so no INVENTARIODETALLE row is left referring to
            ' a removed header. A key that does not exist affects no rows, so the deletion still
            ' commits and is audited.
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE FROM INVENTARIO WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim inventario As String
            If tipoInventario = 1 Then
                inventario = "INVENTARIO GENERAL"
            Else
                inventario = "INVENTARIO PARCIAL"
            End If
            Dim Mac As String = GetMacAddress()
            Dim HostName As String = Dns.GetHostName()
            Dim ff As IPHostEntry = Dns.GetHostByName(HostName)
            Dim ipPc As String = ff.AddressList.GetValue(0).ToString

            ' The flags 0, 0, 1 mark this audit entry as a deletion.
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - ELIMINAR DE INVENTARIO " & inventario & " ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString, "ELIMINAR INVENTARIO ", "0", detalles.Rows.Count, 0, 0, 1, ipPc, Mac, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            eliminar = True
        Catch ex As Exception
            ' Any failure, including one in the audit call, rolls back both deletes and yields
            ' False.
            Try
                myTrans.Rollback("EliminarInventario")
            Catch ex2 As SqlException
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
    ''' Returns the keys of all counts of one company in the shared dtCodigo, in whatever order the
    ''' server returns them. There is no Catch, so a database error reaches the caller after Finally
    ''' closes the connection.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODEMPRESA = " & codigo_empresa & ""

            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' A new adapter wraps the shared command on each call. Fill adds to a table whose rows
            ' were just cleared, so only this query's rows remain.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one count header with the numbers and descriptions of its currency, branch and
    ''' comprobante. The joins are inner, so a header whose currency, branch or comprobante row is
    ''' missing yields an empty table. FECHAINVENTARIO comes back as dd/mm/yyyy text (style 103),
    ''' and the description columns are right-trimmed.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT V.CODINVENTARIO AS CODINVENTARIO, V.CODMONEDA AS CODMONEDA, V.CODCOMPROBANTE AS CODCOMPROBANTE, V.CODSUCURSAL AS CODSUCURSAL , CONVERT(VARCHAR(10),V.FECHAINVENTARIO,103) AS FECHAINVENTARIO, V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, V.NUMINVENTARIO AS NUMINVENTARIO, V.TIPOINVENTARIO AS TIPOINVENTARIO, V.ESTADO AS ESTADO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE FROM INVENTARIO V, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC WHERE V.CODINVENTARIO = " & codigo_de_busqueda & " AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL  "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Loads the lines of one count joined to their products. The inner join leaves out lines whose
    ''' product row is missing. A null COSTOPP reads as 0 and a null description as an empty string.
    ''' Query errors are swallowed, so on failure the caller receives the table already emptied by
    ''' Rows.Clear.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoInventario As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = "SELECT I.CODINVENTARIO, I.CODPRODUCTO, I.CANTIDAD, ISNULL(I.COSTOPP,0) AS COSTOPROMEDIO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA,P.ULTIMOCOSTO AS COSTOULTIMO, P.CODIVA, P.CODLINEA AS CODLINEA FROM INVENTARIODETALLE I INNER JOIN PRODUCTOS P ON I.CODPRODUCTO = P.CODPRODUCTO WHERE I.CODINVENTARIO = " & codigoInventario & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Reads the description, currency, previous cost, last cost and average cost of one product; a
    ''' null average reads as 0. An unknown product, or a swallowed error, gives an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Closes every open count of one branch and type in a single SQL batch inside one transaction,
    ''' and returns a status code. Whether stock is rebuilt from zero or set product by product
    ''' depends only on tipoInventario, not on this method's name. ventasDia = 1 additionally
    ''' subtracts the sales of the closing date. The batch reports how many count lines it applied
    ''' to stock.
    ''' </summary>
    Public Function CierreInventarioGeneral(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The first cursor groups by product the lines of all counts not yet closed (ESTADO <>
            ' 1) for this company, branch and type. It yields the counted total, the current
            ' branch stock (0 when there is no PRODUCTOSUCURSAL row), and the closing cost, which
            ' is COSTOPP unless that is null or 0, in which case ULTIMOCOSTO is used. Each product
            ' gets one INVENTARIODIFERENCIA row keyed by MAX + 1 under lock. @CONTADOR rises by 10
            ' per product, and only its being > 0 matters. For type 1, all branch stock is then
            ' set to zero before the second pass.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf &
                  " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf &
                  " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf &
                  " @CANTIDAD NUMERIC(18,5), " & vbCrLf &
                  " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf &
                  " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf &
                  " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf &
                  " @CODSUCURSAL NUMERIC(18), " & vbCrLf &
                  " @CODIGO NUMERIC(18), " & vbCrLf &
                  " @FECHACIERRE DATETIME, " & vbCrLf &
                  " @TIPOINVENTARIO INTEGER, " & vbCrLf &
                  " @CODUSUARIO NUMERIC(18), " & vbCrLf &
                  " @CODEMPRESA NUMERIC(18), " & vbCrLf &
                  " @CODINVENTARIO NUMERIC(18), " & vbCrLf &
                  " @CONTADOR NUMERIC(18), " & vbCrLf &
                  " @VENTASDIA NUMERIC(18) " & vbCrLf &
                  " /*SETEO DE VARIABLES*/ " & vbCrLf &
                  " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf &
                  " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf &
                  " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf &
                  " SET @FECHACIERRE = CAST(@FECHA AS DATETIME) " & vbCrLf &
                  " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf &
                  " SET @CONTADOR = 0 " & vbCrLf &
                  " SET @VENTASDIA = " & ventasDia & " " & vbCrLf &
                  "  /*CURSOR DE INVENTARIO*/ " & vbCrLf &
                  " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf &
                  "       SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf &
                  "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf &
                  "       ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & vbCrLf &
                  "       ISNULL(MAX(P.ULTIMOCOSTO), 0) AS COSTOULTIMO, " & vbCrLf &
                  "       CASE ISNULL(MAX(P.COSTOPP), 0) " & vbCrLf &
                  "       WHEN 0 THEN MAX(P.ULTIMOCOSTO) " & vbCrLf &
                  "       ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf &
                  "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf &
                  "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
                  "       LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbCrLf &
                  "       WHERE I.ESTADO <> 1 " & vbCrLf &
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "       AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf &
                  "       GROUP BY INVD.CODPRODUCTO " & vbCrLf &
                  " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf &
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       SET @CONTADOR = @CONTADOR + 10 " & vbCrLf &
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf &
                  "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf &
                  "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA) " & vbCrLf &
                  "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf &
                  "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE()) " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf &
                  " END " & vbCrLf &
                  " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  "  /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf &
                  " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf &
                  "       UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbCrLf &
                  "       WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " END " & vbCrLf &
                  "  SET @CONTADOR = 0 " & vbCrLf &
                  " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf &
                  "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
                  "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbCrLf &
                  "       FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf &
                  "       WHERE I.ESTADO = 0 " & vbCrLf &
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " OPEN CURSOR_INVENTARIO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf &
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       SET @CONTADOR = @CONTADOR + 1 " & vbCrLf &
                  "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf &
                  "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf &
                  "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbCrLf &
                  "       END " & vbCrLf &
                  "       ELSE " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           IF @TIPOINVENTARIO = 1 " & vbCrLf &
                  "           BEGIN " & vbCrLf &
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf &
                  "               STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbCrLf &
                  "               ULTIMOINVENTARIO = @FECHACIERRE, " & vbCrLf &
                  "               FECGRA = GETDATE() " & vbCrLf &
                  "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           END " & vbCrLf &
                  "           ELSE " & vbCrLf &
                  "           BEGIN " & vbCrLf &
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf &
                  "               STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf &
                  "               ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbCrLf &
                  "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  "           END " & vbCrLf &
                  "       END " & vbCrLf &
                  "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf &
                  "       ULTIMOCOSTO = ISNULL(@COSTOULTIMO, ULTIMOCOSTO) " & vbCrLf &
                  "       WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf &
                  " END " & vbCrLf &
                  " CLOSE CURSOR_INVENTARIO " & vbCrLf &
                  " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf &
                  " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf &
                  " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf &
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " AND ESTADO = 0 " & vbCrLf &
                  " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf &
                  "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf &
                  "           FROM VENTASDETALLE VD " & vbCrLf &
                  "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf &
                  "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf &
                  "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf &
                  "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " &
                  "           AND I.FECHAINVENTARIO = @FECHACIERRE " &
                  "           AND I.CODSUCURSAL = @CODSUCURSAL " &
                  "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf &
                  "       GROUP BY VD.CODPRODUCTO " & vbCrLf &
                  "       ORDER BY CODPRODUCTO " & vbCrLf &
                  "       OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf &
                  "       WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf &
                  "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  "           AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf &
                  "       END " & vbCrLf &
                  "       CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  " END " & vbCrLf &
                  " SELECT @CONTADOR AS CONTADOR "
            ' The second cursor walks every single line of the counts with ESTADO = 0 for this
            ' branch and type. A product with no stock row gets a new row holding the counted
            ' quantity. Otherwise type 1 adds the quantity, so after the reset, repeated lines of
            ' one product add up. Any other type sets stock to that line's quantity: with stock 10
            ' and quantity 7, CANTIDAD + ((CANTIDAD - 7) * -1) is 10 - 3 = 7. STOCKINICIAL is
            ' computed from the pre-update CANTIDAD, so it also becomes 7.
            cmd.Parameters.Clear()
            ' Numeric arguments are pasted into the text. Only the date travels as @FECHA, and it
            ' is cast once to DATETIME into @FECHACIERRE, so text the server cannot read as a date
            ' fails the whole close.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.CommandText = sql
            ' Each applied line also copies ULTIMOCOSTO into COSTOANTERIOR and sets ULTIMOCOSTO
            ' from the line's COSTOULTIMO, keeping the old cost when that is null. The counts are
            ' then marked ESTADO = 1, so an immediate second close finds nothing. With ventasDia =
            ' 1 and at least one line applied, the branch's sales whose FECHAVENTA equals
            ' @FECHACIERRE exactly are subtracted for products counted on that date. The final
            ' SELECT returns @CONTADOR, now the number of lines applied.
            dr = cmd.ExecuteReader
            ' If no row comes back, the method returns 2 at once, the same code as a close that
            ' applied nothing.
            If dr.HasRows Then
                dr.Read()
                CierreInventarioGeneral = CLng(dr("CONTADOR"))
                dr.Close()
            Else
                Return 2
            End If
            cmd.Parameters.Clear()
            ' The close is audited with empty document, currency and rate fields, a line count of
            ' 0 and the flags 1, 0, 0, still inside myTrans.
            Dim Mac As String = GetMacAddress()
            Dim HostName As String = Dns.GetHostName()
            Dim ff As IPHostEntry = Dns.GetHostByName(HostName)
            Dim ipPc As String = ff.AddressList.GetValue(0).ToString

            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), vbCrLf & "CIERRE DE INVENTARIO GENERAL ", "", "", "", "", fecha, Now.ToShortDateString, "", "0", 0, 1, 0, 0, ipPc, Mac, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' Codes returned after commit: a real count of 2 lines becomes 3, a count of 0 becomes
            ' 2, and any other count is returned unchanged. Examples: 5 lines gives 5, 2 lines
            ' gives 3, 0 lines gives 2. The tests must stay in this order, because testing 0 first
            ' would turn 0 into 2 and then into 3.
            If CierreInventarioGeneral = 2 Then
                CierreInventarioGeneral = 3
            End If
            If CierreInventarioGeneral = 0 Then
                CierreInventarioGeneral = 2
            End If
        Catch ex As Exception
            ' On failure the message is shown, the transaction is rolled back, and -1 is returned.
            ' The only other results are 2 and the non-negative counts from the mapping above.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ' The connection is closed on every path, including the early Return 2.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same batch text, the same return-code mapping and the same transaction name as
    ''' CierreInventarioGeneral. Partial behaviour comes only from passing a tipoInventario other
    ''' than 1. Branch stock is then not reset to zero, and each counted product's stock is set to
    ''' its counted quantity instead of being summed. Only the audit description differs from the
    ''' general close.
    ''' </summary>
    Public Function CierreInventarioParcial(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' These statements repeat those of CierreInventarioGeneral, so a change to one batch
            ' must be copied to the other to keep both closes alike.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf &
                  " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf &
                  " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf &
                  " @CANTIDAD NUMERIC(18,5), " & vbCrLf &
                  " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf &
                  " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf &
                  " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf &
                  " @CODSUCURSAL NUMERIC(18), " & vbCrLf &
                  " @CODIGO NUMERIC(18), " & vbCrLf &
                  " @FECHACIERRE DATETIME, " & vbCrLf &
                  " @TIPOINVENTARIO INTEGER, " & vbCrLf &
                  " @CODUSUARIO NUMERIC(18), " & vbCrLf &
                  " @CODEMPRESA NUMERIC(18), " & vbCrLf &
                  " @CODINVENTARIO NUMERIC(18), " & vbCrLf &
                  " @CONTADOR NUMERIC(18), " & vbCrLf &
                  " @VENTASDIA NUMERIC(18) " & vbCrLf &
                  " /*SETEO DE VARIABLES*/ " & vbCrLf &
                  " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf &
                  " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf &
                  " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf &
                  " SET @FECHACIERRE = CAST(@FECHA AS DATETIME) " & vbCrLf &
                  " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf &
                  " SET @CONTADOR = 0 " & vbCrLf &
                  " SET @VENTASDIA = " & ventasDia & " " & vbCrLf &
                  "  /*CURSOR DE INVENTARIO*/ " & vbCrLf &
                  " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf &
                  "       SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf &
                  "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf &
                  "       ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & vbCrLf &
                  "       ISNULL(MAX(P.ULTIMOCOSTO), 0) AS COSTOULTIMO, " & vbCrLf &
                  "       CASE ISNULL(MAX(P.COSTOPP), 0) " & vbCrLf &
                  "       WHEN 0 THEN MAX(P.ULTIMOCOSTO) " & vbCrLf &
                  "       ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf &
                  "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf &
                  "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
                  "       LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbCrLf &
                  "       WHERE I.ESTADO <> 1 " & vbCrLf &
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "       AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf &
                  "       GROUP BY INVD.CODPRODUCTO " & vbCrLf &
                  " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf &
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       SET @CONTADOR = @CONTADOR + 10 " & vbCrLf &
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf &
                  "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf &
                  "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA) " & vbCrLf &
                  "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf &
                  "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE()) " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf &
                  " END " & vbCrLf &
                  " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf &
                  "  /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf &
                  " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf &
                  "       UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbCrLf &
                  "       WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " END " & vbCrLf &
                  "  SET @CONTADOR = 0 " & vbCrLf &
                  " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf &
                  "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf &
                  "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbCrLf &
                  "       FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf &
                  "       WHERE I.ESTADO = 0 " & vbCrLf &
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " OPEN CURSOR_INVENTARIO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf &
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       SET @CONTADOR = @CONTADOR + 1 " & vbCrLf &
                  "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf &
                  "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf &
                  "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbCrLf &
                  "       END " & vbCrLf &
                  "       ELSE " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           IF @TIPOINVENTARIO = 1 " & vbCrLf &
                  "           BEGIN " & vbCrLf &
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf &
                  "               STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbCrLf &
                  "               ULTIMOINVENTARIO = @FECHACIERRE, " & vbCrLf &
                  "               FECGRA = GETDATE() " & vbCrLf &
                  "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           END " & vbCrLf &
                  "           ELSE " & vbCrLf &
                  "           BEGIN " & vbCrLf &
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf &
                  "               STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf &
                  "               ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbCrLf &
                  "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  "           END " & vbCrLf &
                  "       END " & vbCrLf &
                  "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf &
                  "       ULTIMOCOSTO = ISNULL(@COSTOULTIMO, ULTIMOCOSTO) " & vbCrLf &
                  "       WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf &
                  " END " & vbCrLf &
                  " CLOSE CURSOR_INVENTARIO " & vbCrLf &
                  " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf &
                  " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf &
                  " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf &
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  " AND ESTADO = 0 " & vbCrLf &
                  " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf &
                  " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbCrLf &
                  " BEGIN " & vbCrLf &
                  "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf &
                  "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf &
                  "           FROM VENTASDETALLE VD " & vbCrLf &
                  "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf &
                  "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf &
                  "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf &
                  "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " &
                  "           AND I.FECHAINVENTARIO = @FECHACIERRE " &
                  "           AND I.CODSUCURSAL = @CODSUCURSAL " &
                  "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf &
                  "           GROUP BY VD.CODPRODUCTO " & vbCrLf &
                  "           ORDER BY CODPRODUCTO " & vbCrLf &
                  "       OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf &
                  "       WHILE @@FETCH_STATUS = 0 " & vbCrLf &
                  "       BEGIN " & vbCrLf &
                  "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf &
                  "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf &
                  "           AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf &
                  "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf &
                  "       END " & vbCrLf &
                  "       CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf &
                  " END " & vbCrLf &
                  " SELECT @CONTADOR AS CONTADOR "
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' Result handling matches CierreInventarioGeneral: no row returns 2 at once, otherwise
            ' @CONTADOR is read and the reader is closed before the audit call reuses cmd.
            If dr.HasRows Then
                dr.Read()
                CierreInventarioParcial = CLng(dr("CONTADOR"))
                dr.Close()
            Else
                Return 2
            End If
            cmd.Parameters.Clear()
            Dim Mac As String = GetMacAddress()
            Dim HostName As String = Dns.GetHostName()
            Dim ff As IPHostEntry = Dns.GetHostByName(HostName)
            Dim ipPc As String = ff.AddressList.GetValue(0).ToString

            ' The audit description here has no leading line break, unlike the general close; the
            ' flags are the same 1, 0, 0.
            auditoria.InsertarMovimiento("Inventario", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), "CIERRE DE INVENTARIO PARCIAL ", "", "", "", "", fecha, Now.ToShortDateString, "", "0", 0, 1, 0, 0, ipPc, Mac, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' The same mapping as the general close: 2 lines becomes 3 and 0 lines becomes 2,
            ' checked in that order.
            If CierreInventarioParcial = 2 Then
                CierreInventarioParcial = 3
            End If
            If CierreInventarioParcial = 0 Then
                CierreInventarioParcial = 2
            End If
        Catch ex As Exception
            ' Failure shows the message, rolls back the whole close and returns -1.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Asks WMI for network adapter configurations with IP enabled and returns the MacAddress of
    ''' the first adapter that has one, or an empty string when none does. The Using blocks dispose
    ''' the searcher and the collection even on the early Return. The function is Shared because it
    ''' reads no instance state.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim Obj As System.Management.ManagementObject
        Dim MACNro As String
        Dim SQLquery As String
        SQLquery = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using Queri As New System.Management.ManagementObjectSearcher(SQLquery)
            Using moc As System.Management.ManagementObjectCollection = Queri.Get()
                'Recorremos la colección de objetos.
                For Each Obj In moc
                    MACNro = CStr(Obj("MacAddress"))
                    If MACNro Is Nothing = False Then
                        'Salimos del bucle.
                        Return MACNro
                    End If
                Next
            End Using
        End Using

        Return ""
    End Function

End Class

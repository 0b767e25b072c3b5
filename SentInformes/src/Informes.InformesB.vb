''' <summary>
''' The data of the movement and load-control reports: the lines of pedidos, devoluciones,
''' ajustes, inventarios, transferencias and compras, and the headers of transferencias and
''' compras, of this company within the ranges the screens give. An empty bound leaves that end of
''' the range open; codes are compared as the text the user types, dates (dd/MM/yyyy) inclusive.
''' </summary>
Partial Public Class Informes

    ''' <summary>Product lines of the pedidos de materiales (OTPEDIDOCABECERA/OTPEDIDODETALLE).</summary>
    Public Function infMovimientoPedidoMateriales(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, PM.NUMOTPEDIDO AS NUMERO, CONVERT(VARCHAR(10), PM.FECHAMOV, 103) AS FECHA, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, D.COSTOPP " & _
            "FROM OTPEDIDOCABECERA PM INNER JOIN OTPEDIDODETALLE D ON D.CODOTPEDIDO = PM.CODOTPEDIDO " & _
            "INNER JOIN SUCURSAL S ON PM.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON PM.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE PM.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"P.CODIGOBARRA", desdeProducto, hastaProducto})
        Return LlenarInformeB("MovimientoPedidoMateriales", sql, rangos, "PM.FECHAMOV", fechaDesde, fechaHasta, _
                              "P.CODIGOBARRA, PM.FECHAMOV, PM.NUMOTPEDIDO")
    End Function

    ''' <summary>Product lines of the devoluciones de materiales (OTDEVOLUCIONCABECERA/OTDEVOLUCIONDETALLE).</summary>
    Public Function infMovimientoDevolucionMateriales(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, DM.NUMOTDEVOLUCION AS NUMERO, CONVERT(VARCHAR(10), DM.FECHAMOVIMIENTO, 103) AS FECHA, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, D.COSTOPP " & _
            "FROM OTDEVOLUCIONCABECERA DM INNER JOIN OTDEVOLUCIONDETALLE D ON D.CODOTDEVOLUCION = DM.CODOTDEVOLUCION " & _
            "INNER JOIN SUCURSAL S ON DM.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON DM.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE DM.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"P.CODIGOBARRA", desdeProducto, hastaProducto})
        Return LlenarInformeB("MovimientoDevolucionMateriales", sql, rangos, "DM.FECHAMOVIMIENTO", fechaDesde, fechaHasta, _
                              "P.CODIGOBARRA, DM.FECHAMOVIMIENTO, DM.NUMOTDEVOLUCION")
    End Function

    ''' <summary>Product lines of the ajustes; TIPO is EN MAS for TIPOAJUSTE 1, EN MENOS otherwise.</summary>
    Public Function infMovimientoAjuste(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, A.NUMAJUSTE AS NUMERO, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHA, " & _
            "RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, CASE WHEN A.TIPOAJUSTE = 1 THEN 'EN MAS' ELSE 'EN MENOS' END AS TIPO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADAJUSTE AS CANTIDAD, D.COSTOPROMEDIO " & _
            "FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE " & _
            "INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO " & _
            "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE A.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"P.CODIGOBARRA", desdeProducto, hastaProducto})
        Return LlenarInformeB("MovimientoAjuste", sql, rangos, "A.FECHAAJUSTE", fechaDesde, fechaHasta, _
                              "P.CODIGOBARRA, A.FECHAAJUSTE, A.NUMAJUSTE")
    End Function

    ''' <summary>Product lines of the inventarios; TIPO is PARCIAL for TIPOINVENTARIO 0, GENERAL otherwise.</summary>
    Public Function infMovimientoInventario(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, I.NUMINVENTARIO AS NUMERO, CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHA, " & _
            "CASE WHEN I.TIPOINVENTARIO = 0 THEN 'PARCIAL' ELSE 'GENERAL' END AS TIPO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, D.COSTOPP " & _
            "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO " & _
            "INNER JOIN SUCURSAL S ON I.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON I.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE I.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"P.CODIGOBARRA", desdeProducto, hastaProducto})
        Return LlenarInformeB("MovimientoInventario", sql, rangos, "I.FECHAINVENTARIO", fechaDesde, fechaHasta, _
                              "P.CODIGOBARRA, I.FECHAINVENTARIO, I.NUMINVENTARIO")
    End Function

    ''' <summary>
    ''' Vehicle lines of the transferencias (TRANSFERENCIASDETALLETALLER, as SentTransferencias
    ''' writes them); the branch range is the origin branch.
    ''' </summary>
    Public Function infMovimientoTransferencia(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeVehiculo As String, ByVal hastaVehiculo As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(SD.DESSUCURSAL) AS SUCURSALDESTINO, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, T.NUMTRANSFERENCIA AS NUMERO, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHA, " & _
            "RTRIM(V.NUMVEHICULO) AS NUMVEHICULO, RTRIM(V.DESVEHICULO) AS DESVEHICULO, RTRIM(CH.DESCHOFER) AS DESCHOFER, D.CANTIDADTRANFERENCIA AS CANTIDAD " & _
            "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLETALLER D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & _
            "INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN VEHICULOS V ON D.CODVEHICULO = V.CODVEHICULO " & _
            "LEFT JOIN CHOFERES CH ON D.CODCHOFER = CH.CODCHOFER " & _
            "WHERE T.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"V.NUMVEHICULO", desdeVehiculo, hastaVehiculo})
        Return LlenarInformeB("MovimientoTransferencia", sql, rangos, "T.FECHATRANSFERENCIA", fechaDesde, fechaHasta, _
                              "V.NUMVEHICULO, T.FECHATRANSFERENCIA, T.NUMTRANSFERENCIA")
    End Function

    ''' <summary>Product lines of the compras (COMPRAS/COMPRASDETALLE).</summary>
    Public Function infMovimientoCompras(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(C.NUMCOMPRA) AS NUMERO, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, " & _
            "RTRIM(PR.NOMBRE) AS PROVEEDOR, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADCOMPRA AS CANTIDAD, D.COSTOUNITARIO " & _
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA " & _
            "INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "LEFT JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
            "WHERE C.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"P.CODIGOBARRA", desdeProducto, hastaProducto})
        Return LlenarInformeB("MovimientoCompras", sql, rangos, "C.FECHACOMPRA", fechaDesde, fechaHasta, _
                              "P.CODIGOBARRA, C.FECHACOMPRA, C.NUMCOMPRA")
    End Function

    ''' <summary>The transferencias loaded: one row per transfer with its count of lines.</summary>
    Public Function infControlCargaTransferencias(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeComprobante As String, ByVal hastaComprobante As String, ByVal desdeNumero As String, ByVal hastaNumero As String, ByVal desdeMoneda As String, ByVal hastaMoneda As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(SD.DESSUCURSAL) AS SUCURSALDESTINO, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, T.NUMTRANSFERENCIA AS NUMERO, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHA, " & _
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, T.COTIZACION1, " & _
            "(SELECT COUNT(*) FROM TRANSFERENCIASDETALLETALLER D WHERE D.CODTRANSFERENCIA = T.CODTRANSFERENCIA) AS LINEAS " & _
            "FROM TRANFERENCIA T INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA " & _
            "WHERE T.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"TC.NUMTIPOCOMPRO", desdeComprobante, hastaComprobante})
        rangos.Add(New String() {"T.NUMTRANSFERENCIA", desdeNumero, hastaNumero})
        rangos.Add(New String() {"M.NUMMONEDA", desdeMoneda, hastaMoneda})
        Return LlenarInformeB("ControlCargaTransferencias", sql, rangos, "T.FECHATRANSFERENCIA", fechaDesde, fechaHasta, _
                              "S.NUMSUCURSAL, TC.NUMTIPOCOMPRO, T.NUMTRANSFERENCIA")
    End Function

    ''' <summary>The compras loaded: one row per purchase with its supplier and total.</summary>
    Public Function infControlCargaCompras(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeComprobante As String, ByVal hastaComprobante As String, ByVal desdeNumero As String, ByVal hastaNumero As String, ByVal desdeMoneda As String, ByVal hastaMoneda As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(C.NUMCOMPRA) AS NUMERO, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, " & _
            "RTRIM(PR.NOMBRE) AS PROVEEDOR, RTRIM(M.NUMMONEDA) AS NUMMONEDA, C.COTIZACION1, C.TOTALCOMPRA " & _
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
            "LEFT JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
            "WHERE C.CODEMPRESA = @EMPRESA "
        Dim rangos As New List(Of String())
        rangos.Add(New String() {"S.NUMSUCURSAL", desdeSucursal, hastaSucursal})
        rangos.Add(New String() {"TC.NUMTIPOCOMPRO", desdeComprobante, hastaComprobante})
        rangos.Add(New String() {"C.NUMCOMPRA", desdeNumero, hastaNumero})
        rangos.Add(New String() {"M.NUMMONEDA", desdeMoneda, hastaMoneda})
        Return LlenarInformeB("ControlCargaCompras", sql, rangos, "C.FECHACOMPRA", fechaDesde, fechaHasta, _
                              "S.NUMSUCURSAL, TC.NUMTIPOCOMPRO, C.NUMCOMPRA")
    End Function

    ''' <summary>
    ''' Adds to sql one bound per filled end of each range (campo, desde, hasta) and of the dates,
    ''' all as parameters, runs it ordered by orden and returns its rows as table nombreTabla.
    ''' </summary>
    Private Function LlenarInformeB(ByVal nombreTabla As String, ByVal sql As String, ByVal rangos As List(Of String()), ByVal campoFecha As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal orden As String) As DataSet
        Dim cnn As New System.Data.SqlClient.SqlConnection
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim ds As New DataSet
        cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
        For i As Integer = 0 To rangos.Count - 1
            If rangos(i)(1) <> "" Then
                sql = sql & "AND " & rangos(i)(0) & " >= @DESDE" & i & " "
                cmd.Parameters.AddWithValue("@DESDE" & i, rangos(i)(1))
            End If
            If rangos(i)(2) <> "" Then
                sql = sql & "AND " & rangos(i)(0) & " <= @HASTA" & i & " "
                cmd.Parameters.AddWithValue("@HASTA" & i, rangos(i)(2))
            End If
        Next
        If fechaDesde <> "" Then
            sql = sql & "AND " & campoFecha & " >= @FECHADESDE "
            cmd.Parameters.AddWithValue("@FECHADESDE", CDate(fechaDesde))
        End If
        If fechaHasta <> "" Then
            sql = sql & "AND " & campoFecha & " <= @FECHAHASTA "
            cmd.Parameters.AddWithValue("@FECHAHASTA", CDate(fechaHasta))
        End If
        cmd.CommandText = sql & "ORDER BY " & orden
        ser.Abrir(cnn)
        Try
            cmd.Connection = cnn
            Dim da As New System.Data.SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds, nombreTabla)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

End Class

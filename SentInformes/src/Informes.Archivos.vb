''' <summary>
''' The data of the catalog reports (Archivos) and of the range reports of Informes. Each method
''' returns a DataSet: the report's rows in the table named after the report and, where the
''' screen passes the chosen ranges and options for the report's heading, a one-row table
''' "Titulos" with them. The range screens build their filter as "AND ..." fragments over the
''' aliases of the query (S sucursal, M moneda, OT orden, ...); it is added after the company
''' filter.
''' </summary>
Partial Public Class Informes

    ''' <summary>Runs a query with its @parameters (name, value, name, value...) into a table of ds.</summary>
    Private Sub LlenarArchivos(ByVal ds As DataSet, ByVal tabla As String, ByVal sql As String, ByVal ParamArray parametros() As Object)
        Dim cnn As New SqlClient.SqlConnection
        ser.Abrir(cnn)
        Try
            Dim cmd As New SqlClient.SqlCommand(sql, cnn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(parametros(i)), If(parametros(i + 1), DBNull.Value))
            Next
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds, tabla)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    ''' <summary>The heading of a report: the company and the captions given (name, value...).</summary>
    Private Sub TitulosArchivos(ByVal ds As DataSet, ByVal ParamArray valores() As Object)
        Dim t As New DataTable("Titulos")
        t.Columns.Add("EMPRESA", GetType(String))
        For i As Integer = 0 To valores.Length - 2 Step 2
            t.Columns.Add(CStr(valores(i)), If(valores(i + 1) Is Nothing, GetType(String), valores(i + 1).GetType()))
        Next
        Dim fila As DataRow = t.NewRow()
        fila("EMPRESA") = empDescripcion
        For i As Integer = 0 To valores.Length - 2 Step 2
            If valores(i + 1) IsNot Nothing Then fila(CStr(valores(i))) = valores(i + 1)
        Next
        t.Rows.Add(fila)
        ds.Tables.Add(t)
    End Sub

    ''' <summary>A date typed as dd/mm/yyyy, or Nothing when the box is empty.</summary>
    Private Shared Function FechaArchivos(ByVal fecha As String) As Object
        If fecha Is Nothing OrElse fecha.Trim = "" Then Return Nothing
        Return CDate(fecha)
    End Function

#Region " Archivos "

    ''' <summary>Mechanics with their position; tipo 0 in alphabetical order, 1 by number.</summary>
    Public Function infmecanico(ByVal tipo As Integer) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "MECANICO", "SELECT RTRIM(M.NUMMECANICO) AS NUMMECANICO, RTRIM(M.NOMBRE) AS NOMBRE, RTRIM(M.TELEFONOS) AS TELEFONOS, " &
            "RTRIM(C.NUMCARGO) AS NUMCARGO, RTRIM(C.DESCARGO) AS DESCARGO FROM MECANICO M LEFT JOIN CARGO C ON C.CODCARGO = M.CODCARGO " &
            "WHERE M.CODEMPRESA = @EMPRESA ORDER BY " & If(tipo = 0, "M.NOMBRE", "M.NUMMECANICO"), "@EMPRESA", empCodigo)
        TitulosArchivos(ds)
        Return ds
    End Function

    ''' <summary>Currencies; tipo 0 in alphabetical order, 1 by number.</summary>
    Public Function infMoneda(ByVal tipo As Integer) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "MONEDA", "SELECT RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, RTRIM(SIMBOLO) AS SIMBOLO, PRIORIDAD, DECIMALES " &
            "FROM MONEDA WHERE CODEMPRESA = @EMPRESA ORDER BY " & If(tipo = 0, "DESMONEDA", "NUMMONEDA"), "@EMPRESA", empCodigo)
        TitulosArchivos(ds)
        Return ds
    End Function

    ''' <summary>Kinds of service with their unit cost; tipo 0 in alphabetical order, 1 by number.</summary>
    Public Function infTipoServicio(ByVal tipo As Byte) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "TIPOSERVICIOS", "SELECT RTRIM(NUMSERVICIO) AS NUMSERVICIO, RTRIM(DESSERVICIO) AS DESSERVICIO, COSTOUNITARIO " &
            "FROM TIPOSERVICIOS WHERE CODEMPRESA = @EMPRESA ORDER BY " & If(tipo = 0, "DESSERVICIO", "NUMSERVICIO"), "@EMPRESA", empCodigo)
        TitulosArchivos(ds)
        Return ds
    End Function

    ''' <summary>Kinds of voucher with their flags and account; tipo 0 in alphabetical order, 1 by number.</summary>
    Public Function infTipoComprobante(ByVal tipo As Integer) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "TIPOCOMPROBANTE", "SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
            "T.COMPRAS, T.VENTAS, T.COBROS, T.PAGOS, T.INVENTARIO, T.CONVENTAS, T.CONCOMPRAS, T.NCREDITO, T.NDEBITO, T.OTROS, " &
            "RTRIM(P.NUMPLANCUENTA) AS NUMPLANCUENTA, RTRIM(P.DESPLANCUENTA) AS DESPLANCUENTA " &
            "FROM TIPOCOMPROBANTE T LEFT JOIN PLANCUENTAS P ON P.CODPLANCUENTA = T.CODPLANCUENTA " &
            "WHERE T.CODEMPRESA = @EMPRESA ORDER BY " & If(tipo = 0, "T.DESCOMPROBANTE", "T.NUMTIPOCOMPRO"), "@EMPRESA", empCodigo)
        TitulosArchivos(ds)
        Return ds
    End Function

    ''' <summary>
    ''' Suppliers of the company with their zone and city, by number. esquema is the report's
    ''' schema file, which the report layout used; the data set is built from the query alone.
    ''' condicion is an "AND ..." fragment over P (an empty one lists every supplier).
    ''' </summary>
    Public Function InfProveedor(ByVal esquema As String, ByVal empresa As Long, ByVal empresaDescripcion As String, ByVal sucursal As Long, ByVal sucursalDescripcion As String, ByVal condicion As String) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "PROVEEDOR", "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(P.APELLIDO) AS APELLIDO, RTRIM(P.NOMBRE) AS NOMBRE, " &
            "RTRIM(P.RUC) AS RUC, RTRIM(P.NUMCEDULA) AS NUMCEDULA, RTRIM(P.DIRECCION) AS DIRECCION, RTRIM(Z.DESZONA) AS DESZONA, " &
            "RTRIM(C.DESCIUDAD) AS DESCIUDAD, RTRIM(P.TELEFONO) AS TELEFONO, RTRIM(P.CELULAR) AS CELULAR, RTRIM(P.FAX) AS FAX, " &
            "RTRIM(P.EMAIL) AS EMAIL, RTRIM(P.WEB) AS WEB FROM PROVEEDOR P LEFT JOIN ZONA Z ON Z.CODZONA = P.CODZONA " &
            "LEFT JOIN CIUDAD C ON C.CODCIUDAD = P.CODCIUDAD WHERE P.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY P.NUMPROVEEDOR",
            "@EMPRESA", empresa)
        Dim t As New DataTable("Titulos")
        t.Columns.Add("EMPRESA", GetType(String))
        t.Columns.Add("SUCURSAL", GetType(String))
        t.Rows.Add(empresaDescripcion, sucursalDescripcion)
        ds.Tables.Add(t)
        Return ds
    End Function

#End Region

#Region " Informes "

    ''' <summary>Exchange rates by currency and date, filtered by condicion (M moneda, C cotizacion).</summary>
    Public Function InfRangoMonedaCotizacion(ByVal monedaDesde As String, ByVal monedaHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "COTIZACION", "SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, C.FECHAMOVIMIENTO, " &
            "C.FACTORVENTA, C.FACTORCOBRO FROM COTIZACION C INNER JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY M.NUMMONEDA, C.FECHAMOVIMIENTO", "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "MONEDADESDE", monedaDesde, "MONEDAHASTA", monedaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
        Return ds
    End Function

    ''' <summary>
    ''' Vehicles with their branch, kind of transport, driver and make, filtered by condiciones (S,
    ''' T, CH, M, V), by branch and vehicle number.
    ''' </summary>
    Public Function infListadovehiculos(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal transporteDesde As String, ByVal transporteHasta As String,
                                        ByVal marcaDesde As String, ByVal marcaHasta As String, ByVal choferDesde As String, ByVal choferHasta As String,
                                        ByVal vehiculoDesde As String, ByVal vehiculoHasta As String, ByVal condiciones As String, ByVal tipo As Integer) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "VEHICULOS", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(V.NUMVEHICULO) AS NUMVEHICULO, RTRIM(V.DESVEHICULO) AS DESVEHICULO, RTRIM(V.CHAPANRO) AS CHAPANRO, RTRIM(V.CHASIS) AS CHASIS, " &
            "RTRIM(V.NROMOTOR) AS NROMOTOR, RTRIM(V.MATRICULA) AS MATRICULA, RTRIM(V.MODELO) AS MODELO, RTRIM(V.PROPIEDAD) AS PROPIEDAD, " &
            "RTRIM(T.NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, RTRIM(CH.NUMCHOFER) AS NUMCHOFER, " &
            "RTRIM(CH.DESCHOFER) AS DESCHOFER, RTRIM(M.NUMMARCA) AS NUMMARCA, RTRIM(M.DESMARCA) AS DESMARCA, RTRIM(V.OBSERVACION) AS OBSERVACION " &
            "FROM VEHICULOS V LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN TIPOTRANSPORTE T ON T.CODTRANSPORTE = V.CODTRANSPORTE LEFT JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER " &
            "LEFT JOIN MARCA M ON M.CODMARCA = V.CODMARCA WHERE V.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, V.NUMVEHICULO",
            "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "TRANSPORTEDESDE", transporteDesde, "TRANSPORTEHASTA", transporteHasta,
                        "CHOFERDESDE", choferDesde, "CHOFERHASTA", choferHasta, "MARCADESDE", marcaDesde, "MARCAHASTA", marcaHasta,
                        "VEHICULODESDE", vehiculoDesde, "VEHICULOHASTA", vehiculoHasta)
        Return ds
    End Function

    ''' <summary>
    ''' The revision schedule of the vehicles (PLANILLAREVISION): tipo "Revisiones Pendientes" gives
    ''' the open rows (no FECHAREVISION), "Revisiones Realizadas" the revised ones, "Todas" both.
    ''' </summary>
    Public Function infplanillarevision(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal transporteDesde As String, ByVal transporteHasta As String,
                                        ByVal vehiculoDesde As String, ByVal vehiculoHasta As String, ByVal condiciones As String, ByVal tipo As String) As DataSet
        Dim estado As String = ""
        If tipo = "Revisiones Pendientes" Then estado = "AND PR.FECHAREVISION IS NULL "
        If tipo = "Revisiones Realizadas" Then estado = "AND PR.FECHAREVISION IS NOT NULL "
        Dim ds As New DataSet
        LlenarArchivos(ds, "PLANILLAREVISION", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(V.NUMVEHICULO) AS NUMVEHICULO, RTRIM(V.DESVEHICULO) AS DESVEHICULO, RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, " &
            "OT.NUMORDENTALLER, PR.KMACTUAL, PR.REVISARKM, PR.FECHAREVISION FROM PLANILLAREVISION PR " &
            "INNER JOIN VEHICULOS V ON V.CODVEHICULO = PR.CODVEHICULO LEFT JOIN ORDENTRABAJOTALLER OT ON OT.CODORDENTALLER = PR.CODORDENTALLER " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOTRANSPORTE T ON T.CODTRANSPORTE = V.CODTRANSPORTE " &
            "WHERE V.CODEMPRESA = @EMPRESA " & estado & condiciones & " ORDER BY S.NUMSUCURSAL, V.NUMVEHICULO, PR.CODPLANILLA",
            "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "TRANSPORTEDESDE", transporteDesde, "TRANSPORTEHASTA", transporteHasta,
                        "VEHICULODESDE", vehiculoDesde, "VEHICULOHASTA", vehiculoHasta, "TIPO", tipo)
        Return ds
    End Function

    ''' <summary>
    ''' Workshop orders by entry date with their vehicle and totals. estado "Pendientes de Cierre"
    ''' gives the orders with no real exit (SALIDAREAL), "Cerradas" those with one, "Todas" both.
    ''' </summary>
    Public Function infOrdenTrabajoCerradaFecha(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal ordenDesde As String, ByVal ordenHasta As String,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal titulosPaginas As Byte, ByVal estado As String) As DataSet
        Dim filtro As String = ""
        If estado = "Pendientes de Cierre" Then filtro = "AND OT.SALIDAREAL IS NULL "
        If estado = "Cerradas" Then filtro = "AND OT.SALIDAREAL IS NOT NULL "
        Dim ds As New DataSet
        LlenarArchivos(ds, "ORDENTRABAJOTALLER", SqlOrdenesTaller() & "WHERE OT.CODEMPRESA = @EMPRESA " & filtro & condicion &
            " ORDER BY S.NUMSUCURSAL, OT.FECHAENTRADA, OT.NUMORDENTALLER", "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "ORDENDESDE", ordenDesde, "ORDENHASTA", ordenHasta,
                        "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "ESTADO", estado, "TITULOSPAGINAS", titulosPaginas)
        Return ds
    End Function

    ''' <summary>Workshop orders by vehicle, filtered by condicion (S, OT, V and the date chosen).</summary>
    Public Function infOrdenTrabajoCliente(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vehiculoDesde As String, ByVal vehiculoHasta As String,
                                           ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal condicion As String, ByVal titulosPaginas As Byte) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "ORDENTRABAJOTALLER", SqlOrdenesTaller() & "WHERE OT.CODEMPRESA = @EMPRESA " & condicion &
            " ORDER BY V.NUMVEHICULO, OT.FECHAENTRADA, OT.NUMORDENTALLER", "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "VEHICULODESDE", vehiculoDesde, "VEHICULOHASTA", vehiculoHasta,
                        "CLIENTEDESDE", clienteDesde, "CLIENTEHASTA", clienteHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULOSPAGINAS", titulosPaginas)
        Return ds
    End Function

    Private Shared Function SqlOrdenesTaller() As String
        Return "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, OT.NUMORDENTALLER, " &
            "RTRIM(V.NUMVEHICULO) AS NUMVEHICULO, RTRIM(V.DESVEHICULO) AS DESVEHICULO, OT.FECHAENTRADA, OT.FECHASALIDA, OT.SALIDAREAL, " &
            "OT.KILOMETRAJEACTUAL, OT.KMPROXIMO, " &
            "(SELECT ISNULL(SUM(TOTAL), 0) FROM ORDENTALLERPRODUCTO WHERE CODORDENTALLER = OT.CODORDENTALLER) AS TOTALPRODUCTOS, " &
            "(SELECT ISNULL(SUM(COSTOUNITARIO * HORASTRABAJO), 0) FROM ORDENTALLERSERVICIO WHERE CODORDENTALLER = OT.CODORDENTALLER) AS TOTALSERVICIOS, " &
            "OT.TOTAL, RTRIM(OT.OBSERVACION) AS OBSERVACION FROM ORDENTRABAJOTALLER OT " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = OT.CODSUCURSAL LEFT JOIN VEHICULOS V ON V.CODVEHICULO = OT.CODVEHICULO "
    End Function

    ''' <summary>
    ''' Sale prices by branch and kind of client, filtered by condicion (S, F, L, R, M, P, T) and
    ''' sorted by branch, kind of client and then orden (", CODIGO", ", DESCRIPCION" or
    ''' ", ORDENCODIGO").
    ''' </summary>
    Public Function InfListaPrecio(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                   ByVal familiaDesde As String, ByVal familiaHasta As String, ByVal lineaDesde As String, ByVal lineaHasta As String,
                                   ByVal rubroDesde As String, ByVal rubroHasta As String, ByVal monedaDesde As String, ByVal monedaHasta As String,
                                   ByVal productoDesde As String, ByVal productoHasta As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                   ByVal titulosPaginas As Byte, ByVal tipo As Integer, ByVal condicion As String, ByVal orden As String, ByVal decimales As Integer) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "PRECIO", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, P.ORDPRE AS ORDENCODIGO, RTRIM(F.DESFAMILIA) AS DESFAMILIA, RTRIM(L.DESLINEA) AS DESLINEA, " &
            "RTRIM(R.DESRUBRO) AS DESRUBRO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.SIMBOLO) AS SIMBOLO, PR.PRECIOVENTA " &
            "FROM PRECIO PR INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL " &
            "INNER JOIN TIPOCLIENTE T ON T.CODTIPOCLIENTE = PR.CODTIPOCLIENTE LEFT JOIN MONEDA M ON M.CODMONEDA = PR.CODMONEDA " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE PR.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY S.NUMSUCURSAL, T.NUMTIPOCLIENTE" & orden, "@EMPRESA", empCodigo)
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "CLIENTEDESDE", clienteDesde, "CLIENTEHASTA", clienteHasta,
                        "FAMILIADESDE", familiaDesde, "FAMILIAHASTA", familiaHasta, "LINEADESDE", lineaDesde, "LINEAHASTA", lineaHasta,
                        "RUBRODESDE", rubroDesde, "RUBROHASTA", rubroHasta, "MONEDADESDE", monedaDesde, "MONEDAHASTA", monedaHasta,
                        "PRODUCTODESDE", productoDesde, "PRODUCTOHASTA", productoHasta, "PRODUCTO1", producto1, "PRODUCTO2", producto2, "PRODUCTO3", producto3,
                        "TITULOSPAGINAS", titulosPaginas, "TIPO", tipo, "DECIMALES", decimales)
        Return ds
    End Function

    ''' <summary>
    ''' The stock of each product by branch valued at its last cost (costo True) or average cost,
    ''' divided by the rate given for the report's currency. condicion filters P, F, L, R and
    ''' condicionSucursal S; stock at zero is left out unless stockCero. tipo 0 sorts by
    ''' description, 1 by code.
    ''' </summary>
    Public Function InfStockValorizadoConOpciones(ByVal fecha As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String,
                                                  ByVal familiaDesde As String, ByVal familiaHasta As String, ByVal lineaDesde As String, ByVal lineaHasta As String,
                                                  ByVal rubroDesde As String, ByVal rubroHasta As String, ByVal productoDesde As String, ByVal productoHasta As String,
                                                  ByVal moneda As String, ByVal cotizacion As String, ByVal codMoneda As Object, ByVal decimales As Integer,
                                                  ByVal costo As Boolean, ByVal stockCero As Boolean, ByVal cotizacionTexto As String,
                                                  ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                                  ByVal condicion As String, ByVal condicionSucursal As String, ByVal orden As String,
                                                  ByVal resumen As Boolean, ByVal recalcular As Boolean, ByVal titulosPaginas As Byte, ByVal tipo As Byte) As DataSet
        Dim factor As Decimal = Val(Replace(Replace(cotizacion, ".", ""), ",", "."))
        If factor = 0 Then factor = 1
        Dim ds As New DataSet
        LlenarArchivos(ds, "STOCK", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, RTRIM(F.DESFAMILIA) AS DESFAMILIA, RTRIM(L.DESLINEA) AS DESLINEA, RTRIM(R.DESRUBRO) AS DESRUBRO, " &
            "PS.CANTIDAD, " & If(costo, "P.ULTIMOCOSTO", "P.COSTOPP") & " / @FACTOR AS COSTO, PS.CANTIDAD * " & If(costo, "P.ULTIMOCOSTO", "P.COSTOPP") & " / @FACTOR AS TOTAL " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE P.CODEMPRESA = @EMPRESA " & If(stockCero, "", "AND PS.CANTIDAD <> 0 ") & condicion & condicionSucursal &
            " ORDER BY S.NUMSUCURSAL, " & If(tipo = 0, "P.DESPRODUCTO", "P.CODIGOBARRA"), "@EMPRESA", empCodigo, "@FACTOR", factor)
        TitulosArchivos(ds, "FECHA", fecha, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta, "FAMILIADESDE", familiaDesde, "FAMILIAHASTA", familiaHasta,
                        "LINEADESDE", lineaDesde, "LINEAHASTA", lineaHasta, "RUBRODESDE", rubroDesde, "RUBROHASTA", rubroHasta,
                        "PRODUCTODESDE", productoDesde, "PRODUCTOHASTA", productoHasta, "MONEDA", moneda, "COTIZACION", cotizacionTexto,
                        "PRODUCTO1", producto1, "PRODUCTO2", producto2, "PRODUCTO3", producto3, "COSTO", If(costo, "Ultimo Costo", "Costo Promedio"),
                        "DECIMALES", decimales, "RESUMEN", resumen, "TITULOSPAGINAS", titulosPaginas)
        Return ds
    End Function

    ''' <summary>
    ''' The stock card of the products: every movement in the dates given (purchases and returns
    ''' in, material orders out, adjustments and transfers both ways), filtered by condiciones (S,
    ''' P, F, L, R); tipo 0 sorts the products by description, 1 by code.
    ''' </summary>
    Public Function InfFichaArticulo(ByVal moneda As Long, ByVal sucursalDesde As String, ByVal sucursalDesdeDes As String, ByVal sucursalHasta As String, ByVal sucursalHastaDes As String,
                                     ByVal productoDesde As String, ByVal productoDesdeDes As String, ByVal productoHasta As String, ByVal productoHastaDes As String,
                                     ByVal familiaDesde As String, ByVal familiaDesdeDes As String, ByVal familiaHasta As String, ByVal familiaHastaDes As String,
                                     ByVal lineaDesde As String, ByVal lineaDesdeDes As String, ByVal lineaHasta As String, ByVal lineaHastaDes As String,
                                     ByVal rubroDesde As String, ByVal rubroDesdeDes As String, ByVal rubroHasta As String, ByVal rubroHastaDes As String,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                     ByVal tipo As Integer, ByVal titulosPaginas As Byte, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim movimientos As String =
            "SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHACOMPRA AS FECHA, 'COMPRA' AS MOVIMIENTO, C.NUMCOMPRA AS NUMERO, D.CANTIDADCOMPRA AS ENTRADA, 0 AS SALIDA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE C.CODEMPRESA = @EMPRESA " &
            "UNION ALL SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHAMOV, 'PEDIDO', C.NUMOTPEDIDO, 0, D.CANTIDAD " &
            "FROM OTPEDIDOCABECERA C INNER JOIN OTPEDIDODETALLE D ON D.CODOTPEDIDO = C.CODOTPEDIDO WHERE C.CODEMPRESA = @EMPRESA " &
            "UNION ALL SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHAMOVIMIENTO, 'DEVOLUCION', C.NUMOTDEVOLUCION, D.CANTIDAD, 0 " &
            "FROM OTDEVOLUCIONCABECERA C INNER JOIN OTDEVOLUCIONDETALLE D ON D.CODOTDEVOLUCION = C.CODOTDEVOLUCION WHERE C.CODEMPRESA = @EMPRESA " &
            "UNION ALL SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHAAJUSTE, 'AJUSTE', C.NUMAJUSTE, " &
            "CASE WHEN D.CANTIDADAJUSTE > 0 THEN D.CANTIDADAJUSTE ELSE 0 END, CASE WHEN D.CANTIDADAJUSTE < 0 THEN -D.CANTIDADAJUSTE ELSE 0 END " &
            "FROM AJUSTE C INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = C.CODAJUSTE WHERE C.CODEMPRESA = @EMPRESA " &
            "UNION ALL SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHATRANSFERENCIA, 'TRANSFERENCIA', C.NUMTRANSFERENCIA, 0, D.CANTIDADTRANFERENCIA " &
            "FROM TRANFERENCIA C INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = C.CODTRANSFERENCIA WHERE C.CODEMPRESA = @EMPRESA " &
            "UNION ALL SELECT C.SUCURSALDESTINO, D.CODPRODUCTO, C.FECHATRANSFERENCIA, 'TRANSFERENCIA', C.NUMTRANSFERENCIA, D.CANTIDADTRANFERENCIA, 0 " &
            "FROM TRANFERENCIA C INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = C.CODTRANSFERENCIA WHERE C.CODEMPRESA = @EMPRESA"
        Dim ds As New DataSet
        LlenarArchivos(ds, "FICHAARTICULO", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, X.FECHA, X.MOVIMIENTO, X.NUMERO, X.ENTRADA, X.SALIDA " &
            "FROM (" & movimientos & ") X INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = X.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = X.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE (@DESDE IS NULL OR X.FECHA >= @DESDE) AND (@HASTA IS NULL OR X.FECHA <= @HASTA) " & condiciones &
            " ORDER BY S.NUMSUCURSAL, " & If(tipo = 0, "P.DESPRODUCTO", "P.CODIGOBARRA") & ", X.FECHA" & orden,
            "@EMPRESA", empCodigo, "@DESDE", FechaArchivos(fechaDesde), "@HASTA", FechaArchivos(fechaHasta))
        TitulosArchivos(ds, "SUCURSALDESDE", sucursalDesdeDes, "SUCURSALHASTA", sucursalHastaDes, "PRODUCTODESDE", productoDesdeDes, "PRODUCTOHASTA", productoHastaDes,
                        "FAMILIADESDE", familiaDesdeDes, "FAMILIAHASTA", familiaHastaDes, "LINEADESDE", lineaDesdeDes, "LINEAHASTA", lineaHastaDes,
                        "RUBRODESDE", rubroDesdeDes, "RUBROHASTA", rubroHastaDes, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                        "PRODUCTO1", producto1, "PRODUCTO2", producto2, "PRODUCTO3", producto3, "TITULOSPAGINAS", titulosPaginas)
        Return ds
    End Function

    ''' <summary>The lines of the material orders (PM), filtered by condiciones (S, PM, T, M).</summary>
    Public Function infControlCargaPedidoMateriales(ByVal codMoneda As Object, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                    ByVal sucursalDesde As String, ByVal sucursalDesdeDes As String, ByVal sucursalHasta As String, ByVal sucursalHastaDes As String,
                                                    ByVal comprobanteDesde As String, ByVal comprobanteDesdeDes As String, ByVal comprobanteHasta As String, ByVal comprobanteHastaDes As String,
                                                    ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal monedaDesdeDes As String,
                                                    ByVal monedaHasta As String, ByVal monedaHastaDes As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                    ByVal condiciones As String, ByVal titulosPaginas As Byte) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "PEDIDOMATERIALES", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, PM.NUMOTPEDIDO AS NUMERO, PM.FECHAMOV AS FECHA, " &
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, PM.COTIZACION1, PM.COTIZACION2, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDAD, D.PRECIO, D.PRECIO AS TOTAL FROM OTPEDIDOCABECERA PM " &
            "INNER JOIN OTPEDIDODETALLE D ON D.CODOTPEDIDO = PM.CODOTPEDIDO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PM.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = PM.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = PM.CODMONEDA WHERE PM.CODEMPRESA = @EMPRESA " & condiciones &
            " ORDER BY S.NUMSUCURSAL, T.NUMTIPOCOMPRO, PM.NUMOTPEDIDO", "@EMPRESA", empCodigo)
        TitulosControlCarga(ds, moneda, cotizacion, decimales, sucursalDesdeDes, sucursalHastaDes, comprobanteDesdeDes, comprobanteHastaDes,
                            numeroDesde, numeroHasta, monedaDesdeDes, monedaHastaDes, fechaDesde, fechaHasta, titulosPaginas)
        Return ds
    End Function

    ''' <summary>The lines of the material returns (DM), filtered by condiciones (S, DM, T, M).</summary>
    Public Function infControlCargaDevolucionMateriales(ByVal codMoneda As Object, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                        ByVal sucursalDesde As String, ByVal sucursalDesdeDes As String, ByVal sucursalHasta As String, ByVal sucursalHastaDes As String,
                                                        ByVal comprobanteDesde As String, ByVal comprobanteDesdeDes As String, ByVal comprobanteHasta As String, ByVal comprobanteHastaDes As String,
                                                        ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal monedaDesdeDes As String,
                                                        ByVal monedaHasta As String, ByVal monedaHastaDes As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                        ByVal condiciones As String, ByVal titulosPaginas As Byte) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "DEVOLUCIONMATERIALES", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, DM.NUMOTDEVOLUCION AS NUMERO, DM.FECHAMOVIMIENTO AS FECHA, " &
            "RTRIM(M.NUMMONEDA) AS NUMMONEDA, DM.COTIZACION1, DM.COTIZACION2, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDAD, D.PRECIO, D.CANTIDAD * D.PRECIO AS TOTAL FROM OTDEVOLUCIONCABECERA DM " &
            "INNER JOIN OTDEVOLUCIONDETALLE D ON D.CODOTDEVOLUCION = DM.CODOTDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = DM.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = DM.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = DM.CODMONEDA WHERE DM.CODEMPRESA = @EMPRESA " & condiciones &
            " ORDER BY S.NUMSUCURSAL, T.NUMTIPOCOMPRO, DM.NUMOTDEVOLUCION", "@EMPRESA", empCodigo)
        TitulosControlCarga(ds, moneda, cotizacion, decimales, sucursalDesdeDes, sucursalHastaDes, comprobanteDesdeDes, comprobanteHastaDes,
                            numeroDesde, numeroHasta, monedaDesdeDes, monedaHastaDes, fechaDesde, fechaHasta, titulosPaginas)
        Return ds
    End Function

    ''' <summary>
    ''' The lines of the stock adjustments (A), filtered by condiciones (S, A, T, M), valued at the
    ''' average cost (costo 0) or the last cost (1).
    ''' </summary>
    Public Function infControlCargaAjustes(ByVal codMoneda As Object, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                           ByVal sucursalDesde As String, ByVal sucursalDesdeDes As String, ByVal sucursalHasta As String, ByVal sucursalHastaDes As String,
                                           ByVal comprobanteDesde As String, ByVal comprobanteDesdeDes As String, ByVal comprobanteHasta As String, ByVal comprobanteHastaDes As String,
                                           ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal monedaDesdeDes As String,
                                           ByVal monedaHasta As String, ByVal monedaHastaDes As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal condiciones As String, ByVal titulosPaginas As Byte, ByVal costo As Byte) As DataSet
        Dim columna As String = If(costo = 0, "D.COSTOPROMEDIO", "D.COSTOULTIMO")
        Dim ds As New DataSet
        LlenarArchivos(ds, "AJUSTE", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, A.NUMAJUSTE AS NUMERO, A.FECHAAJUSTE AS FECHA, " &
            "A.TIPOAJUSTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, A.COTIZACION1, A.COTIZACION2, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDADAJUSTE AS CANTIDAD, " & columna & " AS COSTO, D.CANTIDADAJUSTE * " & columna & " AS TOTAL FROM AJUSTE A " &
            "INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA WHERE A.CODEMPRESA = @EMPRESA " & condiciones &
            " ORDER BY S.NUMSUCURSAL, T.NUMTIPOCOMPRO, A.NUMAJUSTE", "@EMPRESA", empCodigo)
        TitulosControlCarga(ds, moneda, cotizacion, decimales, sucursalDesdeDes, sucursalHastaDes, comprobanteDesdeDes, comprobanteHastaDes,
                            numeroDesde, numeroHasta, monedaDesdeDes, monedaHastaDes, fechaDesde, fechaHasta, titulosPaginas)
        Return ds
    End Function

    ''' <summary>The lines of the inventory counts (I), filtered by condiciones (S, I, T, M).</summary>
    Public Function infControlCargaInventario(ByVal codMoneda As Object, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                              ByVal sucursalDesde As String, ByVal sucursalDesdeDes As String, ByVal sucursalHasta As String, ByVal sucursalHastaDes As String,
                                              ByVal comprobanteDesde As String, ByVal comprobanteDesdeDes As String, ByVal comprobanteHasta As String, ByVal comprobanteHastaDes As String,
                                              ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal monedaDesdeDes As String,
                                              ByVal monedaHasta As String, ByVal monedaHastaDes As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                              ByVal condiciones As String, ByVal opcion1 As Integer, ByVal opcion2 As Integer, ByVal opcion3 As Integer,
                                              ByVal cantidadPaginas As Object, ByVal titulosPaginas As Object, ByVal cantidadLineas As Object) As DataSet
        Dim ds As New DataSet
        LlenarArchivos(ds, "INVENTARIO", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, I.NUMINVENTARIO AS NUMERO, I.FECHAINVENTARIO AS FECHA, " &
            "I.TIPOINVENTARIO, I.ESTADO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, I.COTIZACION1, I.COTIZACION2, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD, D.COSTOPP, D.COSTOULTIMO, D.CANTIDAD * D.COSTOPP AS TOTAL FROM INVENTARIO I " &
            "INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = I.CODCOMPROBANTE " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = I.CODMONEDA WHERE I.CODEMPRESA = @EMPRESA " & condiciones &
            " ORDER BY S.NUMSUCURSAL, T.NUMTIPOCOMPRO, I.NUMINVENTARIO", "@EMPRESA", empCodigo)
        TitulosControlCarga(ds, moneda, cotizacion, decimales, sucursalDesdeDes, sucursalHastaDes, comprobanteDesdeDes, comprobanteHastaDes,
                            numeroDesde, numeroHasta, monedaDesdeDes, monedaHastaDes, fechaDesde, fechaHasta, titulosPaginas)
        Return ds
    End Function

    Private Sub TitulosControlCarga(ByVal ds As DataSet, ByVal moneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                    ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                    ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal monedaDesde As String, ByVal monedaHasta As String,
                                    ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal titulosPaginas As Object)
        TitulosArchivos(ds, "MONEDA", moneda, "COTIZACION", cotizacion, "DECIMALES", decimales, "SUCURSALDESDE", sucursalDesde, "SUCURSALHASTA", sucursalHasta,
                        "COMPROBANTEDESDE", comprobanteDesde, "COMPROBANTEHASTA", comprobanteHasta, "NUMERODESDE", numeroDesde, "NUMEROHASTA", numeroHasta,
                        "MONEDADESDE", monedaDesde, "MONEDAHASTA", monedaHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                        "TITULOSPAGINAS", Convert.ToString(titulosPaginas))
    End Sub

#End Region

End Class

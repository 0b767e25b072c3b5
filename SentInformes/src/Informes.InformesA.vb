''' <summary>
''' The data of the range reports of numbering, spare parts, stock and work orders. Each method
''' takes the screen's range as typed (an empty end leaves that end open, numbers of branch,
''' document type and spare part compared as text, dates as dd/mm/yyyy) and returns the rows in
''' a DataSet, each row carrying the company's name in EMPRESA.
''' </summary>
Partial Public Class Informes

    ''' <summary>The numbering ranges (DETPC) of a range of branches and document types.</summary>
    Public Function infRangoComprobante(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(D.IP) AS IP, " & _
            "RTRIM(ISNULL(D.IMPRESORA, '')) AS IMPRESORA, ISNULL(D.RANGO1, 0) AS RANGO1, ISNULL(D.RANGO2, 0) AS RANGO2, ISNULL(D.ULTIMO, 0) AS ULTIMO " & _
            "FROM DETPC D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "WHERE D.CODEMPRESA = @CODEMPRESA " & _
            RangoA(cmd, "S.NUMSUCURSAL", "@SUCURSAL", sucursalDesde, sucursalHasta) & _
            RangoA(cmd, "TC.NUMTIPOCOMPRO", "@COMPROBANTE", comprobanteDesde, comprobanteHasta) & _
            "ORDER BY NUMSUCURSAL, NUMCOMPROBANTE, IP"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>The spare parts (PRODUCTOS) of a range of codes (CODIGOBARRA).</summary>
    Public Function infRangoProducto(ByVal productoDesde As String, ByVal productoHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(ISNULL(P.CODIGOORIGINAL, '')) AS CODIGOORIGINAL, " & _
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, " & _
            "ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO, " & _
            "ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPP " & _
            "FROM PRODUCTOS P WHERE P.CODEMPRESA = @CODEMPRESA " & _
            RangoA(cmd, "P.CODIGOBARRA", "@PRODUCTO", productoDesde, productoHasta) & _
            "ORDER BY CODIGOBARRA"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>
    ''' The stock held in a range of branches of the spare parts that entered (FECHAINGRESO) within
    ''' a range of dates, oldest first, with the days (DIAS) since they entered.
    ''' </summary>
    Public Function infAntiguedadStock(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, " & _
            "P.FECHAINGRESO, PS.ULTIMOINVENTARIO " & _
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN SUCURSAL S ON PS.CODSUCURSAL = S.CODSUCURSAL " & _
            "WHERE P.CODEMPRESA = @CODEMPRESA AND PS.CANTIDAD > 0 " & _
            RangoA(cmd, "S.NUMSUCURSAL", "@SUCURSAL", sucursalDesde, sucursalHasta) & _
            RangoA(cmd, "P.CODIGOBARRA", "@PRODUCTO", productoDesde, productoHasta) & _
            RangoFechaA(cmd, "P.FECHAINGRESO", fechaDesde, fechaHasta) & _
            "ORDER BY P.FECHAINGRESO, NUMSUCURSAL, CODIGOBARRA"
        Dim ds As DataSet = LlenarA(cmd, sql)
        Dim tabla As DataTable = ds.Tables(0)
        tabla.Columns.Add("DIAS", GetType(Integer))
        For Each fila As DataRow In tabla.Rows
            If Not IsDBNull(fila("FECHAINGRESO")) Then
                fila("DIAS") = (Today - CDate(fila("FECHAINGRESO")).Date).Days
            End If
        Next
        Return ds
    End Function

    ''' <summary>
    ''' The spare parts whose stock in a range of branches is at or below their minimum, with the
    ''' quantity that brings them back to their maximum (AREPONER).
    ''' </summary>
    Public Function infReposicionStock(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal productoDesde As String, ByVal productoHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, " & _
            "ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO, " & _
            "ISNULL(P.STOCKMAXIMO, 0) - ISNULL(PS.CANTIDAD, 0) AS AREPONER " & _
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN SUCURSAL S ON PS.CODSUCURSAL = S.CODSUCURSAL " & _
            "WHERE P.CODEMPRESA = @CODEMPRESA AND ISNULL(PS.CANTIDAD, 0) <= ISNULL(P.STOCKMINIMO, 0) " & _
            RangoA(cmd, "S.NUMSUCURSAL", "@SUCURSAL", sucursalDesde, sucursalHasta) & _
            RangoA(cmd, "P.CODIGOBARRA", "@PRODUCTO", productoDesde, productoHasta) & _
            "ORDER BY NUMSUCURSAL, CODIGOBARRA"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>The stock (PRODUCTOSUCURSAL) of a range of spare parts in a range of branches.</summary>
    Public Function infProductoPorSucursal(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal productoDesde As String, ByVal productoHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, " & _
            "RTRIM(ISNULL(PS.UBICACION, '')) AS UBICACION " & _
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN SUCURSAL S ON PS.CODSUCURSAL = S.CODSUCURSAL " & _
            "WHERE P.CODEMPRESA = @CODEMPRESA " & _
            RangoA(cmd, "S.NUMSUCURSAL", "@SUCURSAL", sucursalDesde, sucursalHasta) & _
            RangoA(cmd, "P.CODIGOBARRA", "@PRODUCTO", productoDesde, productoHasta) & _
            "ORDER BY NUMSUCURSAL, CODIGOBARRA"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>The solutions of the work orders entered (FECHAMOVIMIENTO) within a range of dates.</summary>
    Public Function infRangoSoluciones(ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, OT.NUMOT, " & _
            "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103) AS FECHA, RTRIM(OTPS.DESCRIPCION) AS DESCRIPCION, " & _
            "RTRIM(M.NUMMONEDA) AS MONEDA, OTPS.PRECIO, OTPS.PORCENTAJEIVA " & _
            "FROM OTPROBLEMASOLUCION OTPS INNER JOIN OTCABECERA OT ON OTPS.CODOT = OT.CODOT " & _
            "INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN MONEDA M ON OTPS.CODMONEDA = M.CODMONEDA " & _
            "WHERE OT.CODEMPRESA = @CODEMPRESA " & _
            RangoFechaA(cmd, "OT.FECHAMOVIMIENTO", fechaDesde, fechaHasta) & _
            "ORDER BY OT.FECHAMOVIMIENTO, OT.NUMOT, OTPS.CODDETALLE"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>The labour of work orders done (FECHAMOV) within a range of dates, by technician.</summary>
    Public Function infRangoManoObra(ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, OT.NUMOT, " & _
            "CONVERT(VARCHAR(10), OTMO.FECHAMOV, 103) AS FECHA, RTRIM(T.NUMTECNICO) AS NUMTECNICO, RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
            "RTRIM(OTMO.DESCRIPCION) AS DESCRIPCION, OTMO.HORASTRAB, OTMO.IMPORTE " & _
            "FROM OTMANOOBRA OTMO INNER JOIN OTCABECERA OT ON OTMO.CODOT = OT.CODOT " & _
            "INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN OTTECNICO T ON OTMO.CODTECNICO = T.CODTECNICO " & _
            "WHERE OT.CODEMPRESA = @CODEMPRESA " & _
            RangoFechaA(cmd, "OTMO.FECHAMOV", fechaDesde, fechaHasta) & _
            "ORDER BY OTMO.FECHAMOV, OT.NUMOT, OTMO.CODDETALLE"
        Return LlenarA(cmd, sql)
    End Function

    ''' <summary>"AND campo &gt;= @p1 AND campo &lt;= @p2 " for the ends that are given.</summary>
    Private Function RangoA(ByVal cmd As SqlClient.SqlCommand, ByVal campo As String, ByVal parametro As String, ByVal desde As String, ByVal hasta As String) As String
        Dim condicion As String = ""
        If Trim(desde) <> "" Then
            condicion = condicion & "AND " & campo & " >= " & parametro & "1 "
            cmd.Parameters.AddWithValue(parametro & "1", Trim(desde))
        End If
        If Trim(hasta) <> "" Then
            condicion = condicion & "AND " & campo & " <= " & parametro & "2 "
            cmd.Parameters.AddWithValue(parametro & "2", Trim(hasta))
        End If
        Return condicion
    End Function

    ''' <summary>The same over dates given as dd/mm/yyyy (the dates compared are stored without a time).</summary>
    Private Function RangoFechaA(ByVal cmd As SqlClient.SqlCommand, ByVal campo As String, ByVal desde As String, ByVal hasta As String) As String
        Dim condicion As String = ""
        If Trim(desde) <> "" Then
            condicion = condicion & "AND " & campo & " >= CONVERT(DATETIME, @FECHA1, 103) "
            cmd.Parameters.AddWithValue("@FECHA1", Trim(desde))
        End If
        If Trim(hasta) <> "" Then
            condicion = condicion & "AND " & campo & " <= CONVERT(DATETIME, @FECHA2, 103) "
            cmd.Parameters.AddWithValue("@FECHA2", Trim(hasta))
        End If
        Return condicion
    End Function

    Private Function LlenarA(ByVal cmd As SqlClient.SqlCommand, ByVal sql As String) As DataSet
        Dim ds As New DataSet
        Dim cnn As New SqlClient.SqlConnection
        ser.Abrir(cnn)
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODEMPRESA", empCodigo)
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Dim tabla As DataTable = ds.Tables(0)
        tabla.Columns.Add("EMPRESA", GetType(String))
        For Each fila As DataRow In tabla.Rows
            fila("EMPRESA") = empDescripcion
        Next
        Return ds
    End Function

End Class

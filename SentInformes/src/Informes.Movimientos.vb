''' <summary>
''' The data of the documents that the movement screens print: the work order (with its problems,
''' solutions and labour) and the workshop order of a vehicle (with its services and spare parts).
''' Each method returns a DataSet whose first table is the document's header (with the company's
''' name in EMPRESA) and whose next tables are its lines.
''' </summary>
Partial Public Class Informes

    ''' <summary>The work order CODOT = codigo: its header and the problems reported.</summary>
    Public Function ImpOrdenTrabajo(ByVal codigo As Long) As DataSet
        Dim ds As DataSet = OrdenTrabajoCabecera(codigo)
        AgregarTabla(ds, "PROBLEMA", "SELECT CODDETALLE, RTRIM(DESCRIPCION) AS DESCRIPCION FROM OTPROBLEMADETALLE " & _
            "WHERE CODOT = @CODIGO ORDER BY CODDETALLE", codigo)
        Return ds
    End Function

    ''' <summary>The work order CODOT = codigo: its header and the solutions with their prices.</summary>
    Public Function ImpOrdenTrabajoSolucion(ByVal codigo As Long) As DataSet
        Dim ds As DataSet = OrdenTrabajoCabecera(codigo)
        AgregarTabla(ds, "SOLUCION", "SELECT S.CODDETALLE, RTRIM(S.DESCRIPCION) AS DESCRIPCION, RTRIM(M.NUMMONEDA) AS MONEDA, " & _
            "S.PRECIO, S.PORCENTAJEIVA FROM OTPROBLEMASOLUCION S LEFT JOIN MONEDA M ON S.CODMONEDA = M.CODMONEDA " & _
            "WHERE S.CODOT = @CODIGO ORDER BY S.CODDETALLE", codigo)
        Return ds
    End Function

    ''' <summary>The work order CODOT = codigo: its header and the labour with its technicians.</summary>
    Public Function ImpOrdenTrabajoManoObra(ByVal codigo As Long) As DataSet
        Dim ds As DataSet = OrdenTrabajoCabecera(codigo)
        AgregarTabla(ds, "MANOOBRA", "SELECT O.CODDETALLE, CONVERT(VARCHAR(10), O.FECHAMOV, 103) AS FECHA, RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
            "RTRIM(O.DESCRIPCION) AS DESCRIPCION, O.HORASTRAB, O.IMPORTE FROM OTMANOOBRA O LEFT JOIN OTTECNICO T ON O.CODTECNICO = T.CODTECNICO " & _
            "WHERE O.CODOT = @CODIGO ORDER BY O.CODDETALLE", codigo)
        Return ds
    End Function

    ''' <summary>
    ''' The workshop order whose number (NUMORDENTALLER) is numero: its header with the vehicle,
    ''' the services with their mechanics and the spare parts used.
    ''' </summary>
    Public Function impresionOrdenTrabajoTaller(ByVal numero As String) As DataSet
        Dim ds As New DataSet("ORDENTALLER")
        AgregarTabla(ds, "CABECERA", "SELECT O.CODORDENTALLER, RTRIM(O.NUMORDENTALLER) AS NUMORDENTALLER, RTRIM(V.NUMVEHICULO) AS NUMVEHICULO, " & _
            "RTRIM(V.DESVEHICULO) AS DESVEHICULO, RTRIM(ISNULL(V.CHAPANRO, '')) AS CHAPANRO, O.KILOMETRAJEACTUAL, O.KMPROXIMO, " & _
            "CONVERT(VARCHAR(10), O.FECHAENTRADA, 103) AS FECHAENTRADA, CONVERT(VARCHAR(10), O.FECHASALIDA, 103) AS FECHASALIDA, " & _
            "RTRIM(ISNULL(O.OBSERVACION, '')) AS OBSERVACION, O.TOTAL, RTRIM(E.DESEMPRESA) AS EMPRESA " & _
            "FROM ORDENTRABAJOTALLER O LEFT JOIN VEHICULOS V ON O.CODVEHICULO = V.CODVEHICULO " & _
            "LEFT JOIN EMPRESA E ON O.CODEMPRESA = E.CODEMPRESA " & _
            "WHERE O.NUMORDENTALLER = @CODIGO AND O.CODEMPRESA = @CODEMPRESA", numero)
        AgregarTabla(ds, "SERVICIO", "SELECT RTRIM(S.NUMSERVICIO) AS NUMSERVICIO, RTRIM(S.DESSERVICIO) AS DESSERVICIO, " & _
            "RTRIM(ISNULL(M.NOMBRE, '')) AS MECANICO, D.COSTOUNITARIO, D.HORASTRABAJO " & _
            "FROM ORDENTALLERSERVICIO D INNER JOIN ORDENTRABAJOTALLER O ON D.CODORDENTALLER = O.CODORDENTALLER " & _
            "LEFT JOIN TIPOSERVICIOS S ON D.CODSERVICIO = S.CODSERVICIO LEFT JOIN MECANICO M ON D.CODMECANICO = M.CODMECANICO " & _
            "WHERE O.NUMORDENTALLER = @CODIGO AND O.CODEMPRESA = @CODEMPRESA", numero)
        AgregarTabla(ds, "PRODUCTO", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.COSTOUNITARIO, D.TOTAL " & _
            "FROM ORDENTALLERPRODUCTO D INNER JOIN ORDENTRABAJOTALLER O ON D.CODORDENTALLER = O.CODORDENTALLER " & _
            "LEFT JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE O.NUMORDENTALLER = @CODIGO AND O.CODEMPRESA = @CODEMPRESA", numero)
        Return ds
    End Function

    ''' <summary>The header of the work order CODOT = codigo, with its branch, document, customer and receiver.</summary>
    Private Function OrdenTrabajoCabecera(ByVal codigo As Long) As DataSet
        Dim ds As New DataSet("ORDENTRABAJO")
        AgregarTabla(ds, "CABECERA", "SELECT O.CODOT, O.NUMOT, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, CONVERT(VARCHAR(10), O.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
            "CONVERT(VARCHAR(10), O.FECHAPROCESO, 103) AS FECHAPROCESO, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
            "RTRIM(ISNULL(C.NOMBRE, '')) + ' ' + RTRIM(ISNULL(C.APELLIDO, '')) AS CLIENTE, RTRIM(T.DESTECNICO) AS RECEPCION, " & _
            "RTRIM(ISNULL(O.MARCA, '')) AS MARCA, RTRIM(ISNULL(O.MODELO, '')) AS MODELO, RTRIM(ISNULL(O.ESN, '')) AS ESN, " & _
            "RTRIM(ISNULL(O.OBSERVACION, '')) AS OBSERVACION, O.TOTALOT, RTRIM(E.DESEMPRESA) AS EMPRESA " & _
            "FROM OTCABECERA O LEFT JOIN SUCURSAL S ON O.CODSUCURSAL = S.CODSUCURSAL " & _
            "LEFT JOIN TIPOCOMPROBANTE TC ON O.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "LEFT JOIN CLIENTES C ON O.CODCLIENTE = C.CODCLIENTE LEFT JOIN OTTECNICO T ON O.CODTECNICO = T.CODTECNICO " & _
            "LEFT JOIN EMPRESA E ON O.CODEMPRESA = E.CODEMPRESA WHERE O.CODOT = @CODIGO", codigo)
        Return ds
    End Function

    ''' <summary>Fills a table named tabla of ds with sql, given @CODIGO and the company in @CODEMPRESA.</summary>
    Private Sub AgregarTabla(ByVal ds As DataSet, ByVal tabla As String, ByVal sql As String, ByVal codigo As Object)
        Dim sqlc As New SqlClient.SqlConnection
        Try
            ser.Abrir(sqlc)
            Dim cmd As New SqlClient.SqlCommand(sql, sqlc)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@CODEMPRESA", empCodigo)
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds, tabla)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Sub

End Class

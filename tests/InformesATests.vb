Imports Servicios

''' <summary>
''' The range report screens, Rango de Comprobante and Consultar Orden de Trabajo. Each test makes
''' its own branches, document types, spare parts and work orders through the program's data
''' classes, under codes that begin with a prefix of its own, and asks for the range of its codes.
''' </summary>
<Collection("BaseDeDatos")>
Public Class InformesATests

    Private ReadOnly p As String = "Z" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()

    Public Sub New(bd As BaseDeDatos)
        Sesion.Ingresar()
    End Sub

    <Fact>
    Public Sub RangoDeComprobante_SeCreaBuscaModificaYElimina()
        Dim suc As Long = Sucursal(p & "1")
        Dim comp As Long = Comprobante(p & "1")
        Dim rango As New SentRangoComprobante.RangoComprobante

        Assert.True(rango.Insertar(suc, comp, "10.0.0.9", "LPT1", 100, 199, 99, Principal.UsuCodigo, 1))
        Assert.False(rango.Insertar(suc, comp, "10.0.0.9", "LPT2", 1, 9, 0, Principal.UsuCodigo, 1))
        Dim fila As DataRow = rango.DsRecorrerDescripcion(suc, comp, "10.0.0.9", 1).Rows(0)
        Assert.Equal(p & "1", fila("NUMSUCURSAL"))
        Assert.Equal(199L, CLng(fila("RANGO2")))

        Assert.True(rango.Modificar(suc, comp, "10.0.0.9", "LPT3", 100, 299, 150, Principal.UsuCodigo, 1))
        ' The documents read the range of the workstation as the program does.
        Assert.Equal("150", Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & suc & " AND CODCOMPROBANTE = " & comp & " AND IP", "10.0.0.9", 1))
        Assert.Equal("LPT3", Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & suc & " AND CODCOMPROBANTE = " & comp & " AND IP", "10.0.0.9", 1))

        Assert.True(rango.Eliminar(suc, comp, "10.0.0.9", Principal.UsuCodigo, 1))
        Assert.Equal(0, rango.DsRecorrerDescripcion(suc, comp, "10.0.0.9", 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub RangoDeComprobante_RechazaUnRangoInvertido()
        Using f As New RangodeComprobantes
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox1.Text = p & "1"
            f.TextBox1.Tag = Sucursal(p & "1")
            f.TextBox2.Text = p & "1"
            f.TextBox2.Tag = Comprobante(p & "1")
            Assert.Equal(Principal.IpMaquina, f.TextBox3.Text)
            f.TextBox5.Text = "50"
            f.TextBox6.Text = "10"
            Assert.False(f.Validaciones())
            f.TextBox6.Text = "60"
            Assert.True(f.Validaciones())
            Assert.Equal("49", f.TextBox7.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RangoComprobante_ListaLosRangosDeLasSucursalesDelRango()
        Dim comp As Long = Comprobante(p & "1")
        Dim rango As New SentRangoComprobante.RangoComprobante
        For i As Integer = 1 To 3
            Assert.True(rango.Insertar(Sucursal(p & i), comp, "10.0.0.9", "", i * 100, i * 100 + 99, i * 100 - 1, Principal.UsuCodigo, 1))
        Next

        Dim t As DataTable = Principal.informe.infRangoComprobante(p & "1", p & "2", "", "").Tables(0)

        Assert.Equal(New String() {p & "1", p & "2"}, Columna(t, "NUMSUCURSAL"))
        Assert.Equal(299L, CLng(t.Rows(1)("RANGO2")))
    End Sub

    <Fact>
    Public Sub RangoProducto_MuestraEnElVisorLosRepuestosDelRango()
        For i As Integer = 1 To 3
            Producto(p & i, 0, 0)
        Next
        Using f As New RangoProducto
            f.Show()
            f.TextBox1.Text = p & "2"
            f.TextBox2.Text = p & "3"
            f.cmdMostrar.PerformClick()
        End Using
        Application.DoEvents()

        Assert.IsType(Of Reportes.infRangoProducto)(Principal.Ver.MyCrystalReportViewer1.ReportSource)
        Dim visor As DataGridView = Grilla(Principal.Ver)
        Assert.Equal(2, visor.Rows.Count)
        Assert.Equal(p & "2", visor.Rows(0).Cells("CODIGOBARRA").Value)
        Principal.Ver.Close()
    End Sub

    <Fact>
    Public Sub LosRangos_RechazanHastaMenorQueDesdeYFechasNoValidas()
        Dim antes As VerInformes = Principal.Ver
        Using f As New RangoProductoPorSucursal
            f.Show()
            f.TextBox3.Text = p & "2"
            f.TextBox4.Text = p & "1"
            f.cmdMostrar.PerformClick()
            Assert.False(f.Validaciones())
        End Using
        Using f As New RangoSoluciones
            f.Show()
            f.Fecha1.Text = "31/02/2001"
            Assert.False(f.Validaciones())
            f.Fecha1.Text = "10/02/2001"
            f.Fecha2.Text = "01/02/2001"
            Assert.False(f.Validaciones())
            f.Fecha2.Text = "10/02/2001"
            Assert.True(f.Validaciones())
        End Using
        Assert.Same(antes, Principal.Ver)
    End Sub

    <Fact>
    Public Sub ExistenciaPorSucursal_ReposicionYAntiguedad_DanElStockDelRango()
        Dim sucursales() As Long = {Sucursal(p & "1"), Sucursal(p & "2")}
        ' Spare part 1: stock 2 (minimum 5) entered in 2001; part 2: stock 8 (minimum 5) in 2003;
        ' part 3 is outside the asked range of parts.
        Dim productos() As Long = {Producto(p & "1", 5, 20, "10/01/2001"), Producto(p & "2", 5, 20, "10/01/2003"), Producto(p & "3", 5, 20, "10/01/2003")}
        Dim cantidades() As Integer = {2, 8, 1}
        For Each suc As Long In sucursales
            Stock(suc, productos, cantidades)
        Next

        Dim existencia As DataTable = Principal.informe.infProductoPorSucursal(p & "2", p & "2", p & "1", p & "2").Tables(0)
        Assert.Equal(New String() {p & "1", p & "2"}, Columna(existencia, "CODIGOBARRA"))
        Assert.Equal(8D, CDec(existencia.Rows(1)("CANTIDAD")))

        Dim reposicion As DataTable = Principal.informe.infReposicionStock(p & "1", p & "2", p & "1", p & "2").Tables(0)
        Assert.Equal(New String() {p & "1", p & "1"}, Columna(reposicion, "CODIGOBARRA"))
        Assert.Equal(18D, CDec(reposicion.Rows(0)("AREPONER")))

        Dim antiguedad As DataTable = Principal.informe.infAntiguedadStock(p & "1", p & "1", p & "1", p & "3", "01/01/2002", "31/12/2003").Tables(0)
        Assert.Equal(New String() {p & "2", p & "3"}, Columna(antiguedad, "CODIGOBARRA"))
        Assert.True(CInt(antiguedad.Rows(0)("DIAS")) > 365)
    End Sub

    <Fact>
    Public Sub SolucionesYManoObra_ListanLasOrdenesDelRangoDeFechas()
        Dim anio As Integer = New Random().Next(1950, 2000)
        Dim ot1 As DataRow = OrdenTrabajo("05/06/" & anio)
        Dim ot2 As DataRow = OrdenTrabajo("20/06/" & anio)

        Dim soluciones As DataTable = Principal.informe.infRangoSoluciones("01/06/" & anio, "10/06/" & anio).Tables(0)
        Assert.Equal(New String() {"Cambio de filtro " & ot1("NUMERO")}, Columna(soluciones, "DESCRIPCION"))

        Dim manoObra As DataTable = Principal.informe.infRangoManoObra("15/06/" & anio, "30/06/" & anio).Tables(0)
        Assert.Equal(New String() {"Mano de obra " & ot2("NUMERO")}, Columna(manoObra, "DESCRIPCION"))
    End Sub

    <Fact>
    Public Sub ConsultaDeOrdenDeTrabajo_EncuentraLasOrdenesYMuestraSuDetalle()
        Dim ot1 As DataRow = OrdenTrabajo("05/06/2001")
        Dim ot2 As DataRow = OrdenTrabajo("06/06/2001")
        Using f As New OrdenTrabajoConsulta
            f.Show()
            f.TextBox1.Tag = ot2("CODSUCURSAL")
            f.TextBox3.Text = CStr(ot1("NUMERO"))
            f.TextBox4.Text = CStr(ot1("NUMERO"))
            f.cmdMostrar.PerformClick()

            Assert.Equal(1, f.DataGridView1.Rows.Count)
            Assert.Equal(CLng(ot1("CODIGO")), CLng(f.DataGridView1.Rows(0).Cells("CODIGO").Value))
            Assert.Equal("Cambio de filtro " & ot1("NUMERO"), f.DataGridView3.Rows(0).Cells("DESCRIPCION").Value)
            Assert.Equal(1, f.DataGridView4.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ListadoVehiculos_TitulaAlChoferComoChofer()
        Assert.True(New SentChoferes.SentChoferes().Insertar(p, "Chofer " & p, Principal.UsuCodigo, 1))
        Using f As New ListadoVehiculos
            f.Show()
            f.TextBox9.Text = p
            f.ValidateChildren()
            f.cmdMostrar.PerformClick()
        End Using
        Dim titulos As DataTable = CType(MovimientosTests.Grillas(Principal.Ver)(1).DataSource, DataTable)
        Principal.Ver.Close()
        Assert.Equal("Chofer " & p, titulos.Rows(0)("CHOFERDESDE"))
    End Sub

    <Fact>
    Public Sub OrdenTrabajoPorFecha_AceptaLosNumerosDeOrdenDelTaller()
        Sql("INSERT INTO ORDENTRABAJOTALLER (CODORDENTALLER, NUMORDENTALLER, CODEMPRESA) VALUES (916, '91601', 1) " &
            "INSERT INTO ORDENTRABAJOTALLER (CODORDENTALLER, NUMORDENTALLER, CODEMPRESA) VALUES (917, '91602', 1)")
        Using f As New RangoOrdenTrabajoCerradaFecha
            f.Show()
            f.TextBox5.Text = "91601"
            f.TextBox6.Text = "91602"
            f.ValidateChildren()
            Assert.Equal("91601", f.TextBox5.Text)
            Assert.Equal("91602", f.TextBox6.Text)
        End Using
    End Sub

    ' ---- Data made through the program's data classes ----

    Private Function Sucursal(ByVal numero As String) As Long
        Dim codigo As Long = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numero, 1)
        If codigo <> 0 Then Return codigo
        Assert.True(New SentSucursal.Sucursal().Insertar(numero, "Sucursal " & numero, 0, "", "", Principal.UsuCodigo, 1))
        Return Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numero, 1)
    End Function

    Private Function Comprobante(ByVal numero As String) As Long
        Dim codigo As Long = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numero, 1)
        If codigo <> 0 Then Return codigo
        Assert.True(New SentTipoComprobante.TipoComprobante().Insertar(numero, "Comprobante " & numero, "0", "0", "0", "0", "0", "0", "0", "0", "0", "1", "0", Principal.UsuCodigo, 1))
        Return Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numero, 1)
    End Function

    Private Function Producto(ByVal codigoBarra As String, ByVal minimo As Integer, ByVal maximo As Integer, Optional ByVal ingreso As String = "01/01/2005") As Long
        Assert.True(New SentProducto.Producto().Insertar(codigoBarra, "", 0, 0, 0, 0, "", "", "", "", 0, 0, "0", 1, 0, "0", "0", "0",
            "Repuesto " & codigoBarra, ingreso, 1, "10", "0", "0", CStr(minimo), CStr(maximo), "", "", "", "", Principal.UsuCodigo, 1, "0", 1))
        Return Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", codigoBarra, 1)
    End Function

    ''' <summary>Puts the stock in with an adjustment, numbered from a range of this workstation.</summary>
    Private Sub Stock(ByVal suc As Long, ByVal productos() As Long, ByVal cantidades() As Integer)
        Dim comp As Long = Comprobante(p & "A")
        Dim rango As New SentRangoComprobante.RangoComprobante
        rango.Insertar(suc, comp, Principal.IpMaquina, "", 1, 999, 0, Principal.UsuCodigo, 1)
        Dim detalle As New DataTable
        detalle.Columns.Add("CODPRODUCTO")
        detalle.Columns.Add("Cantidad")
        detalle.Columns.Add("costopromedio")
        detalle.Columns.Add("Costo")
        For i As Integer = 0 To productos.Length - 1
            detalle.Rows.Add(productos(i), CStr(cantidades(i)), "10", "10")
        Next
        Assert.NotEqual(0L, New SentAjustes.Ajustes().Insertar(1, Principal.UsuCodigo, 1, suc, comp, "", "01/01/2005", "1", "1", 0, 1, "10", detalle, Principal.IpMaquina))
    End Sub

    ''' <summary>
    ''' A work order of the test's branch entered on a date, numbered from a range of this
    ''' workstation, with a solution and a labour line on that date. Returns its row of the
    ''' consultation (CODIGO, NUMERO, CODSUCURSAL, ...).
    ''' </summary>
    Private Function OrdenTrabajo(ByVal fecha As String) As DataRow
        Dim suc As Long = Sucursal(p & "1")
        Dim comp As Long = Comprobante(p & "O")
        Dim rango As New SentRangoComprobante.RangoComprobante
        rango.Insertar(suc, comp, Principal.IpMaquina, "", 1, 999, 0, Principal.UsuCodigo, 1)
        Dim tecnico As Long = Principal.funcion.Validar_Tabla("CODTECNICO", "OTTECNICO", "NUMTECNICO", p, 1)
        If tecnico = 0 Then
            Assert.True(New SentTecnico.Tecnico().Insertar(p, "Técnico " & p, 1, Principal.UsuCodigo, 1))
            tecnico = Principal.funcion.Validar_Tabla("CODTECNICO", "OTTECNICO", "NUMTECNICO", p, 1)
        End If
        Dim cliente As Long = Principal.funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", p, 1)
        If cliente = 0 Then
            Assert.True(New SentClientes.Clientes().Insertar(p, "Ana", "Paz", "0", "01/01/2000", "01/01/1980", "", "", "", "0", "", "", 0, "", "", "", "", "", "0", "0", "0", "", "0", "0", "0", "0", "0", "", CStr(suc), Principal.UsuCodigo, 1))
            cliente = Principal.funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", p, 1)
        End If

        Dim problemas As New DataTable
        problemas.Columns.Add("DESCRIPCION")
        problemas.Rows.Add("No arranca")
        Dim ot As New SentOrdenTrabajo.OrdenTrabajo
        Assert.True(ot.Insertar(fecha, fecha, tecnico, cliente, "Marca", "Modelo", "ESN", 0, "", problemas, Principal.IpMaquina, suc, comp, Principal.UsuCodigo, 1))
        Dim fila As DataRow = ot.DsRecorrerConsulta(" AND OT.CODSUCURSAL = " & suc & " AND OT.FECHAMOVIMIENTO = CONVERT(DATETIME, '" & fecha & "', 103)", 1).Rows(0)
        Dim numero As String = CStr(fila("NUMERO"))

        Dim soluciones As New DataTable
        soluciones.Columns.Add("DESCRIPCION")
        soluciones.Columns.Add("PRECIO")
        soluciones.Columns.Add("PORCENTAJEIVA")
        soluciones.Columns.Add("CODMONEDA")
        soluciones.Rows.Add("Cambio de filtro " & numero, "100", "10", "1")
        Assert.True(ot.InsertarSolucion(fila("CODIGO"), numero, comp, soluciones, fecha, fecha, tecnico, cliente, suc, Principal.UsuCodigo, 1, "100"))
        Dim manoObra As New DataTable
        manoObra.Columns.Add("CODTECNICO")
        manoObra.Columns.Add("DESCRIPCION")
        manoObra.Columns.Add("HORA")
        manoObra.Columns.Add("IMPORTE")
        manoObra.Columns.Add("FECHA")
        manoObra.Columns.Add("ESTADO")
        manoObra.Rows.Add(tecnico, "Mano de obra " & numero, "2", "50", fecha, "No")
        Assert.True(ot.InsertarManoObra(fila("CODIGO"), manoObra, numero, comp, fecha, fecha, tecnico, suc, Principal.UsuCodigo, 1))
        Return fila
    End Function

    Private Shared Function Columna(ByVal t As DataTable, ByVal nombre As String) As String()
        Return t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(nombre))).ToArray()
    End Function

    Private Shared Function Grilla(ByVal control As Control) As DataGridView
        For Each hijo As Control In control.Controls
            If TypeOf hijo Is DataGridView Then Return CType(hijo, DataGridView)
            Dim encontrada As DataGridView = Grilla(hijo)
            If encontrada IsNot Nothing Then Return encontrada
        Next
        Return Nothing
    End Function

End Class

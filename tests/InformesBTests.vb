Imports Servicios

' The movement and load-control report screens (Informes B). The movements are entered through
' the program's data classes, in branches, products and vehicles of their own (IB1/IB2, INFB-*,
' IBV*): in each set one movement lies inside the range the screen is given (branch IB1, codes A
' to B, 01/03/2024 to 15/03/2024) and the others fall outside it by branch, code or date.
<Collection("BaseDeDatos")>
Public Class InformesBTests

    Private Shared preparado As Boolean

    Public Sub New(bd As BaseDeDatos)
        Sesion.Ingresar()
        If Not preparado Then
            preparado = True
            Preparar()
        End If
    End Sub

    <Fact>
    Public Sub MovimientoPedidoMateriales_MuestraLasLineasDelRango()
        Dim f As New MovimientoPedidoMateriales
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "INFB-A"
        f.TextBox6.Text = "INFB-B"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("INFB-A", Assert.Single(filas)("CODIGOBARRA"))
        Assert.Equal(3D, CDec(filas(0)("CANTIDAD")))
    End Sub

    <Fact>
    Public Sub MovimientoDevolucionMateriales_MuestraLasLineasDelRango()
        Dim f As New MovimientoDevolucionMateriales
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "INFB-A"
        f.TextBox6.Text = "INFB-B"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("INFB-A", Assert.Single(filas)("CODIGOBARRA"))
        Assert.Equal(4D, CDec(filas(0)("CANTIDAD")))
    End Sub

    <Fact>
    Public Sub MovimientoAjuste_MuestraLasLineasDelRango()
        Dim f As New MovimientoAjuste
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "INFB-A"
        f.TextBox6.Text = "INFB-B"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("INFB-A", Assert.Single(filas)("CODIGOBARRA"))
        Assert.Equal(5D, CDec(filas(0)("CANTIDAD")))
        Assert.Equal("EN MAS", filas(0)("TIPO"))
    End Sub

    <Fact>
    Public Sub MovimientoInventario_MuestraLasLineasDelRango()
        Dim f As New MovimientoInventario
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "INFB-A"
        f.TextBox6.Text = "INFB-B"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("INFB-A", Assert.Single(filas)("CODIGOBARRA"))
        Assert.Equal(6D, CDec(filas(0)("CANTIDAD")))
    End Sub

    <Fact>
    Public Sub MovimientoTransferencia_MuestraLosVehiculosDelRango()
        Dim f As New MovimientoTransferencia
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "IBV1"
        f.TextBox6.Text = "IBV2"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("IBV1", Assert.Single(filas)("NUMVEHICULO"))
        Assert.Equal("SUCURSAL IB2", filas(0)("SUCURSALDESTINO"))
    End Sub

    <Fact>
    Public Sub MovimientoCompras_MuestraLasLineasDelRango()
        Dim f As New MovimientoCompras
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        f.TextBox5.Text = "INFB-A"
        f.TextBox6.Text = "INFB-B"
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("INFB-A", Assert.Single(filas)("CODIGOBARRA"))
        Assert.Equal("IB-0001", filas(0)("NUMERO"))
    End Sub

    <Fact>
    Public Sub ControlCargaTransferencias_MuestraLasTransferenciasDelRango()
        Dim f As New ControlCargaTransferencias
        f.TextBox5.Text = "IBC"
        f.TextBox6.Text = "IBC"
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal(2, Assert.Single(filas)("LINEAS"))
    End Sub

    <Fact>
    Public Sub ControlCargaCompras_MuestraLasComprasDelRango()
        Dim f As New ControlCargaCompras
        f.TextBox7.Text = "IB-0001"
        f.TextBox8.Text = "IB-0009"
        Rango(f.TextBox1, f.TextBox2, f.Fecha1, f.Fecha2)
        Assert.True(f.Validaciones())
        f.Informe()
        Dim filas = Mostrado(f)
        Assert.Equal("IB-0001", Assert.Single(filas)("NUMERO"))
        Assert.Equal(100D, CDec(filas(0)("TOTALCOMPRA")))
    End Sub

    <Fact>
    Public Sub ControlCargaPedidoMateriales_ElTotalEsElImporteDeLaLinea()
        Dim comp As Long = Codigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "IBC")
        Dim pedido = Tabla("CODPRODUCTO,CANTIDAD,PRECIO,COSTOULTIMO,COSTOPP,PORCENTAJEIVA,ESTADO,CODMONEDA",
                           New Object() {Codigo("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "INFB-A"), "2", "60", "0", "0", "0", 0, 1})
        Assert.True(New SentPedidoMateriales.PedidoMateriales().Insertar("05/04/2024", 0, 0, 1, "1", "1", pedido, Principal.IpMaquina,
                                                                         Codigo("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "IB2"), comp, Principal.UsuCodigo, 1))
        Dim f As New ControlCargaPedidoMateriales
        f.Show()
        f.TextBox1.Text = "IB2"
        f.TextBox2.Text = "IB2"
        f.Fecha1.Text = "05/04/2024"
        f.Fecha2.Text = "05/04/2024"
        f.cmdMostrar.PerformClick()
        Assert.Equal(60D, CDec(Assert.Single(Mostrado(f))("TOTAL")))
    End Sub

    <Fact>
    Public Sub UnRangoVacioOInvertidoSeRechazaConUnMensaje()
        Using f As New MovimientoAjuste
            f.TextBox1.Text = "IB2"
            f.TextBox2.Text = "IB1"
            f.Fecha1.Text = "01/03/2024"
            f.Fecha2.Text = "15/03/2024"
            Assert.False(f.Validaciones())
            Assert.Equal("El Hasta no puede ser menor al desde. Favor Verifique....", Principal.MDI.WinPopup1.WinPopupMensaje)

            f.TextBox2.Text = "IB2"
            f.Fecha1.Text = ""
            Assert.False(f.Validaciones())
            Assert.Equal("Debe ingresar el rango de fechas", Principal.MDI.WinPopup1.WinPopupMensaje)

            f.Fecha1.Text = "16/03/2024"
            Assert.False(f.Validaciones())
            Assert.Equal("La fecha desde debe ser Menor", Principal.MDI.WinPopup1.WinPopupMensaje)

            f.Fecha1.Text = "15/03/2024"
            Assert.True(f.Validaciones())
        End Using
    End Sub

    ''' <summary>The range every screen is given: branch IB1, 01/03/2024 to 15/03/2024.</summary>
    Private Shared Sub Rango(ByVal desde As TextBox, ByVal hasta As TextBox, ByVal fecha1 As Fecha.Fecha, ByVal fecha2 As Fecha.Fecha)
        desde.Text = "IB1"
        hasta.Text = "IB1"
        fecha1.Text = "01/03/2024"
        fecha2.Text = "15/03/2024"
    End Sub

    ''' <summary>The rows the report window that the screen opened shows; closes both.</summary>
    Private Shared Function Mostrado(ByVal f As Form) As List(Of DataRow)
        Try
            Application.DoEvents()
            Dim grilla As DataGridView = BuscarGrilla(Principal.Ver.MyCrystalReportViewer1)
            Return CType(grilla.DataSource, DataTable).Rows.Cast(Of DataRow)().ToList()
        Finally
            Principal.Ver.Close()
            f.Dispose()
        End Try
    End Function

    Private Shared Function BuscarGrilla(ByVal control As Control) As DataGridView
        For Each hijo As Control In control.Controls
            If TypeOf hijo Is DataGridView Then Return CType(hijo, DataGridView)
            Dim encontrada As DataGridView = BuscarGrilla(hijo)
            If encontrada IsNot Nothing Then Return encontrada
        Next
        Return Nothing
    End Function

    Private Shared Function Tabla(ByVal columnas As String, ParamArray filas()() As Object) As DataTable
        Dim t As New DataTable
        For Each c In columnas.Split(","c)
            t.Columns.Add(c)
        Next
        For Each fila In filas
            t.Rows.Add(fila)
        Next
        Return t
    End Function

    ''' <summary>The code of a catalog row by its number.</summary>
    Private Shared Function Codigo(ByVal campoCodigo As String, ByVal tabla As String, ByVal campoNumero As String, ByVal numero As String) As Long
        Return Principal.funcion.Validar_Tabla(campoCodigo, tabla, campoNumero, numero, 1)
    End Function

    ''' <summary>
    ''' The catalog rows and this workstation's voucher ranges, then in each kind of movement: one
    ''' inside the range (IB1, 10/03/2024, a line of INFB-A or IBV1 and a line of INFB-C or IBV3
    ''' outside the codes), one on 20/03/2024 and one in branch IB2.
    ''' </summary>
    Private Shared Sub Preparar()
        Dim usuario As Long = Principal.UsuCodigo
        Dim ip As String = Principal.IpMaquina
        Assert.True(New SentSucursal.Sucursal().Insertar("IB1", "SUCURSAL IB1", 0, "", "", usuario, 1))
        Assert.True(New SentSucursal.Sucursal().Insertar("IB2", "SUCURSAL IB2", 0, "", "", usuario, 1))
        Dim suc1 As Long = Codigo("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "IB1")
        Dim suc2 As Long = Codigo("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "IB2")
        Assert.True(New SentTipoComprobante.TipoComprobante().Insertar("IBC", "COMPROBANTE IB", "0", "0", "0", "0", "0", "0", "0", "0", "0", "1", "0", usuario, 1))
        Dim comp As Long = Codigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "IBC")
        Assert.True(New SentRangoComprobante.RangoComprobante().Insertar(suc1, comp, ip, "", 1, 999, 0, usuario, 1))
        Assert.True(New SentRangoComprobante.RangoComprobante().Insertar(suc2, comp, ip, "", 1, 999, 0, usuario, 1))
        Assert.True(New SentConcepto.Concepto().Insertar("IBC", "CONCEPTO IB", usuario, 1))
        Dim concepto As Long = Codigo("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "IBC")
        Assert.True(New SentChoferes.SentChoferes().Insertar("IBCH", "CHOFER IB", usuario, 1))
        Dim chofer As Long = Codigo("CODCHOFER", "CHOFERES", "NUMCHOFER", "IBCH")
        For Each v In {"IBV1", "IBV3"}
            Assert.True(New SentVehiculos.SentVehiculos().Insertar(v, 0, chofer, "VEHICULO " & v, "", "", suc1, "", "", "", "", 0, 0, usuario, 1))
        Next
        Dim v1 As Long = Codigo("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", "IBV1")
        Dim v3 As Long = Codigo("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", "IBV3")
        For Each barra In {"INFB-A", "INFB-C"}
            Assert.True(New SentProducto.Producto().Insertar(barra, "", 0, 0, 0, 0, "", "", "", "", 0, 0, "0", 1, 0, "0", "0", "0",
                "Repuesto " & barra, "01/01/2005", 1, "10", "0", "0", "0", "0", "", "", "", "", usuario, 1, "0", 1))
        Next
        Dim a As Long = Codigo("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "INFB-A")
        Dim c As Long = Codigo("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "INFB-C")

        Dim movimientos() As Object = {New Object() {suc1, "10/03/2024", True}, New Object() {suc1, "20/03/2024", False}, New Object() {suc2, "10/03/2024", False}}
        For Each m As Object() In movimientos
            Dim sucursal As Long = m(0)
            Dim fecha As String = m(1)
            Dim dentro As Boolean = m(2)

            Dim pedido = Tabla("CODPRODUCTO,CANTIDAD,PRECIO,COSTOULTIMO,COSTOPP,PORCENTAJEIVA,ESTADO,CODMONEDA", New Object() {a, "3", "0", "0", "0", "0", 0, 1})
            If dentro Then pedido.Rows.Add(c, "9", "0", "0", "0", "0", 0, 1)
            Assert.True(New SentPedidoMateriales.PedidoMateriales().Insertar(fecha, 0, 0, 1, "1", "1", pedido, ip, sucursal, comp, usuario, 1))

            Dim devolucion = Tabla("CODPRODUCTO,CANTIDAD,COSTOULTIMO,COSTOPP,PORCENTAJEIVA,CODMONEDA", New Object() {a, "4", "0", "0", "0", 1})
            If dentro Then devolucion.Rows.Add(c, "9", "0", "0", "0", 1)
            Assert.True(New sentDevolucionMateriales.DevolucionMateriales().Insertar(fecha, 0, 1, "1", "1", devolucion, ip, sucursal, comp, usuario, 1))

            Dim ajuste = Tabla("Codproducto,Cantidad,costopromedio,Costo", New Object() {a, "5", "0", "0"})
            If dentro Then ajuste.Rows.Add(c, "9", "0", "0")
            Assert.NotEqual(0L, New SentAjustes.Ajustes().Insertar(1, usuario, 1, sucursal, comp, "", fecha, "1", "1", concepto, 1, "0", ajuste, ip))

            Dim inventario = Tabla("CodProducto,Cantidad,CostoPromedio", New Object() {a, "6", "0"})
            If dentro Then inventario.Rows.Add(c, "9", "0")
            Assert.NotEqual(0L, New QuaneRio.Inventario().Insertar(1, usuario, 1, sucursal, comp, "", fecha, "0", "1", "1", 0, inventario, ip))

            Dim transferencia = Tabla("Codproducto,CodChofer,Cantidad", New Object() {v1, chofer, "1"})
            If dentro Then transferencia.Rows.Add(v3, chofer, "1")
            Dim destino As Long = If(sucursal = suc1, suc2, suc1)
            Assert.NotEqual(0L, New SentTransferencias.Transferencias().Insertar(sucursal, destino, comp, "", fecha, 1, "1", "1", 1, usuario, transferencia, ip, "0"))

            Dim columnas = "Codproducto,cantidad,costo,costoBruto,UltimoCosto,poriva,FactorPromedio,CostoPPMaestro,Costopp,sugemayo,sugedeta"
            Dim compra = Tabla(columnas, New Object() {a, "7", "10", "10", "10", "0", "10", "10", "10", "", ""})
            If dentro Then compra.Rows.Add(c, "9", "10", "10", "10", "0", "10", "10", "10", "", "")
            Dim numero As String = If(dentro, "IB-0001", If(sucursal = suc1, "IB-0002", "IB-0003"))
            Dim vacia As New DataTable
            Assert.NotEqual(0L, New SentCompras.Compras().Insertar(1, usuario, 1, sucursal, 0, comp, numero, fecha, "1", "1", "0", "100", "0", "100", "0", "100", "", compra,
                                                                     vacia, ip, 0, 0, 0, vacia, vacia, vacia, vacia, vacia, vacia, vacia, 2))
        Next
    End Sub

End Class

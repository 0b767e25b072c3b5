Imports Servicios

' Purchases, system settings, Madre's images, the about box and the ESN lookup, each through its
' screen. Rows that other programs of the suite fill (cost centres, expense types, sales) are
' written here with plain SQL; every code is the table's next one, so tests share the database.
<Collection("BaseDeDatos")>
Public Class OtrasPantallasTests

    Public Sub New(bd As BaseDeDatos)
    End Sub

    Private Shared Function Proximo(ByVal campo As String, ByVal tabla As String) As Long
        Return CLng(Sql("SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla))
    End Function

    Private Shared Sub Elegir(ByVal caja As TextBox, ByVal etiqueta As Label, ByVal codigo As Object, ByVal numero As String)
        ' What the '*' lookup leaves: the number shown, the code in Tag and the description.
        caja.Text = numero
        caja.Tag = codigo
        etiqueta.Text = "X"
    End Sub

    ''' <summary>
    ''' A supplier, document type, buyer, cost centre, expense type and an active product with
    ''' 10% VAT; returns the product's code and bar code.
    ''' </summary>
    Private Shared Function DatosDeCompra(ByVal frm As Compra) As Long
        Dim n As Long = Proximo("CODPRODUCTO", "PRODUCTOS")
        Dim iva As Long = Proximo("CODIVA", "IVA")
        Sql("INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, CODEMPRESA) VALUES (" & iva & ", '" & iva & "', 'IVA 10', 10, 11, 1)")
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODIVA, CODMONEDA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, CODEMPRESA) VALUES (" & n & ", 'CMP" & n & "', 'FILTRO', " & iva & ", 1, 80, 80, 1, 1)")
        Dim prov As Long = Proximo("CODPROVEEDOR", "PROVEEDOR")
        Sql("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, NOMBRE, APELLIDO, CODEMPRESA) VALUES (" & prov & ", '" & prov & "', 'REPUESTOS', 'SA', 1)")
        Dim comp As Long = Proximo("CODCOMPROBANTE", "TIPOCOMPROBANTE")
        Sql("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, COMPRAS, CODEMPRESA) VALUES (" & comp & ", 'FC" & comp & "', 'FACTURA COMPRA', 1, 1)")
        Sql("INSERT INTO RESPONSABLE (NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE) VALUES ('R" & n & "', 1, 'COMPRADOR')")
        Dim centro As Long = Proximo("CODCENTRO", "CENTROCOSTO")
        Sql("INSERT INTO CENTROCOSTO (CODCENTRO, NUMCENTRO, DESCENTRO, CODEMPRESA) VALUES (" & centro & ", '" & centro & "', 'TALLER', 1)")
        Dim gasto As Long = Proximo("CODTIPOGASTODET", "TIPOGASTODET")
        Sql("INSERT INTO TIPOGASTODET (CODTIPOGASTODET, NUMTIPOGASTODET, DESTIPOGASTODET, CODEMPRESA) VALUES (" & gasto & ", '" & gasto & "', 'REPUESTOS', 1)")

        Elegir(frm.TextBox3, frm.Label20, comp, "FC" & comp)
        frm.Textbox4.Text = "001-" & n
        Elegir(frm.TextBox5, frm.Label14, prov, CStr(prov))
        Elegir(frm.TextBox7, frm.Label29, "R" & n, "R" & n)
        Elegir(frm.TextBox8, frm.Label17, centro, CStr(centro))
        Elegir(frm.TextBox11, frm.Label21, gasto, CStr(gasto))
        frm.TxtMoneda1.Text = "1"
        Return n
    End Function

    <Fact>
    Public Sub UnaCompraSubeLaExistenciaDeLaSucursal()
        Sesion.Ingresar()
        Using frm As New Compra
            frm.Show()
            Dim producto As Long = DatosDeCompra(frm)
            frm.TextBox9.Text = "CMP" & producto
            frm.BuscarProducto()
            Assert.Equal("FILTRO", frm.TextBox10.Text)
            frm.TxtMoneda3.Text = "5"
            frm.TxtMoneda4.Text = "100"
            frm.agregarDetalle()
            frm.cmdGrabar.PerformClick()

            Assert.Equal("Registro grabado correctamente", Principal.MDI.WinPopup1.WinPopupMensaje)
            Assert.Equal(5D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = 1")))
            Assert.Equal(100D, CDec(Sql("SELECT ULTIMOCOSTO FROM PRODUCTOS WHERE CODPRODUCTO = " & producto)))
            Dim stock As DataTable = Principal.informe.InfStockValorizadoConOpciones(Now.ToShortDateString, "", "", "", "", "", "", "", "", "", "", "", "1", 1, 2,
                True, False, "1", "", "", "", " AND P.CODPRODUCTO = " & producto, "", "", False, False, 0, 0).Tables("STOCK")
            Assert.Equal(5D, CDec(stock.Rows(0)("CANTIDAD")))
            ' The saved purchase is read back: 5 x 100 plus 10% VAT.
            Assert.Equal("001-" & producto, frm.Textbox4.Text)
            Assert.Equal(550D, CDec(frm.TxtMoneda12.Text))
        End Using
    End Sub

    <Fact>
    Public Sub UnaCompraSinLineasOConCantidadCeroNoSeGraba()
        Sesion.Ingresar()
        Using frm As New Compra
            frm.Show()
            Dim producto As Long = DatosDeCompra(frm)
            Dim compras As Long = CLng(Sql("SELECT COUNT(*) FROM COMPRAS"))
            frm.TextBox9.Text = "CMP" & producto
            frm.BuscarProducto()
            frm.TxtMoneda3.Text = "0"
            frm.TxtMoneda4.Text = "100"
            frm.agregarDetalle()
            Assert.Equal("Ingrese la cantidad", Principal.MDI.WinPopup1.WinPopupMensaje)

            frm.cmdGrabar.PerformClick()
            Assert.StartsWith("El comprobante número", Principal.MDI.WinPopup1.WinPopupMensaje)
            Assert.Equal(compras, CLng(Sql("SELECT COUNT(*) FROM COMPRAS")))
        End Using
    End Sub

    Private Shared Sub GrabarConfiguracion(ByVal tamano As String, ByVal color As Color)
        Using frm As New Configuracion
            frm.Show()
            frm.TextBox11.Text = tamano
            frm.ColorPicker1.Color = color
            frm.cmdGrabar.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub UnCambioDeConfiguracionSeVeEnLaProximaPantalla()
        Sesion.Ingresar()
        Try
            GrabarConfiguracion("11", Color.FromArgb(200, 0, 0))
            Assert.Equal("Configuración grabada correctamente", Principal.MDI.WinPopup1.WinPopupMensaje)
            Assert.Equal("11", Principal.TAMANO1)
            Using frm As New Compra
                Assert.Equal(11.25F, frm.TextBox2.Font.Size)
                Assert.Equal(Color.FromArgb(200, 0, 0).ToArgb(), frm.TextBox2.ForeColor.ToArgb())
            End Using

            ' A size outside 6..24 is refused and the setting stays.
            GrabarConfiguracion("40", Color.Black)
            Assert.Equal("El tamaño de letra debe ser de 6 a 24", Principal.MDI.WinPopup1.WinPopupMensaje)
            Principal.CargarConfiguraciones()
            Assert.Equal("11", Principal.TAMANO1)
        Finally
            GrabarConfiguracion("8", Color.FromArgb(0, 0, 0))
        End Try
    End Sub

    <Fact>
    Public Sub MadreTieneLasImagenesQueLeeBuscarCuenta()
        Dim recursos As New System.Resources.ResourceManager(GetType(Madre))
        For Each nombre In {"ImagenEncabezado.Image", "btnMaximizar1.Image", "btnCerrar.Image", "btnMinimizar.Image", "btnMaximizar2.Image", "lblNombre.Image", "PictureBox6.Image"}
            Assert.IsAssignableFrom(Of Image)(recursos.GetObject(nombre))
        Next
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraElNombreYLaVersion()
        Using frm As New AcercaDe
            frm.Show()
            Assert.Equal("Servicios", frm.Label1.Text)
            Assert.Equal("Versión " & GetType(AcercaDe).Assembly.GetName().Version.ToString(), frm.Label2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConsultaESNMuestraDondeSeVendioElEquipo()
        Sesion.Ingresar()
        Dim equipo As Long = Proximo("CODEQUIPO", "EQUIPOSSTOCK")
        Dim venta As Long = Proximo("CODVENTA", "VENTAS")
        Dim cliente As Long = Proximo("CODCLIENTE", "CLIENTES")
        Dim vendedor As Long = Proximo("CODVENDEDOR", "VENDEDOR")
        Dim producto As Long = Proximo("CODPRODUCTO", "PRODUCTOS")
        Sql("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO, CODEMPRESA) VALUES (" & producto & ", 'ESN" & producto & "', 'RADIO', 1, 1)")
        Sql("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, CODEMPRESA) VALUES (" & equipo & ", 1)")
        Sql("INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO) VALUES (" & cliente & ", 'C" & cliente & "', 'ANA', 'ROJAS')")
        Sql("INSERT INTO VENDEDOR (CODVENDEDOR, NUMVENDEDOR, DESVENDEDOR, CODEMPRESA) VALUES (" & vendedor & ", 'V1', 'LUIS', 1)")
        Sql("INSERT INTO VENTAS (CODVENTA, NUMVENTA, FECHAVENTA, CODCLIENTE, CODSUCURSAL, CODVENDEDOR, CODEMPRESA) VALUES (" & venta & ", 4711, '2024-03-05', " & cliente & ", 1, " & vendedor & ", 1)")
        Sql("INSERT INTO VENTASSUBDETALLE (CODVENTA, CODPRODUCTO, CODEQUIPO) VALUES (" & venta & ", " & producto & ", " & equipo & ")")
        Using frm As New ConsultaESN
            frm.Show()
            frm.TextBox1.Text = CStr(equipo)
            frm.cmdConsultar.PerformClick()
            Dim tabla As DataTable = CType(frm.dgConsulta.DataSource, DataTable)
            Assert.Equal(1, tabla.Rows.Count)
            Assert.Equal("ANA ROJAS", tabla.Rows(0)("DESCLIENTE"))
            Assert.Equal("05/03/2024", tabla.Rows(0)("FECHAVENTA"))
        End Using
    End Sub

End Class

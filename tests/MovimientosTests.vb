Imports Servicios

''' <summary>
''' The movement and process screens, driven through their own handlers: each test shows the
''' form (not modal), fills its fields as a user would, runs the handler and reads back the
''' database. The question boxes that a job ends in (MsgBox, frmMensaje) are answered by a timer.
''' </summary>
<Collection("BaseDeDatos")>
Public Class MovimientosTests

    Public Sub New(bd As BaseDeDatos)
        Sesion.Ingresar()
        Preparar()
    End Sub

#Region "Ayudas"

    ' Rows the movements need: a document type with a numbering range for this workstation, a
    ' concept, a spare part with cost, a customer, a receiver and today's rates.
    Private Shared Sub Preparar()
        Dim hoy As String = Today.ToString("yyyyMMdd")
        Sql("IF NOT EXISTS (SELECT 1 FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = 90) " & _
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE, INVENTARIO, CODEMPRESA) VALUES (90, '90', 'MOVIMIENTO', 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM DETPC WHERE CODCOMPROBANTE = 90) " & _
            "INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, IP, IMPRESORA, RANGO2, ULTIMO) VALUES (1, 1, 90, @IP, '', 999, 0)", "@IP", Principal.IpMaquina)
        Sql("IF NOT EXISTS (SELECT 1 FROM DETPC WHERE CODCOMPROBANTE = 90 AND CODSUCURSAL = 90) " & _
            "INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, IP, IMPRESORA, RANGO2, ULTIMO) VALUES (1, 90, 90, @IP, '', 999, 0)", "@IP", Principal.IpMaquina)
        Sql("IF NOT EXISTS (SELECT 1 FROM CONCEPTO WHERE CODCONCEPTO = 90) " & _
            "INSERT INTO CONCEPTO (CODCONCEPTO, NUMCONCEPTO, DESCONCEPTO, CODEMPRESA) VALUES (90, '90', 'AJUSTE DE PRUEBA', 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 90) " & _
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, CONTROLASTOCK, CODEMPRESA) " & _
            "VALUES (90, 'P90', 'FILTRO DE ACEITE', 1, 0, 10, 10, 1, 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM SUCURSAL WHERE CODSUCURSAL = 90) " & _
            "INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (90, '90', 'TALLER NORTE', 1)")
        For Each p As Integer In New Integer() {92, 93}
            Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = @P) " & _
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, CONTROLASTOCK, CODEMPRESA) " & _
                "VALUES (@P, 'P' + CAST(@P AS VARCHAR(10)), 'CORREA', 1, 0, 10, 10, 1, 1, 1)", "@P", p)
        Next
        ' A spare part priced in dollars.
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 94) " & _
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, CONTROLASTOCK, CODEMPRESA) " & _
            "VALUES (94, 'P94', 'BATERIA', 2, 0, 3, 3, 1, 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM IVA WHERE CODIVA = 90) " & _
            "INSERT INTO IVA (CODIVA, NUMIVA, DESIVA, PORCENTAJEIVA, CODEMPRESA) VALUES (90, '90', 'IVA 10', 10, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 91) " & _
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, CONTROLASTOCK, CODEMPRESA) " & _
            "VALUES (91, 'P91', 'BUJIA', 1, 90, 5, 5, 1, 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 91) " & _
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL) VALUES (91, 1, 1000, 0)")
        Sql("IF NOT EXISTS (SELECT 1 FROM TIPOCLIENTE WHERE CODTIPOCLIENTE = 90) " & _
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, NUMTIPOCLIENTE, DESTIPOCLIENTE, CODEMPRESA) VALUES (90, '90', 'TALLER', 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM PRECIO WHERE CODPRODUCTO = 91) " & _
            "INSERT INTO PRECIO (CODTIPOCLIENTE, CODSUCURSAL, CODPRODUCTO, CODEMPRESA, CODMONEDA, PRECIOVENTA) VALUES (90, 1, 91, 1, 1, 8)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTTECNICO WHERE CODTECNICO = 90) " & _
            "INSERT INTO OTTECNICO (CODTECNICO, NUMTECNICO, DESTECNICO, RECEPCION, CODEMPRESA) VALUES (90, 'T90', 'MECANICO UNO', 0, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTTECNICO WHERE CODTECNICO = 91) " & _
            "INSERT INTO OTTECNICO (CODTECNICO, NUMTECNICO, DESTECNICO, RECEPCION, CODEMPRESA) VALUES (91, 'R91', 'RECEPCION UNO', 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM CLIENTES WHERE CODCLIENTE = 90) " & _
            "INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODTIPOCLIENTE, CODEMPRESA) VALUES (90, 'CL90', 'ANA', 'GOMEZ', 90, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTCABECERA WHERE CODOT = 90) " & _
            "INSERT INTO OTCABECERA (CODOT, CODSUCURSAL, CODCOMPROBANTE, CODTECNICO, CODCLIENTE, NUMOT, FECHAMOVIMIENTO, FECHAPROCESO, MARCA, MODELO, ESN, OBSERVACION, ESTADO, TOTALOT, CODEMPRESA) " & _
            "VALUES (90, 1, 90, 91, 90, 9090, GETDATE(), GETDATE(), 'NOKIA', '1100', 'E90', 'NO ENCIENDE', 0, 1000, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTCABECERA WHERE CODOT = 91) " & _
            "INSERT INTO OTCABECERA (CODOT, CODSUCURSAL, CODCOMPROBANTE, CODTECNICO, CODCLIENTE, NUMOT, FECHAMOVIMIENTO, FECHAPROCESO, MARCA, MODELO, ESN, OBSERVACION, ESTADO, TOTALOT, CODEMPRESA) " & _
            "VALUES (91, 1, 90, 91, 90, 9091, GETDATE(), GETDATE(), 'MOTOROLA', 'V3', 'E91', 'PANTALLA ROTA', 0, 0, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTCABECERA WHERE CODOT = 92) " & _
            "INSERT INTO OTCABECERA (CODOT, CODSUCURSAL, CODCOMPROBANTE, CODTECNICO, CODCLIENTE, NUMOT, FECHAMOVIMIENTO, FECHAPROCESO, MARCA, MODELO, ESN, OBSERVACION, ESTADO, TOTALOT, CODEMPRESA) " & _
            "VALUES (92, 1, 90, 91, 90, 9092, GETDATE(), GETDATE(), 'SIEMENS', 'C35', 'E92', 'NO CARGA', 0, 1000, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM OTPROBLEMASOLUCION WHERE CODOT = 92) " & _
            "INSERT INTO OTPROBLEMASOLUCION (CODDETALLE, CODOT, DESCRIPCION, PRECIO, PORCENTAJEIVA, CODMONEDA, CODEMPRESA) VALUES (1, 92, 'CAMBIO DE CONECTOR', 1000, 0, 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM CHOFERES WHERE CODCHOFER = 90) " & _
            "INSERT INTO CHOFERES (CODCHOFER, NUMCHOFER, DESCHOFER, CODEMPRESA) VALUES (90, 'C90', 'JUAN PEREZ', 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM TIPOSERVICIOS WHERE CODSERVICIO = 90) BEGIN " & _
            "INSERT INTO TIPOSERVICIOS (CODSERVICIO, NUMSERVICIO, DESSERVICIO, COSTOUNITARIO, CODEMPRESA) VALUES (90, 'S90', 'CAMBIO DE ACEITE', 30000, 1) " & _
            "INSERT INTO TIPOSERVICIOS (CODSERVICIO, NUMSERVICIO, DESSERVICIO, COSTOUNITARIO, CODEMPRESA) VALUES (91, 'S91', 'ALINEACION', 40000, 1) " & _
            "INSERT INTO MECANICO (CODMECANICO, NUMMECANICO, NOMBRE, CODEMPRESA) VALUES (90, 'M90', 'PEDRO GOMEZ', 1) END")
        Sql("IF NOT EXISTS (SELECT 1 FROM VEHICULOS WHERE CODVEHICULO = 90) " & _
            "INSERT INTO VEHICULOS (CODVEHICULO, NUMVEHICULO, DESVEHICULO, CODCHOFER, CODSUCURSAL, CODEMPRESA) VALUES (90, 'V90', 'CAMION 90', 90, 1, 1)")
        Sql("IF NOT EXISTS (SELECT 1 FROM COTIZACION WHERE FECHAMOVIMIENTO = CAST(@F AS DATETIME) AND CODMONEDA = 1) " & _
            "INSERT INTO COTIZACION (CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODEMPRESA) VALUES (1, CAST(@F AS DATETIME), 1, 1, 1)", "@F", hoy)
        Sql("IF NOT EXISTS (SELECT 1 FROM COTIZACION WHERE FECHAMOVIMIENTO = CAST(@F AS DATETIME) AND CODMONEDA = 2) " & _
            "INSERT INTO COTIZACION (CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODEMPRESA) VALUES (2, CAST(@F AS DATETIME), 40, 40, 1)", "@F", hoy)
    End Sub

    ' Runs a method or handler of the form by name (most are private).
    Friend Shared Function Llamar(ByVal f As Object, ByVal nombre As String, ByVal ParamArray args() As Object) As Object
        Dim m = f.GetType().GetMethod(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        Try
            Return m.Invoke(f, args)
        Catch ex As Reflection.TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Friend Shared Function Campo(ByVal f As Object, ByVal nombre As String) As Object
        Return f.GetType().GetField(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f)
    End Function

    ' Answers every question box (MsgBox, frmMensaje) that opens while accion runs.
    Friend Shared Sub Contestando(ByVal respuesta As DialogResult, ByVal accion As Action)
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso f.Modal Then
                                           If TypeOf f Is frmMensaje Then
                                               f.DialogResult = If(respuesta = DialogResult.Yes, DialogResult.Yes, DialogResult.No)
                                           Else
                                               f.DialogResult = respuesta
                                           End If
                                           Exit For
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
    End Sub

    ' Picks, in the search window that opens while accion runs, the row whose description holds texto.
    Friend Shared Sub Eligiendo(ByVal texto As String, ByVal accion As Action)
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is BuscadoresGrilla AndAlso f.Visible Then
                                           reloj.Stop()
                                           CType(f, BuscadoresGrilla).txtBuscar.Text = texto
                                           CType(f, BuscadoresGrilla).cmdAceptar.PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
    End Sub

    Private Shared Function Stock(ByVal producto As Long) As Decimal
        Dim v As Object = Sql("SELECT SUM(CANTIDAD) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @P AND CODSUCURSAL = 1", "@P", producto)
        Return If(IsDBNull(v), 0D, CDec(v))
    End Function

    Private Shared Function Aviso() As String
        Return Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ' The grids of the report window: one per table of the report's data.
    Friend Shared Function Grillas(ByVal control As Control) As List(Of DataGridView)
        Dim lista As New List(Of DataGridView)
        If TypeOf control Is DataGridView Then lista.Add(CType(control, DataGridView))
        For Each hijo As Control In control.Controls
            lista.AddRange(Grillas(hijo))
        Next
        Return lista
    End Function

    Private Shared Sub Validar(ByVal f As Object, ByVal caja As String)
        Llamar(f, caja & "_Validated", f, EventArgs.Empty)
    End Sub

#End Region

#Region "Ajustes"

    <Fact>
    Public Sub AjusteNuevoConUnaLineaGrabaSubeElStockYAvanzaLaNumeracion()
        Dim antes As Decimal = Stock(90)
        Dim ultimo As Decimal = CDec(Sql("SELECT ULTIMO FROM DETPC WHERE CODCOMPROBANTE = 90"))
        Using f As New Ajustes
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox3.Text = "90" : Validar(f, "TextBox3")
            f.TextBox7.Text = "90" : Validar(f, "TextBox7")
            ' On a day with no rate for its currency, or none for the day, a part priced in
            ' another currency keeps its own cost.
            Dim fecha As String = f.Fecha1.Text
            f.Fecha1.Text = "01/01/2001"
            f.TextBox9.Text = "P94" : Validar(f, "TextBox9")
            Assert.Equal(3D, CDec(f.TxtMoneda4.Text))
            f.Fecha1.Text = fecha
            Dim cotizacion As String = f.TxtMoneda1.Text
            f.TxtMoneda1.Text = "0"
            f.TextBox9.Text = "P94" : Validar(f, "TextBox9")
            Assert.Equal(3D, CDec(f.TxtMoneda4.Text))
            f.TxtMoneda1.Text = cotizacion
            f.TextBox9.Text = "P90" : Validar(f, "TextBox9")
            f.TxtMoneda3.Text = "3" : Validar(f, "TxtMoneda3")
            Llamar(f, "agregarDetalle")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.Equal("Registro grabado correctamente", Aviso())
            Dim codigo As Long = CLng(f.TextBox1.Text)
            Assert.Equal(ultimo + 1, CDec(Sql("SELECT NUMAJUSTE FROM AJUSTE WHERE CODAJUSTE = @C", "@C", codigo)))
            Assert.Equal(ultimo + 1, CDec(Sql("SELECT ULTIMO FROM DETPC WHERE CODCOMPROBANTE = 90")))
            Assert.Equal(antes + 3, Stock(90))

            ' Moved to branch 90, the adjustment gives its units back to the branch it left.
            Dim en90 As Decimal = CDec(Sql("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 90 AND CODSUCURSAL = 90"))
            Dim datos As Object = Campo(f, "sentAjustes")
            Assert.True(datos.Modificar(codigo, f.TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, 90, f.TextBox3.Tag, f.Textbox4.Text, f.Fecha1.FechaCadena,
                                        f.TxtMoneda1.TxtMonedaBase, f.TxtMoneda2.TxtMonedaBase, f.TextBox7.Tag, 1, f.TxtMoneda12.TxtMonedaBase, Campo(f, "detAjustes")))
            Assert.Equal(antes, Stock(90))
            Assert.Equal(en90 + 3, StockEn90(90))
        End Using
    End Sub

#End Region

#Region "Inventario y transferencias"

    <Fact>
    Public Sub InventarioNuevoConUnaLineaGrabaConElNumeroSiguiente()
        Dim ultimo As Decimal = CDec(Sql("SELECT ULTIMO FROM DETPC WHERE CODCOMPROBANTE = 90"))
        Using f As New Inventario
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox3.Text = "90" : Validar(f, "TextBox3")
            f.TextBox9.Text = "P90" : Validar(f, "TextBox9")
            f.TxtMoneda3.Text = "7" : Validar(f, "TxtMoneda3")
            Llamar(f, "agregarDetalle")
            ' Picked in the grid and given another spare part, the line takes that part's data.
            Picar(f, 1)
            f.TextBox9.Text = "P91" : Validar(f, "TextBox9")
            Assert.Equal("BUJIA", f.TextBox10.Text)
            Assert.Equal(5D, CDec(f.TxtMoneda4.Text))
            Llamar(f, "agregarDetalle")
            ' Saved with the line still picked.
            Picar(f, 1)
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.Equal("Registro grabado correctamente", Aviso())
            Dim codigo As Long = CLng(f.TextBox1.Text)
            Assert.Equal(ultimo + 1, CDec(Sql("SELECT NUMINVENTARIO FROM INVENTARIO WHERE CODINVENTARIO = @C", "@C", codigo)))
            Assert.Equal(7D, CDec(Sql("SELECT CANTIDAD FROM INVENTARIODETALLE WHERE CODINVENTARIO = @C", "@C", codigo)))
            Assert.Equal(91D, CDec(Sql("SELECT CODPRODUCTO FROM INVENTARIODETALLE WHERE CODINVENTARIO = @C", "@C", codigo)))
        End Using
    End Sub

    ' Loads line linea of the inventory's grid into the entry boxes, as a click on it does.
    Private Shared Sub Picar(ByVal f As Inventario, ByVal linea As Integer)
        f.GetType().GetField("Linea", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, linea)
        Llamar(f, "CargarLinea")
    End Sub

    ' Counts cantidad of producto in branch 90 in a new general or partial inventory.
    Private Shared Sub Inventariar(ByVal producto As String, ByVal cantidad As String, ByVal general As Boolean)
        Using f As New Inventario
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.TextBox3.Text = "90" : Validar(f, "TextBox3")
            f.RadioButton1.Checked = general : f.RadioButton2.Checked = Not general
            f.TextBox9.Text = producto : Validar(f, "TextBox9")
            f.TxtMoneda3.Text = cantidad : Validar(f, "TxtMoneda3")
            Llamar(f, "agregarDetalle")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.StartsWith("Registro grabado", Aviso())
        End Using
    End Sub

    Private Shared Function StockEn90(ByVal producto As Long) As Decimal
        Return CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @P AND CODSUCURSAL = 90", "@P", producto))
    End Function

    <Fact>
    Public Sub CierreDeInventarioGeneralDejaElStockContado()
        ' The part also has stock in branch 1, which the closing of branch 90 leaves out.
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 92 AND CODSUCURSAL = 1) " & _
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL) VALUES (92, 1, 50, 0)")
        Dim antes As Object = Sql("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 92 AND CODSUCURSAL = 90")
        Inventariar("P92", "11", True)
        Using f As New CierreInventarioGeneral
            f.Show()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.Fecha1.Text = Today.ToString("dd/MM/yyyy")
            Contestando(DialogResult.Yes, Sub() f.cmdCierre.PerformClick())
            Assert.Equal("Inventario General cerrado correctamente", Aviso())
        End Using
        Assert.Equal(11D, StockEn90(92))
        Assert.Equal(11D, CDec(Sql("SELECT CANTIDADENCONTRADA FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = 92 AND CODSUCURSAL = 90")))
        Assert.Equal(CDec(antes), CDec(Sql("SELECT STOCKACTUAL FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = 92 AND CODSUCURSAL = 90")))
        ' The counted line carries no last cost: the product keeps its own.
        Assert.Equal(10D, CDec(Sql("SELECT ULTIMOCOSTO FROM PRODUCTOS WHERE CODPRODUCTO = 92")))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM INVENTARIO WHERE CODSUCURSAL = 90 AND TIPOINVENTARIO = 1 AND ESTADO = 0")))
    End Sub

    <Fact>
    Public Sub CierreDeInventarioParcialDejaElStockContado()
        Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 93 AND CODSUCURSAL = 1) " & _
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL) VALUES (93, 1, 50, 0)")
        Dim antes As Object = Sql("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 93 AND CODSUCURSAL = 90")
        Inventariar("P93", "6", False)
        Using f As New CierreInventarioParcial
            f.Show()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.Fecha1.Text = Today.ToString("dd/MM/yyyy")
            Contestando(DialogResult.Yes, Sub() f.cmdCierre.PerformClick())
            Assert.Equal("Inventario Parcial cerrado correctamente", Aviso())
        End Using
        Assert.Equal(6D, StockEn90(93))
        Assert.Equal(6D, CDec(Sql("SELECT CANTIDADENCONTRADA FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = 93 AND CODSUCURSAL = 90")))
        Assert.Equal(CDec(antes), CDec(Sql("SELECT STOCKACTUAL FROM INVENTARIODIFERENCIA WHERE CODPRODUCTO = 93 AND CODSUCURSAL = 90")))
        Assert.Equal(10D, CDec(Sql("SELECT ULTIMOCOSTO FROM PRODUCTOS WHERE CODPRODUCTO = 93")))
    End Sub

    <Fact>
    Public Sub InventarioSinComprobanteNoSeGraba()
        Using f As New Inventario
            f.Show()
            f.cmdNuevo.PerformClick()
            ' On a day with no rate for its currency, or none for the day, a part priced in
            ' another currency keeps its own cost.
            f.Fecha1.Text = "01/01/2001"
            f.TextBox9.Text = "P94" : Validar(f, "TextBox9")
            Assert.Equal(3D, CDec(f.TxtMoneda4.Text))
            f.Fecha1.Text = Today.ToString("dd/MM/yyyy")
            f.TxtMoneda1.Text = "0"
            f.TextBox9.Text = "P94" : Validar(f, "TextBox9")
            Assert.Equal(3D, CDec(f.TxtMoneda4.Text))
            Dim antes As Object = Sql("SELECT COUNT(*) FROM INVENTARIO")
            f.cmdGrabar.PerformClick()
            Assert.Equal("Ingrese un comprobante", Aviso())
            Assert.Equal(antes, Sql("SELECT COUNT(*) FROM INVENTARIO"))
        End Using
    End Sub

    <Fact>
    Public Sub TransferenciaDeUnVehiculoAOtraSucursalSeGraba()
        Using f As New Transferencias
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.TextBox3.Text = "90" : Validar(f, "TextBox3")
            f.TextBox6.Text = "V99" : Validar(f, "TextBox6")
            Assert.Equal("El codigo de VEHICULO no existe", Aviso())
            Assert.Equal("", f.TextBox6.Text)
            f.TextBox6.Text = "V90" : Validar(f, "TextBox6")
            f.TextBox9.Text = "C90" : Validar(f, "TextBox9")
            f.TxtMoneda3.Text = "1500"
            Llamar(f, "agregarDetalle")
            ' The line is still picked, as a click on the grid leaves it, when the transfer is saved.
            f.GetType().GetField("Linea", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
            Llamar(f, "CargarLinea")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.StartsWith("Registro grabado", Aviso())
            Dim codigo As Long = CLng(f.TextBox8.Text)
            Assert.Equal(90D, CDec(Sql("SELECT SUCURSALDESTINO FROM TRANFERENCIA WHERE CODTRANSFERENCIA = @C", "@C", codigo)))
            Assert.Equal(90D, CDec(Sql("SELECT CODVEHICULO FROM TRANSFERENCIASDETALLETALLER WHERE CODTRANSFERENCIA = @C", "@C", codigo)))

            ' Deleted, it takes its vehicle lines along and leaves alone the stock of the spare part
            ' whose code is the vehicle's.
            Sql("IF NOT EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 90 AND CODSUCURSAL = 1) " & _
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL) VALUES (90, 1, 0, 0)")
            Dim antes As Decimal = Stock(90)
            Contestando(DialogResult.Yes, Sub() f.cmdEliminar.PerformClick())
            Assert.Equal("Registro eliminado correctamente", Aviso())
            Assert.Equal(antes, Stock(90))
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM TRANSFERENCIASDETALLETALLER WHERE CODTRANSFERENCIA = @C", "@C", codigo)))
        End Using
    End Sub

#End Region

#Region "Pedido y devolucion de materiales"

    ' Saves a materials request of quantity of P91 for the work order 9090; returns its code.
    Private Shared Function Pedir(ByVal cantidad As String) As Long
        Using f As New PedidoMateriales
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.TextBox7.Text = "T90" : Validar(f, "TextBox7")
            f.TextBox4.Text = "9090" : Validar(f, "TextBox4")
            f.TextBox6.Text = "P91" : Validar(f, "TextBox6")
            f.TxtMoneda3.Text = cantidad : Validar(f, "TxtMoneda3")
            Llamar(f, "AgregarDetalle")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.Equal("Comprobante no impreso", Aviso())
        End Using
        Return CLng(Sql("SELECT MAX(CODOTPEDIDO) FROM OTPEDIDOCABECERA"))
    End Function

    ' Brings back the document of code codigo in the screen f and saves it again unchanged.
    Private Shared Sub Regrabar(ByVal f As Form, ByVal modificar As Button, ByVal grabar As Button, ByVal codigo As Long)
        f.Show()
        f.Tag = codigo : Llamar(f, "AsignarDataBindsBuscar")
        Contestando(DialogResult.Yes, Sub() modificar.PerformClick())
        Contestando(DialogResult.No, Sub() grabar.PerformClick())
    End Sub

    <Fact>
    Public Sub PedidoDeMaterialesParaUnaOrdenGrabaYBajaElStock()
        ' The spare part also has a price for another kind of customer, stored first.
        Sql("IF NOT EXISTS (SELECT 1 FROM TIPOCLIENTE WHERE CODTIPOCLIENTE = 1) " & _
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, NUMTIPOCLIENTE, DESTIPOCLIENTE, CODEMPRESA) VALUES (1, '1', 'PUBLICO', 1)")
        Sql("DELETE FROM PRECIO WHERE CODPRODUCTO = 91 " & _
            "INSERT INTO PRECIO (CODTIPOCLIENTE, CODSUCURSAL, CODPRODUCTO, CODEMPRESA, CODMONEDA, PRECIOVENTA) VALUES (1, 1, 91, 1, 1, 99) " & _
            "INSERT INTO PRECIO (CODTIPOCLIENTE, CODSUCURSAL, CODPRODUCTO, CODEMPRESA, CODMONEDA, PRECIOVENTA) VALUES (90, 1, 91, 1, 1, 8)")
        Dim antes As Decimal = Stock(91)
        Dim codigo As Long = Pedir("4")
        Assert.Equal(90D, CDec(Sql("SELECT CODOT FROM OTPEDIDOCABECERA WHERE CODOTPEDIDO = @C", "@C", codigo)))
        Assert.Equal(4D, CDec(Sql("SELECT CANTIDAD FROM OTPEDIDODETALLE WHERE CODOTPEDIDO = @C", "@C", codigo)))
        ' The line is priced at the order's customer kind: 4 x 8.
        Assert.Equal(32D, CDec(Sql("SELECT PRECIO FROM OTPEDIDODETALLE WHERE CODOTPEDIDO = @C", "@C", codigo)))
        Assert.Equal(antes - 4, Stock(91))

        ' Brought back and saved again unchanged, the line keeps its price.
        Using f As New PedidoMateriales
            Regrabar(f, f.cmdModificar, f.cmdGrabar, codigo)
        End Using
        Assert.Equal(32D, CDec(Sql("SELECT PRECIO FROM OTPEDIDODETALLE WHERE CODOTPEDIDO = @C", "@C", codigo)))
    End Sub

    <Fact>
    Public Sub DevolucionDeParteDeUnPedidoGrabaYDevuelveElStock()
        Dim pedido As Long = Pedir("5")
        Dim numero As String = CStr(Sql("SELECT NUMOTPEDIDO FROM OTPEDIDOCABECERA WHERE CODOTPEDIDO = @C", "@C", pedido))
        Dim antes As Decimal = Stock(91)
        Using f As New DevolucionMateriales
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.TextBox4.Text = numero : Validar(f, "TextBox4")
            f.TextBox6.Text = "P91" : Validar(f, "TextBox6")
            f.TxtMoneda3.Text = "2" : Validar(f, "TxtMoneda3")
            Llamar(f, "AgregarDetalle")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.Equal("Comprobante no impreso", Aviso())
        End Using
        Dim codigo As Long = CLng(Sql("SELECT MAX(CODOTDEVOLUCION) FROM OTDEVOLUCIONCABECERA"))
        Assert.Equal(CDec(pedido), CDec(Sql("SELECT CODOTPEDIDO FROM OTDEVOLUCIONCABECERA WHERE CODOTDEVOLUCION = @C", "@C", codigo)))
        Assert.Equal(2D, CDec(Sql("SELECT CANTIDAD FROM OTDEVOLUCIONDETALLE WHERE CODOTDEVOLUCION = @C", "@C", codigo)))
        Assert.Equal(antes + 2, Stock(91))

        ' Brought back (the order now dated otherwise) and saved again unchanged, the return keeps
        ' its own date, the stock and the spare part's initial stock.
        Sql("UPDATE OTPEDIDOCABECERA SET FECHAMOV = CAST('01/01/2020' AS DATETIME) WHERE CODOTPEDIDO = @C", "@C", pedido)
        Dim fecha As Object = Sql("SELECT FECHAMOVIMIENTO FROM OTDEVOLUCIONCABECERA WHERE CODOTDEVOLUCION = @C", "@C", codigo)
        Dim inicial As Object = Sql("SELECT STOCKINICIAL FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 91 AND CODSUCURSAL = 1")
        Using f As New DevolucionMateriales
            Regrabar(f, f.cmdModificar, f.cmdGrabar, codigo)
        End Using
        Assert.Equal(fecha, Sql("SELECT FECHAMOVIMIENTO FROM OTDEVOLUCIONCABECERA WHERE CODOTDEVOLUCION = @C", "@C", codigo))
        Assert.Equal(antes + 2, Stock(91))
        Assert.Equal(inicial, Sql("SELECT STOCKINICIAL FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 91 AND CODSUCURSAL = 1"))
    End Sub

    <Fact>
    Public Sub PedidoSinOrdenNoSeGraba()
        Using f As New PedidoMateriales
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "90" : Validar(f, "TextBox2")
            f.TextBox7.Text = "T90" : Validar(f, "TextBox7")
            f.cmdGrabar.PerformClick()
            Assert.Equal("Ingrese una Orden", Aviso())
        End Using
    End Sub

#End Region

#Region "Orden de trabajo del taller"

    ' Opened by its menu item, with Numero Compra never visited: two services with a mechanic and
    ' two spare parts, one with 10 % IVA (5 -> 5,5), quantities of 1,5.
    <Fact>
    Public Sub OrdenDeTallerNuevaGrabaSusImportesYSeImprimeEnLaVentanaDeInformes()
        Principal.MDI.Show()
        Llamar(Principal.MDI, "MenuItem5_Click", Principal.MDI, EventArgs.Empty)
        Using Principal.MDI
            Dim f As OrdenTrabajoTaller = Principal.MDI.MdiChildren.OfType(Of OrdenTrabajoTaller)().Single()
            Assert.True(f.ClientRectangle.Contains(f.Panel2.Bounds) AndAlso f.ClientRectangle.Contains(f.cmdReporte.Bounds))
            Assert.False(f.cmdReporte.Bounds.IntersectsWith(f.TextBox20.Bounds))
            f.cmdNuevo.Focus() : f.cmdNuevo.PerformClick()
            f.TextBox1.Text = "OT-901" : Validar(f, "TextBox1")
            f.TextBox11.Text = "1" : Validar(f, "TextBox11")
            f.TextBox2.Text = "V90" : Validar(f, "TextBox2")
            Assert.Equal("CAMION 90", f.Label19.Text)
            f.TextBox3.Text = "12000"
            f.Fecha1.Text = Today.ToString("dd/MM/yyyy")
            f.Fecha2.Text = Today.ToString("dd/MM/yyyy")
            f.cmdmano.PerformClick()
            For Each linea In {({"S90", "1"}), ({"S91", "1,5"})}
                f.TextBox5.Text = linea(0) : Validar(f, "TextBox5")
                f.TextBox6.Text = "M90" : Validar(f, "TextBox6")
                f.TxtMoneda4.Text = linea(1) : Llamar(f, "txtmoneda4_KeyPress", f.TxtMoneda4, New KeyPressEventArgs(ChrW(13)))
            Next
            f.cmd_orden.PerformClick()
            For Each linea In {({"P90", "2"}), ({"P91", "1,5"})}
                f.TextBox12.Text = linea(0) : Validar(f, "TextBox12")
                f.TxtMoneda2.Text = linea(1) : Llamar(f, "txtmoneda2_KeyPress", f.TxtMoneda2, New KeyPressEventArgs(ChrW(13)))
            Next
            f.cmdGrabar.PerformClick()
            Assert.Equal("Registro guardado correctamente", Aviso())
            Assert.Equal("OT-901", f.TextBox1.Text)
            Assert.Equal("CAMION 90", f.Label19.Text)
            Dim c As Object = Sql("SELECT CODORDENTALLER FROM ORDENTRABAJOTALLER WHERE NUMORDENTALLER = 'OT-901'")
            Assert.Equal(90D, CDec(Sql("SELECT CODVEHICULO FROM ORDENTRABAJOTALLER WHERE CODORDENTALLER = @C", "@C", c)))
            Assert.Equal(5.5D, CDec(Sql("SELECT COSTOUNITARIO FROM ORDENTALLERPRODUCTO WHERE CODORDENTALLER = @C AND CODPRODUCTO = 91", "@C", c)))
            Assert.Equal(1.5D, CDec(Sql("SELECT TOTAL FROM ORDENTALLERPRODUCTO WHERE CODORDENTALLER = @C AND CODPRODUCTO = 91", "@C", c)))
            Assert.Equal(40000D, CDec(Sql("SELECT COSTOUNITARIO FROM ORDENTALLERSERVICIO WHERE CODORDENTALLER = @C AND CODSERVICIO = 91", "@C", c)))
            Assert.Equal(1.5D, CDec(Sql("SELECT HORASTRABAJO FROM ORDENTALLERSERVICIO WHERE CODORDENTALLER = @C AND CODSERVICIO = 91", "@C", c)))

            f.cmdReporte.PerformClick()
            Application.DoEvents()
            Dim cabecera As DataGridView = Grillas(Principal.Ver)(0)
            Assert.Equal("OT-901", cabecera.Rows(0).Cells("NUMORDENTALLER").Value)
            Assert.Equal("CAMION 90", cabecera.Rows(0).Cells("DESVEHICULO").Value)
            Principal.Ver.Close()
        End Using
    End Sub

    ' A saved order with a line, without purchase, brought back with >>: its header shows, it is
    ' modified, and a new order then lets the focus leave Numero Compra.
    <Fact>
    Public Sub OrdenDeTallerTraidaConLasFlechasMuestraSuCabeceraYSeModifica()
        Sql("DECLARE @C NUMERIC(18) SET @C = (SELECT ISNULL(MAX(CODORDENTALLER), 0) + 1 FROM ORDENTRABAJOTALLER) " & _
            "INSERT INTO ORDENTRABAJOTALLER (CODORDENTALLER, NUMORDENTALLER, CODVEHICULO, KILOMETRAJEACTUAL, FECHAENTRADA, FECHASALIDA, OBSERVACION, TOTAL, ORDEN_M, CODSUCURSAL, CODSUCURSALORIGEN, CODEMPRESA) " & _
            "VALUES (@C, 'OT-910', 90, 8000, GETDATE(), GETDATE(), 'FRENOS', 20, 0, 1, 1, 1) " & _
            "INSERT INTO ORDENTALLERPRODUCTO (CODORDENTALLER, CODPRODUCTO, COSTOUNITARIO, TOTAL) VALUES (@C, 90, 10, 2) " & _
            "INSERT INTO ORDENTALLERPRODUCTO (CODORDENTALLER, CODPRODUCTO, COSTOUNITARIO, TOTAL) VALUES (@C, 94, 3, 2)")
        Sql("DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 94")
        Using f As New OrdenTrabajoTaller
            f.Show()
            f.cmdUltimo.PerformClick()
            Assert.Equal("OT-910", f.TextBox1.Text)
            Assert.Equal("FRENOS", f.TextBox20.Text)
            f.cmdModificar.PerformClick()
            ' For maintenance, with no next service mileage.
            f.CheckBox1.Checked = True
            f.TextBox10.Text = ""
            f.cmdGrabar.PerformClick()
            Assert.Equal("Registro Modificado", Aviso())
            ' The part with no stock row in the branch gets one with the units taken out.
            Assert.Equal(-2D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 94")))
            Dim numero As String = f.TextBox1.Text
            Contestando(DialogResult.Yes, Sub() f.cmdEliminar.PerformClick())
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM AUDITORIAMOVIMIENTOS WHERE NUMERO = @N AND ELIMINAR = 1 AND INSERTAR = 0", "@N", numero)))
            f.cmdNuevo.PerformClick()
            Dim validando As New System.ComponentModel.CancelEventArgs
            Llamar(f.TextBox15, "OnValidating", validando)
            Assert.False(validando.Cancel)
        End Using
    End Sub

    <Fact>
    Public Sub OrdenDeTallerSinVehiculoNoSeGraba()
        Using f As New OrdenTrabajoTaller
            f.Show()
            ' As a click does, Nuevo takes the focus from the lines' grid of the order shown.
            f.cmdNuevo.Focus() : f.cmdNuevo.PerformClick()
            f.TextBox1.Text = "OT-902" : Validar(f, "TextBox1")
            f.cmdGrabar.PerformClick()
            Assert.Equal("Ingrese un Codigo Vehiculo", Aviso())
        End Using
    End Sub

#End Region

#Region "Procesos"

    <Fact>
    Public Sub CierreDeUnaOrdenPendienteYSuReapertura()
        Sql("INSERT INTO ORDENTRABAJOTALLER (CODORDENTALLER, NUMORDENTALLER, CODVEHICULO, FECHAENTRADA, FECHASALIDA, CODEMPRESA) " & _
            "VALUES (903, '903', 90, GETDATE(), GETDATE(), 1)")
        Using f As New AutorizacionOrdenTrabajo
            f.Show()
            f.cmdBuscar.PerformClick()
            Dim dt As DataTable = CType(Campo(f, "dtDetalle"), DataTable)
            Dim fila As Integer = dt.Rows.IndexOf(dt.Select("NUMORDENTALLER = '903'")(0))
            Dim celda As Rectangle = f.dgDetalle.GetCellBounds(fila, 0)
            Llamar(f, "dgDetalle_MouseUp", f.dgDetalle, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
            Contestando(DialogResult.Yes, Sub() f.cmdProcesar.PerformClick())
            Assert.Equal("Proceso realizado correctamente", Aviso())
        End Using
        Assert.Equal(1, CInt(Sql("SELECT REVISADO FROM ORDENTRABAJOTALLER WHERE CODORDENTALLER = 903")))
        Assert.False(IsDBNull(Sql("SELECT SALIDAREAL FROM ORDENTRABAJOTALLER WHERE CODORDENTALLER = 903")))

        Using f As New AbrirOrdenTrabajo
            f.Show()
            f.TextBox3.Text = "903" : Validar(f, "TextBox3")
            Contestando(DialogResult.Yes, Sub() f.bt_abrir.PerformClick())
            Assert.Equal("Proceso realizado correctamente", Aviso())
        End Using
        Assert.True(IsDBNull(Sql("SELECT REVISADO FROM ORDENTRABAJOTALLER WHERE CODORDENTALLER = 903")))
    End Sub

    <Fact>
    Public Sub AbrirUnaOrdenSinNumeroLoPide()
        Using f As New AbrirOrdenTrabajo
            f.Show()
            f.bt_abrir.PerformClick()
            Assert.Equal("Ingrese el Numero de la Orden de Trabajo", Aviso())
        End Using
    End Sub

    <Fact>
    Public Sub CotizacionDeUnaMonedaBuscadaSeGraba()
        Using f As New Cotizacion
            f.Show()
            Eligiendo("DOLAR", Sub() Llamar(f, "TextBox1_KeyPress", f.TextBox1, New KeyPressEventArgs("*"c)))
            Assert.Equal(2, CInt(f.TextBox1.Tag))
            Assert.Equal("DOLAR", f.Label2.Text)
            f.Fecha1.Text = "02/01/2020"
            f.TxtMoneda1.Text = "42" : f.TxtMoneda2.Text = "43"
            Dim fecha As String = f.Fecha1.FechaCadena
            Llamar(f, "AgregarCotizacion")
            Assert.Equal("Registro guardado correctamente", Aviso())

            ' Picked in the grid, the rate shows its buy and sell factors; a new sell factor is
            ' saved over it.
            Dim filas As DataTable = Campo(f, "dtCotizacion")
            f.GetType().GetField("linea", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, filas.Rows.IndexOf(filas.Select("FECHAMOVIMIENTO = '" & fecha & "'")(0)))
            f.GetType().GetField("estadoDetalle", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 2)
            Llamar(f, "CargarLineaCotizacion")
            Assert.Equal(42D, CDec(f.TxtMoneda1.Text))
            Assert.Equal(43D, CDec(f.TxtMoneda2.Text))
            f.TxtMoneda2.Text = "44"
            Llamar(f, "AgregarCotizacion")
            Assert.Equal("Registro Modificado", Aviso())
        End Using
        Assert.Equal(42D, CDec(Sql("SELECT FACTORCOBRO FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO = CAST('20200102' AS DATETIME)")))
        Assert.Equal(44D, CDec(Sql("SELECT FACTORVENTA FROM COTIZACION WHERE CODMONEDA = 2 AND FECHAMOVIMIENTO = CAST('20200102' AS DATETIME)")))
    End Sub

    <Fact>
    Public Sub CotizacionSinFactorNoSeGraba()
        Using f As New Cotizacion
            f.Show()
            f.TextBox1.Text = "2" : Validar(f, "TextBox1")
            f.Fecha1.Text = "03/01/2020"
            Llamar(f, "AgregarCotizacion")
            Assert.Equal("Ingrese un factor", Aviso())
        End Using
    End Sub

#End Region

#Region "Solucion y mano de obra de una orden"

    <Fact>
    Public Sub SolucionDeUnaOrdenBuscadaSeGrabaYSaleEnSuInforme()
        Using f As New OrdenTrabajoSolucion
            f.Show()
            Eligiendo("9091", Sub() f.cmdBuscar.PerformClick())
            Assert.Equal(91, CInt(Val(f.Tag)))
            Contestando(DialogResult.Yes, Sub() f.cmdModificar.PerformClick())
            f.TextBox6.Text = "CAMBIO DE PANTALLA"
            f.TextBox10.Text = "1" : Validar(f, "TextBox10")
            f.TextBox11.Text = "10" : Validar(f, "TextBox11")
            f.TxtMoneda1.Text = "150"
            Llamar(f, "AgregarDetalle")
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
        End Using
        Assert.Equal(150D, CDec(Sql("SELECT PRECIO FROM OTPROBLEMASOLUCION WHERE CODOT = 91")))
        Dim informe As DataSet = Principal.informe.ImpOrdenTrabajoSolucion(91)
        Assert.Equal("PANTALLA ROTA", informe.Tables("CABECERA").Rows(0)("OBSERVACION"))
        Assert.Equal("CAMBIO DE PANTALLA", informe.Tables("SOLUCION").Rows(0)("DESCRIPCION"))
    End Sub

    <Fact>
    Public Sub ManoDeObraDeUnaOrdenSeAgregaConEnterYSeGraba()
        Using f As New OrdenTrabajoManoObra
            f.Show()
            Eligiendo("9092", Sub() f.cmdBuscar.PerformClick())
            Eligiendo("MECANICO UNO", Sub() f.cmdModificar.PerformClick())
            Assert.Equal(90, CInt(Val(f.TextBox5.Tag)))
            f.Fecha3.Text = Today.ToString("dd/MM/yyyy")
            f.TxtMoneda2.Text = "2"
            f.TxtMoneda1.Text = "300"
            f.TextBox6.Text = "DESARME Y LIMPIEZA"
            Llamar(f, "TextBox6_KeyPress", f.TextBox6, New KeyPressEventArgs(ChrW(13)))
            ' A second line that takes the labour past the solution's 1000 is the only one refused.
            f.Fecha3.Text = Today.ToString("dd/MM/yyyy")
            f.TxtMoneda2.Text = "1"
            f.TxtMoneda1.Text = "800"
            f.TextBox6.Text = "PINTURA"
            Llamar(f, "TextBox6_KeyPress", f.TextBox6, New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("La mano de obra supera a la solucion propuesta", Aviso())
            Assert.Equal(1, CType(Campo(f, "dtDetalleManoObra"), DataTable).Rows.Count)
            Contestando(DialogResult.No, Sub() f.cmdGrabar.PerformClick())
            Assert.Equal("Comprobante no impreso", Aviso())
        End Using
        Assert.Equal(300D, CDec(Sql("SELECT IMPORTE FROM OTMANOOBRA WHERE CODOT = 92 AND CODTECNICO = 90")))
        Dim informe As DataSet = Principal.informe.ImpOrdenTrabajoManoObra(92)
        Assert.Equal("DESARME Y LIMPIEZA", informe.Tables("MANOOBRA").Rows(0)("DESCRIPCION"))
    End Sub

#End Region

End Class

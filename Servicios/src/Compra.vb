''' <summary>
''' Movimientos > Compras: a supplier's purchase document (branch, document type and number, date,
''' supplier, buyer, currency and rates, cost centre and expense type) with its lines of products,
''' quantities, costs and VAT, entered as Ajustes and Transferencias enter theirs. SentCompras
''' stores it and raises the branch's stock (PRODUCTOSUCURSAL) by each line's quantity; deleting
''' the purchase takes that stock back. The menu shows it with ShowDialog.
''' </summary>
Partial Public Class Compra
    Inherits System.Windows.Forms.Form

    Private sentCompras As New SentCompras.Compras

    Private Linea As Integer   'Para saber que registro seleccionar
    Private CargarDatos As Boolean = True
    Private EstadoDetalle As Integer 'Cuando es 2->edita la linea Linea. Cuando es 0 agrega

    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detCompras As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable

    ' Instalments, payments (forms, cheques, cards, credit notes), purchase orders, expenses and
    ' price percentages are not entered on this screen: SentCompras gets them empty.
    Private detPaganza As New DataTable("PAGANZA")
    Private detOrdenCompra As New DataTable("ORDENCOMPRA")
    Private detGastoCompra As New DataTable("GASTOCOMPRA")
    Private detPorcentajePrecio As New DataTable("PORCENTAJEPRECIO")
    Private detFormaPago As New DataTable("FORMAPAGO")
    Private detCheque As New DataTable("CHEQUE")
    Private detTarjeta As New DataTable("TARJETA")
    Private detNotaCredito As New DataTable("NOTACREDITO")

    Private Candecimales As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        MakeTable()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Limpiar()
        Principal.AsignarEventos(Me)
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda5.TxtMonedaDecimales = "2"
        AddHandler KeyPress, AddressOf Salir
        Nuevo()
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Close()
            End If
        End If
    End Sub

    Sub Limpiar()
        TextBox1.Text = ""
        For Each caja As TextBox In New TextBox() {TextBox2, TextBox3, TextBox5, TextBox6, TextBox7, TextBox8, TextBox11}
            caja.Text = ""
            caja.Tag = 0
        Next
        Textbox4.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        For Each etiqueta As Label In New Label() {Label1, Label20, Label14, Label7, Label29, Label17, Label21}
            etiqueta.Text = ""
        Next
        For Each importe As TxtMoneda.TxtMoneda In New TxtMoneda.TxtMoneda() {TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda12}
            importe.Text = ""
        Next
        detCompras.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        ' Clearing the caption also clears the insert/modify mode that Grabar reads from it.
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        Linea = 0
        limpiarDetalle()
        Cabecera(True)
    End Sub

    Private Sub limpiarDetalle()
        TextBox9.Text = ""
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TextBox10.Tag = 0
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' SentCompras.Modificar keeps the header, the quantities and the costs (it moves the stock by
    ''' the quantities stored before): while modifying, only each line's product and VAT change.
    ''' </summary>
    Private Sub Cabecera(ByVal editable As Boolean)
        For Each caja As TextBox In New TextBox() {TextBox2, TextBox3, Textbox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox11}
            caja.ReadOnly = Not editable
        Next
        Fecha1.Enabled = editable
        TxtMoneda1.ReadOnly = Not editable
        TxtMoneda2.ReadOnly = Not editable
        TxtMoneda3.ReadOnly = Not editable
        TxtMoneda4.ReadOnly = Not editable
        cmdQuitar.Enabled = editable
    End Sub

    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdAgregar.Visible = False
        cmdQuitar.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdAgregar.Visible = True
        cmdQuitar.Visible = True
    End Sub

    Private Sub Nuevo()
        Limpiar()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox3.Focus()
    End Sub

    Private Sub Modificar()
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            Cabecera(False)
            cmdGrabar.Text = "&Grabar Mod."
            TextBox9.Focus()
        End If
    End Sub

    Private Sub Grabar()
        If Val(TextBox2.Tag) = 0 Then
            Mensaje("Ingrese una Sucursal")
            TextBox2.Focus()
        ElseIf Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf Textbox4.Text.Trim = "" Then
            Mensaje("Ingrese el número del comprobante")
            Textbox4.Focus()
        ElseIf Val(TextBox5.Tag) = 0 Then
            Mensaje("Ingrese un Proveedor")
            TextBox5.Focus()
        ElseIf Val(TextBox6.Tag) = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf Label29.Text = "" Then
            Mensaje("Ingrese un Responsable")
            TextBox7.Focus()
        ElseIf Val(TextBox8.Tag) = 0 Then
            Mensaje("Ingrese un Centro de Costo")
            TextBox8.Focus()
        ElseIf Val(TextBox11.Tag) = 0 Then
            Mensaje("Ingrese un Tipo de Gasto")
            TextBox11.Focus()
        ElseIf detCompras.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
        ElseIf cmdGrabar.Text = "&Grabar" AndAlso funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Textbox4.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND CODPROVEEDOR = " & Val(TextBox5.Tag)) > 0 Then
            Mensaje("Número de Comprobante ya Existe.!!!")
            Textbox4.Focus()
        Else
            MakeTotales()
            ' The button caption holds the mode: "&Grabar" inserts, and any other caption modifies
            ' the record whose code is in TextBox1.
            If cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = sentCompras.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox5.Tag, TextBox3.Tag, Textbox4.Text.Trim, Fecha1.FechaCadena, _
                        TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, "0", TxtMoneda8.TxtMonedaBase, _
                        TextBox7.Text.Trim, detCompras, detPaganza, IpMaquina, TextBox11.Tag, TextBox8.Tag, 0, _
                        detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, detCheque, detTarjeta, detNotaCredito, Candecimales)
                ' Insertar returns the new CODCOMPRA; 0 means nothing was stored, so the form
                ' stays in edit mode.
                If Val(TextBox1.Text) = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Return
                End If
                Mensaje("Registro grabado correctamente")
            Else
                If Not sentCompras.Modificar(Val(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox5.Tag, TextBox3.Tag, Textbox4.Text.Trim, Fecha1.FechaCadena, _
                        TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, "0", TxtMoneda8.TxtMonedaBase, _
                        TextBox7.Text.Trim, detCompras, detPaganza, IpMaquina, TextBox11.Tag, TextBox8.Tag, 0, _
                        detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, detCheque, detTarjeta, detNotaCredito, Candecimales) Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Return
                End If
                Mensaje("Registro modificado correctamente")
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            AsignarDatos(Val(TextBox1.Text))
        End If
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada")
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        ' An empty or zero code means no record is loaded, so there is nothing to delete.
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            If sentCompras.Eliminar(Val(TextBox1.Text), detCompras, Val(TextBox2.Tag), EmpCodigo, TextBox3.Tag, UsuCodigo, TextBox6.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, Textbox4.Text.Trim) Then
                Mensaje("Registro eliminado correctamente")
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR", "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "CODCOMPRA", "RTRIM(C.NUMCOMPRA)", "Buscar Compra", "C.ESTADO IS NULL AND C.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", "", "", "", "", "", "", "")
        ' "0" means the search was closed without choosing a record.
        If Not Campo_clave_tablas = "0" Then
            AsignarDatos(Val(Campo_clave_tablas))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = sentCompras.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the purchase at the navigation position.
    ''' </summary>
    Private Sub AsignarDataBinds()
        If BindingContext(dtCodigo).Count = 0 Then
            Limpiar()
            Exit Sub
        End If
        AsignarDatos(CLng(CType(BindingContext(dtCodigo).Current, DataRowView)("CODCOMPRA")))
    End Sub

    ''' <summary>
    ''' Shows purchase codCompra: its header and its lines.
    ''' </summary>
    Public Sub AsignarDatos(ByVal codCompra As Long)
        Limpiar()
        dtDescripcion = sentCompras.DsRecorrerDescripcion(codCompra)
        If dtDescripcion.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim fila As DataRow = dtDescripcion.Rows(0)
        TextBox1.Text = CStr(fila("CODCOMPRA"))
        TextBox2.Tag = fila("CODSUCURSAL")
        TextBox2.Text = CStr(fila("NUMSUCURSAL"))
        Label1.Text = CStr(fila("DESSUCURSAL"))
        TextBox3.Tag = fila("CODCOMPROBANTE")
        TextBox3.Text = CStr(fila("NUMTIPOCOMPRO"))
        Label20.Text = CStr(fila("DESCOMPROBANTE"))
        Textbox4.Text = CStr(fila("NUMCOMPRA"))
        Fecha1.Text = CStr(fila("FECHACOMPRA"))
        TextBox5.Tag = fila("CODPROVEEDOR")
        TextBox5.Text = CStr(fila("NUMPROVEEDOR"))
        Label14.Text = CStr(fila("NOMBREPROVEEDOR"))
        TextBox6.Tag = fila("CODMONEDA")
        TextBox6.Text = CStr(fila("NUMMONEDA"))
        Label7.Text = CStr(fila("DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.TextoSQL(fila("COTIZACION1"))
        TxtMoneda2.TextoSQL(fila("COTIZACION2"))
        TextBox7.Text = CStr(fila("NUMRESPONSABLE"))
        Label29.Text = CStr(fila("DESRESPONSABLE"))
        TextBox8.Tag = fila("CODCENTRO")
        TextBox8.Text = CStr(fila("NUMCENTRO"))
        Label17.Text = CStr(fila("DESCENTRO"))
        TextBox11.Tag = fila("CODTIPOGASTODET")
        TextBox11.Text = CStr(fila("TIPOGASTODET"))
        Label21.Text = CStr(fila("DESTIPOGASTO"))
        CargarDetalle()
        TxtMoneda7.TextoSQL(fila("TOTALEXENTA"))
        TxtMoneda8.TextoSQL(fila("TOTALGRAVADA"))
        TxtMoneda9.TextoSQL(fila("TOTALIVA"))
        TxtMoneda12.TextoSQL(fila("TOTALCOMPRA"))
    End Sub

    ''' <summary>
    ''' The company's default currency (PRIORIDAD 1) and its rates on the document's date.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
        If dtMoneda.Rows.Count = 0 Then
            Mensaje("No existe moneda predeterminada")
            Exit Sub
        End If
        TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
        TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
        Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
        MonedaCotizacion()
    End Sub

    ''' <summary>
    ''' Amounts keep no decimals when the currency's DECIMALES is "0", otherwise
    ''' CANDECIMALESIMPORTE; rates follow the company's main currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = "0"
            TxtMoneda2.TxtMonedaDecimales = "0"
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = Val(CANDECIMALESIMPORTE)
        End If
        For Each importe As TxtMoneda.TxtMoneda In New TxtMoneda.TxtMoneda() {TxtMoneda4, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda12}
            importe.TxtMonedaDecimales = Candecimales
        Next
    End Sub

    Private Sub MonedaCotizacion()
        DecimalMoneda()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Dim tabla As DataTable = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena).Tables("Table")
        If tabla.Rows.Count > 0 Then
            TxtMoneda1.TextoSQL(tabla.Rows(0)("COTIZACION1VENTA"))
            TxtMoneda2.TextoSQL(tabla.Rows(0)("COTIZACION2VENTA"))
        Else
            Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
        End If
    End Sub

    ''' <summary>
    ''' The rate of currency codMoneda on the document's date; 0 when there is none.
    ''' </summary>
    Private Function CotizacionMoneda(ByVal codMoneda As Object) As Decimal
        Dim tabla As DataTable = funcion.Moneda_Cotizacion(EmpCodigo, codMoneda, Fecha1.FechaCadena).Tables("Table")
        If tabla.Rows.Count = 0 OrElse IsDBNull(tabla.Rows(0)("COTIZACION1VENTA")) Then
            Return 0
        End If
        Return CDec(tabla.Rows(0)("COTIZACION1VENTA"))
    End Function

#Region " Metodos Windows "

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregar.Click
        agregarDetalle()
    End Sub

    Private Sub cmdQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitar.Click
        EliminarDetalle()
    End Sub

#End Region

End Class

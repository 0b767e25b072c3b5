Imports System.Data.SqlClient
Imports Reportes.Imprimir
Imports System.Drawing.Printing
Imports Funcion

Partial Public Class DevolucionMateriales
    Inherits System.Windows.Forms.Form
    Dim dtDetalle As DataTable
    Dim estadoDetalle As Integer
    Dim linea As Integer
#Region " Código generado por el Diseñador de Windows Forms "


#End Region

#Region " Eventos de los controles "

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

   
    
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(Principal.EmpCodigo)))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
        If cmdGrabar.Enabled And Not TextBox2.ReadOnly Then
            If Not TextBox2.Tag = 0 Then
                Principal.nomImpresora = "" 'Se limpia la impresora para cargar la nueva, y evitar error de impresion en caso de cambio de maquina
                Try
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                        Label16.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    Else
                        Label16.Text = "" 'Cuando no existe el valor en DetPc
                    End If
                    If Not Label16.Text = "" Then
                        Label16.Text = Val(Label16.Text) + 1
                        If Val(Label16.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then Label16.Text = ""
                    End If
                Catch ex As System.Exception
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    Principal.nomImpresora = ""
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label2.Text = ""
                    Label16.Text = ""
                Finally
                    If Label16.Text = "" Then
                        Principal.Mensaje("Este comprobante no tiene un rango de número asignado")
                        Principal.nomImpresora = ""
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label2.Text = ""
                        Label16.Text = ""
                        TextBox2.Focus()
                    Else
                        If Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                            Principal.Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim PrintDocument As New PrintDocument()
                            'Damos valor a la impresora de la venta de la tabla DETPC
                            PrintDocument.PrinterSettings.PrinterName = Principal.nomImpresora
                            'validamos q sea valida
                            If Not PrintDocument.PrinterSettings.IsValid Then
                                Principal.Mensaje("La impresora especificada no es válida")
                                Principal.nomImpresora = ""
                            End If
                            PrintDocument.Dispose()
                        End If
                    End If
                End Try
            Else
                Principal.nomImpresora = ""
                Label16.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Label As New Label
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label, "CODOTPEDIDO", "OTPEDIDOCABECERA", "NUMOTPEDIDO", "NUMOTPEDIDO", CStr(Principal.EmpCodigo)))
        TextBox5.Tag = Principal.funcion.Validar_Tabla("CODOT", "OTPEDIDOCABECERA", "CODOTPEDIDO", TextBox4.Tag, Principal.EmpCodigo)
        If cmdGrabar.Enabled And Not TextBox4.Tag = 0 Then
            If Not Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", TextBox5.Tag, Principal.EmpCodigo) = "" Then
                Principal.Mensaje("La Orden está cerrada")
                TextBox4.Tag = 0
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If

            'Coloco los codigo de ordeden compra y otra, que son necesarios para actualizar el detalle del producto correspondiente al pedido
            Dim i As Integer
            If dtDetalle.Rows.Count > 0 Then
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i).Item("ESTADO") = TextBox5.Tag
                Next
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(Principal.EmpCodigo)))
        If TextBox3.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Label As New Label
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", CStr(Principal.EmpCodigo)))
        TextBox5.Text = Label.Text
        If Not TextBox6.Tag = 0 Then
            If estadoDetalle = 0 Then
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    If dtDetalle.Rows(i).Item("CODIGOBARRA") = TextBox6.Text Then
                        Principal.Mensaje("Este material ya fue ingresado...")
                        AgregarNuevoDetalle()
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Next
            Else
                For i As Integer = 0 To dtDetalle.Rows.Count - 1
                    If dtDetalle.Rows(i).Item("CODIGOBARRA") = TextBox6.Text And linea <> i Then
                        Principal.Mensaje("Este material ya fue ingresado...")
                        AgregarNuevoDetalle()
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Next
            End If

            Dim CantidadOrdenPedido As Decimal
            Dim CantidadOtDevolucion As Decimal
            Dim CantidadMaximaDevolucion As Decimal

            CantidadOrdenPedido = Principal.funcion.Descripcion_Tabla("''), (CANTIDAD", "OTPEDIDODETALLE", "CODOTPEDIDO = " & TextBox4.Tag & " AND CODPRODUCTO = " & TextBox6.Tag & " --", CStr(TextBox6.Tag), Principal.EmpCodigo)

            CantidadOtDevolucion = Principal.funcion.Descripcion_Tabla("''),ISNULL(SUM(OTDD.CANTIDAD),0", "OTDEVOLUCIONCABECERA OTDC INNER JOIN OTDEVOLUCIONDETALLE OTDD ON OTDC.CODOTDEVOLUCION = OTDD.CODOTDEVOLUCION INNER JOIN OTPEDIDOCABECERA OTPC ON OTPC.CODOTPEDIDO = OTDC.CODOTPEDIDO", "OTDC.CODOTPEDIDO = " & TextBox4.Tag & " AND OTDD.CODPRODUCTO = " & TextBox6.Tag & " --", "", Principal.EmpCodigo)

            CantidadMaximaDevolucion = CantidadOrdenPedido - CantidadOtDevolucion
            If (IsNumeric(TxtMoneda3.Text) = False) Then
                If CantidadOtDevolucion <> 0 Then
                    TxtMoneda3.TextoSQL(CantidadMaximaDevolucion)
                Else
                    TxtMoneda3.TextoSQL(CantidadOrdenPedido)
                End If
            ElseIf (CDec(TxtMoneda3.Text) = 0) Then
                If CantidadOtDevolucion <> 0 Then
                    TxtMoneda3.TextoSQL(CantidadMaximaDevolucion)
                Else
                    TxtMoneda3.TextoSQL(CantidadOrdenPedido)
                End If
            End If

            TxtMoneda4.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo)
            DecimalMonedaProducto()

            TxtMoneda4.Text = Principal.funcion.Descripcion_Tabla("''), (ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo)
            TxtMoneda5.Text = Principal.funcion.Descripcion_Tabla("''), (COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo)

            Dim codiva As Long
            codiva = Principal.funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo)
            TxtMoneda6.Text = Principal.funcion.Descripcion_Tabla("''), (PORCENTAJEIVA", "IVA", "CODIVA", codiva, Principal.EmpCodigo)

            TxtMoneda4.TextoSQL(CDec(TxtMoneda4.Text))
            TxtMoneda5.TextoSQL(CDec(TxtMoneda5.Text))
            TxtMoneda6.TextoSQL(CDec(TxtMoneda6.Text))
        Else
            TxtMoneda3.Text = ""
        End If
    End Sub

#End Region
#Region " Funciones y Subrutinas "

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If (TextBox6.Text = "") Then
            Exit Sub
        End If
        Dim CantidadOrdenPedido As Decimal
        Dim CantidadOtDevolucion As Decimal
        Dim CantidadMaximaDevolucion As Decimal
        'Extraemos Cantidad de Pedido de Orden de Pedido
        CantidadOrdenPedido = Principal.funcion.Descripcion_Tabla("''), (CANTIDAD", "OTPEDIDODETALLE", "CODOTPEDIDO = " & TextBox4.Tag & " AND CODPRODUCTO = " & TextBox6.Tag & " --", CStr(TextBox6.Tag), Principal.EmpCodigo)
        'Extraemos Cantidad de Pedido de la Orden de Devoluciones
        CantidadOtDevolucion = Principal.funcion.Descripcion_Tabla("''),ISNULL(SUM(OTDD.CANTIDAD),0", "OTDEVOLUCIONCABECERA OTDC INNER JOIN OTDEVOLUCIONDETALLE OTDD ON OTDC.CODOTDEVOLUCION = OTDD.CODOTDEVOLUCION INNER JOIN OTPEDIDOCABECERA OTPC ON OTPC.CODOTPEDIDO = OTDC.CODOTPEDIDO", "OTDC.CODOTPEDIDO = " & TextBox4.Tag & " AND OTDD.CODPRODUCTO = " & TextBox6.Tag & " --", "", Principal.EmpCodigo)
        CantidadMaximaDevolucion = CantidadOrdenPedido - CantidadOtDevolucion
        If (TxtMoneda3.Text <> "" AndAlso CDec(TxtMoneda3.Text) <> 0) Then
            If (cmdGrabar.Text = "&Grabar") Then
                If (CDec(TxtMoneda3.Text) > CantidadMaximaDevolucion) Then
                    Principal.Mensaje("La cantidad devuelta excede a la pedida")
                    agregaDetalle = False
                    Exit Sub
                Else
                    agregaDetalle = True
                End If
            End If

            If (CDec(TxtMoneda3.Text) > CantidadOrdenPedido) Then
                Principal.Mensaje("La cantidad devuelta no puede ser mayor a la pedida")
                agregaDetalle = False
                Exit Sub
            Else
                agregaDetalle = True
            End If
        Else
            Principal.Mensaje("Ingrese una cantidad")
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = "0"
        End If
    End Sub

#End Region
End Class

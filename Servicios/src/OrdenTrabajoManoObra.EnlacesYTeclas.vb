' Loads one work order's header from its description table into the form's controls, prints the
' order's report, and drives keyboard entry across the header fields. Both loaders fetch
' dtDescripcion for the order code held in the form's Tag. They bind each control to a column,
' read the two dates through Label11, and call LimpiarDatabinds before and after. They differ in
' where Tag comes from and in whether the detail grids are reloaded. The printer name found while
' loading is where ImprimirComprobante starts, and it queries again only when that name is empty.
' KeyPress handlers filter characters against StringCadena and move forward on Enter, and KeyDown
' handlers walk up and down the same chain of fields.
Imports Reportes
Imports System.Data.DataTable
Imports Datos.BD
Imports Datos.Funcion
Imports Datos.sentUsuarios
Imports Datos.SentParametros
Imports Datos.SentOrdenTrabajo
Imports Datos.sentMonedas
Imports Datos.SentPais
Imports Datos.SentPedidoMateriales
Imports Datos.SentProducto
Imports Datos.SentRangoComprobante
Imports Datos.SentRangoComprobanteDetalle
Imports Datos.SentTecnico
Imports Datos.SentTipoComprobante
Imports Datos.SentZona
Imports Datos.SentCiudad
Imports Datos.SentClientes
Imports Datos.SentDepartamento
Imports Datos.sentDevolucionMateriales
Imports Datos.sentConsultaESN
Imports Datos.SentSucursal
Imports Datos.sentCotizaciones
Imports Datos.SentTipoTransporte
Imports Datos.SentMarcas
Imports Datos.SentCargo
Imports Datos.SentChoferes
Imports Datos.SentMecanico
Imports Datos.SentTipoServicios
Imports Datos.SentVehiculos
Imports Datos.SentOrdenTrabajoTaller
Imports Datos.SentCompras
Imports Datos.SentResponsableCompra
Imports Datos.QuaneRio
Imports Datos.SentAjustes
Imports WinPopup
Imports System.Math
Partial Public Class OrdenTrabajoManoObra
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loads the order at the current position of dtCodigo. Binding the form's Tag to CODOT copies
    ''' that row's order code into Tag, and that code keys the description query. Every later step
    ''' reads Tag, so this binding has to come first.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Dim sInfoCabecera As String
        Dim sInfoCerrado As String
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODOT"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))


        ' Val gives 0 for an empty or non-numeric Tag, so no control is bound in that case and
        ' only LimpiarDatabinds runs.
        If Val(Me.Tag) <> 0 Then

            'comprobante
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' Must come after the TextBox1 and TextBox2 Tag bindings, because the DETPC filter is
            ' built from those codes. The condition ends in the IP field, so it is matched against
            ' IpMaquina, the same way DecimalMoneda passes one field and its value. The result is
            ' the printer for this branch, voucher type and machine.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMERO"))
            Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAPROCESO"))

            'tecnicos
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTECNICO"))

            'clientes
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCLIENTE"))

            'marca
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MARCA"))

            'modelo
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MODELO"))

            'esn
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESN"))
            ' The warranty flag is bound to Checked rather than Text.
            CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "GARANTIA"))

            sInfoCabecera = "Autorizado: "
            sInfoCerrado = "Cerrado: "
            ' Label11 serves as a scratch reader: binding its Tag pushes the row's authorization
            ' date into Tag so the value can be appended. The binding is cleared before Tag is
            ' reused for the closing date, because a control takes only one binding per property
            ' and adding a second one throws.
            Label11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            sInfoCabecera = sInfoCabecera & Label11.Tag
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "FECHACIERRE"))
            sInfoCerrado = sInfoCerrado & Label11.Tag
            Label11.DataBindings.Clear()
            ' The result reads "Autorizado: " plus the authorization date, six spaces, five
            ' dashes, six spaces, then "Cerrado: " plus the closing date. Label11 is left with
            ' plain text and no bindings.
            Label11.Text = sInfoCabecera & "      -----      " & sInfoCerrado

            ' When actualizaDetalle is False only the header is refreshed. When True, TxtMoneda3
            ' and TxtMoneda4 are blanked before the solution and labor detail are reloaded and
            ' MostrarDatagrid is called with 0.
            If actualizaDetalle = True Then
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                CargarDetalleSolucion()
                CargarDetalleManoObra()
                MostrarDatagrid(0)
            End If

        End If
        ' Runs again only after every value above, including the printer name and the Label11
        ' text, has been read.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same header load as AsignarDataBinds, except the order code is whatever Tag already holds
    ''' instead of the dtCodigo position. The detail is always reloaded, without blanking TxtMoneda3
    ''' and TxtMoneda4.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        Dim sInfoCabecera As String
        Dim sInfoCerrado As String

        dtDescripcion.Rows.Clear()
        ' Tag has to be set by the caller before this call; with no CODOT binding here, a stale
        ' Tag would load the previous order again.
        dtDescripcion = sentOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))


        If Val(Me.Tag) <> 0 Then

            'comprobante
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMERO"))
            Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAPROCESO"))

            'tecnicos
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESTECNICO"))

            'clientes
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCLIENTE"))

            'marca
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MARCA"))

            'modelo
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "MODELO"))

            'esn
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESN"))
            CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "GARANTIA"))

            sInfoCabecera = "Autorizado: "
            sInfoCerrado = "Cerrado: "
            Label11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            sInfoCabecera = sInfoCabecera & Label11.Tag
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "FECHACIERRE"))
            sInfoCerrado = sInfoCerrado & Label11.Tag
            Label11.DataBindings.Clear()
            Label11.Text = sInfoCabecera & "      -----      " & sInfoCerrado


            ' Unlike AsignarDataBinds this reload ignores actualizaDetalle and happens for every
            ' non-zero order.
            CargarDetalleSolucion()
            CargarDetalleManoObra()
            MostrarDatagrid(0)

        End If
        LimpiarDatabinds()
    End Sub
#Region "Imprimir"
    ''' <summary>
    ''' Asks for confirmation, makes sure a printer name exists, then sends the order report for the
    ''' code in Tag straight to that printer without a preview.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim Ok As New frmMensaje
        Ok.lblMensaje.Text = "Desea imprimir este Comprobante"
        Ok.ShowDialog()

        If Ok.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Each OK repeats the same DETPC lookup, so the loop ends only when that lookup
            ' returns a name, for example once a printer is registered for this branch, voucher
            ' type and machine, or when the user cancels.
            While nomImpresora = ""
                Principal.Mensaje("No ha seleccionado una impresora", Nothing)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                Else
                    Exit While
                End If
            End While
            ' The name can still be empty here only after Cancel was chosen in the loop.
            If nomImpresora = "" Then
                Principal.Mensaje("Comprobante no impreso", Nothing)
            Else
                Principal.Mensaje("Imprimiendo Comprobante", Nothing)
                Ver = New VerInformes

                reporte = New Reportes.impOrdenTrabajoManoObra
                Try
                    ' The report's data comes from informe.ImpOrdenTrabajoManoObra for the order
                    ' code in Tag, and it is bound before the printer name is set.
                    reporte.SetDataSource(informe.ImpOrdenTrabajoManoObra(Val(Me.Tag)))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    ' Prints one uncollated copy; a start and end page of 0 make the report engine
                    ' print every page.
                    reporte.PrintToPrinter(1, False, 0, 0)
                Finally
                    reporte.Close()
                    reporte.Dispose()
                    Ver.Dispose()
                End Try
            End If
        Else
            Principal.Mensaje("Comprobante no impreso", Nothing)
        End If
        ' The confirmation dialog is disposed on every path because a form shown with ShowDialog
        ' is not disposed when it closes.
        Ok.Dispose()

    End Sub
#End Region
    ''' <summary>
    ''' The DECIMALES value of the currency in MONEDA1 acts only as a switch. A value of 0 gives
    ''' TxtMoneda1 whole numbers, and any other value, say 2 or 3, gives it CANDECIMALESIMPORTE
    ''' decimals rather than the stored count.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim resultado As Integer
        resultado = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        If resultado = 0 Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Pattern for the filtered KeyPress handlers: InStr returns 0 when the typed character is
    ''' absent from StringCadena, so the key is marked handled and never reaches the box. Enter,
    ''' code 13, must itself be in StringCadena to reach the focus move. Here Enter is not zeroed,
    ''' so it stays unhandled after focus moves on.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then TextBox2.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same filter as TextBox1, and Enter moves on to the first date box without being marked
    ''' handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.Fecha1.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Date boxes are not filtered against StringCadena. Enter moves on, and an asterisk (code 42)
    ''' shows the control's own Mensaje text through Principal.Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then Me.Fecha2.Focus()
        If keyAscii = 42 Then Principal.Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then Me.TextBox7.Focus()
        If keyAscii = 42 Then Principal.Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' From this box on, Enter is also zeroed after the focus move, so it is marked handled and
    ''' does not reach the box that had focus.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.TextBox4.Focus()
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Unlike its neighbours this handler does not zero Enter, so Enter is left unhandled after
    ''' focus goes to TextBox3.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.TextBox8.Focus()
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.TextBox9.Focus()
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.TextBox5.Focus()
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter goes from TextBox5 to Fecha3, the last date, and is marked handled.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.Fecha3.Focus()
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' When Fecha3 is empty, Enter skips TxtMoneda2, TxtMoneda1 and TextBox6. It goes to cmdGrabar
    ''' if that button is enabled and otherwise to cmdModificar. Enter is never marked handled here.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            If Fecha3.FechaCadena = "" Then
                If cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                Else
                    cmdModificar.Focus()
                End If
            Else
                Me.TxtMoneda2.Focus()
            End If
        End If
        If keyAscii = 42 Then Principal.Mensaje(Fecha3.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Same filter; Enter moves from the first amount box to TxtMoneda1 without being marked
    ''' handled.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.TxtMoneda1.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox6, the last field, which adds the line.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Me.TextBox6.Focus()
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Last field of the Enter chain: Enter adds the line through AgregarDetalle and is marked
    ''' handled. Any character outside StringCadena is still swallowed.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                AgregarDetalle()
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The KeyDown handlers mirror the Enter chain TextBox1, TextBox2, Fecha1, Fecha2, TextBox7,
    ''' TextBox4, TextBox3, TextBox8, TextBox9, TextBox5, Fecha3, TxtMoneda2, TxtMoneda1, TextBox6.
    ''' Down goes to the next field and Up to the previous one, and both are marked handled. Up from
    ''' TextBox1 wraps to TextBox6.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The arrows move between the dates the same way as in the text boxes, whatever has been typed
    ''' into the date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up returns to Fecha2 and Down goes on to the customer box, matching the Enter order.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down always goes to TxtMoneda2, even when Fecha3 is empty, whereas Enter on an empty Fecha3
    ''' jumps to the buttons.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first amount box returns to Fecha3 and Down goes to TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down leads to TextBox6, which closes the chain that Up from TextBox1 wraps back to.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
End Class

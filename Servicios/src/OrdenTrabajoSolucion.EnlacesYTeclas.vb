' Loads one work order into the form's controls, prints it through a Crystal Reports report, and
' moves keyboard focus between the entry fields. AsignarDataBinds and AsignarDataBindsBuscar take
' the record key from the form's Tag and fetch the record into dtDescripcion through
' sentOrdenTrabajo. They then bind each control to a column, relying on each Add to push the
' current row's value at once, and call LimpiarDatabinds before and after. The printer name found
' while loading is kept in nomImpresora for ImprimirComprobante. KeyPress handlers filter keys
' against StringCadena and move focus on Enter, and KeyDown handlers move focus with the arrow
' keys in the same field order.
Imports System.Windows.Forms
Imports System.Math
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class OrdenTrabajoSolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record whose key is the CODOT of dtCodigo's current row. When actualizaDetalle is
    ''' set, it also refreshes the problem and solution details and the grid.
    ''' </summary>
    Private Sub AsignarDataBinds()
        ' para cargar un registro en los controles
        ' le pasamos el código de la tabla principal y hacemos una
        ' recorrida para recuperar todos los datos con los que luego haremos los databind
        LimpiarDatabinds()
        ' Sets the form's Tag to the CODOT of dtCodigo's current row. Every later Val(Me.Tag) in
        ' this class, including the key passed to DsRecorrerDescripcion and to the report, depends
        ' on this value.
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODOT"))

        'SEGUNDO PASO - Seteamos el DATAGRID

        dtDescripcion.Rows.Clear()

        'TERCER PASO - RECUPERAMOS LOS VALORES DE LA TABLA PRINCIPAL, PASÁNDOLE A LA FUNCIÓN LOS PARÁMETROS
        'QUE RECIBIMOS Y LAS COLUMNAS DE LA TABLA QUE NOS INTERESAN
        dtDescripcion = sentOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))

        'CUARTO PASO - VERIFICAMOS QUE DEVUELVA ALGUN DATO Y ASIGNAMOS LOS DATABINDS
        If Val(Me.Tag) <> 0 Then
            ' This block runs only for a nonzero key, and Val of an empty or non-numeric Tag gives
            ' 0. In that case the controls keep whatever they held before. Where a control needs
            ' both a hidden code and a visible number, the code goes in Tag and the number in
            ' Text.
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            ' TextBox2.Tag gets the voucher code that the printer lookup below uses as part of its
            ' filter.
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' Builds the filter from TextBox1.Tag and TextBox2.Tag, so it must run after the
            ' bindings above have filled them. IpMaquina and EmpCodigo are passed separately.
            ' ImprimirComprobante treats an empty result as "no printer chosen".
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

            ' Both date controls are bound through Text, so they show the column value as text
            ' rather than as a typed date.
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPROCESO"))

            ' The technician and the customer follow the same pattern as the branch: code in Tag,
            ' number in Text, and name in the label beside them.
            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))

            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MARCA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "ESN"))
            ' Binds Checked, so GARANTIA must hold a value that converts to Boolean.
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "GARANTIA"))

            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

            Dim nAutorizado As String = "Autorizado: "
            Dim nCerrado As String = "Cerrado: "

            ' Label11 serves as a scratch holder. Its Tag is bound to read one date column, the
            ' value is copied out, and the binding is dropped before the next column is read.
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            nAutorizado = nAutorizado & Label11.Tag
            ' Clearing here is required because adding a second binding for the same property
            ' (Tag) on one control raises an exception.
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHACIERRE"))
            nCerrado = nCerrado & Label11.Tag
            Label11.DataBindings.Clear()
            ' The label ends up showing both dates on one line, for example "Autorizado:
            ' <authorization date>      -----      Cerrado: <closing date>".
            Label11.Text = nAutorizado & "      -----      " & nCerrado

            ' The details are reloaded only when actualizaDetalle is set. TxtMoneda2 is emptied
            ' between the problem load and the solution load.
            If actualizaDetalle Then
                CargarDetalleProblema()
                TxtMoneda2.Text = ""
                CargarDetalleSolucion()
                ' Calls MostrarDatagrid(0) after both detail loads.
                MostrarDatagrid(0)
            End If
        End If

        ' Runs again after loading, as it did at the start of the method.
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Does the same as AsignarDataBinds, except that it does not rebind Me.Tag from dtCodigo, so
    ''' the caller must have already put the key in Tag. It also always reloads the details and
    ''' leaves TxtMoneda2 as it is.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        ' para cargar un registro en los controles
        ' le pasamos el código de la tabla principal y hacemos una
        ' recorrida para recuperar todos los datos con los que luego haremos los databind
        LimpiarDatabinds()

        'SEGUNDO PASO - Seteamos el DATAGRID

        dtDescripcion.Rows.Clear()

        'TERCER PASO - RECUPERAMOS LOS VALORES DE LA TABLA PRINCIPAL, PASÁNDOLE A LA FUNCIÓN LOS PARÁMETROS
        'QUE RECIBIMOS Y LAS COLUMNAS DE LA TABLA QUE NOS INTERESAN
        dtDescripcion = sentOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))

        'CUARTO PASO - VERIFICAMOS QUE DEVUELVA ALGUN DATO Y ASIGNAMOS LOS DATABINDS
        If Val(Me.Tag) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' Depends on TextBox1.Tag and TextBox2.Tag having just been set by the bindings above.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPROCESO"))

            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))

            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MARCA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "ESN"))
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "GARANTIA"))

            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

            Dim nAutorizado As String = "Autorizado: "
            Dim nCerrado As String = "Cerrado: "

            ' Uses the same scratch-Tag approach as AsignarDataBinds, clearing the binding each
            ' time before the next date column is read.
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            nAutorizado = nAutorizado & Label11.Tag
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHACIERRE"))
            nCerrado = nCerrado & Label11.Tag
            Label11.DataBindings.Clear()
            Label11.Text = nAutorizado & "      -----      " & nCerrado

            ' Unlike AsignarDataBinds, these three calls are not gated by actualizaDetalle.
            CargarDetalleProblema()
            CargarDetalleSolucion()
            MostrarDatagrid(0)
        End If

        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, makes sure a printer name is available, and sends one copy of the
    ''' current record's report to that printer. Every exit path reports the outcome through
    ''' Mensaje.
    ''' </summary>
    Private Sub ImprimirComprobante()

        Dim msms As New frmMensaje
        msms.lblMensaje.Text = "Desea imprimir este Comprobante"

        msms.ShowDialog()

        ' Only a Yes answer leads to printing. Any other dialog result goes to the "not printed"
        ' message.
        If msms.DialogResult = Windows.Forms.DialogResult.Yes Then

            'comprobar si es es necesario elegir impresora
            ' si no hay datos en la tabla DETPC entonces hay que elegir impresora
            'sino se toma el de la tabla 
            Do While nomImpresora = ""
                ' The loop runs only while no printer name is known. Each pass repeats the same
                ' lookup with the same filter, so it ends only when the lookup now returns a name
                ' or the user picks Cancel.
                Mensaje("No ha seleccionado una impresora", Nothing)
                ' Style 17 is MsgBoxStyle.OKCancel plus Critical, and a return value of 1 is
                ' MsgBoxResult.OK.
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", 17, "Impresión de Comprobante") = 1 Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                Else
                    Exit Do
                End If
            Loop

            ' Still empty here means the user cancelled the loop, so nothing is sent to the
            ' printer.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", Nothing)
            Else
                Mensaje("Imprimiendo Comprobante", Nothing)


                Ver = New VerInformes

                reporte = New Reportes.impOrdenTrabajoSolucion

                ' The report data is fetched by the same key held in the form's Tag, so it matches
                ' the record currently loaded.
                reporte.SetDataSource(informe.ImpOrdenTrabajoSolucion(Val(Me.Tag)))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' Prints one copy, not collated. Start and end pages of 0 ask the report engine
                ' for all pages.
                reporte.PrintToPrinter(1, False, 0, 0)
                ' The report is closed and disposed right after printing so the report engine
                ' releases its document.
                reporte.Close()
                reporte.Dispose()
                Ver.Dispose()
            End If

        Else
            Mensaje("Comprobante no impreso", Nothing)
        End If

        ' Forms shown with ShowDialog are not disposed when they close, so the dialog is disposed
        ' here on every path.
        msms.Dispose()

    End Sub


    ''' <summary>
    ''' Keys not found in StringCadena are cancelled through e.Handled. Enter must itself appear in
    ''' StringCadena to reach the focus move to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same filter as TextBox1, with Enter moving to the first date field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date fields skip the StringCadena filter. Enter moves to the next date, and '*' (42)
    ''' shows the control's own Mensaje text while still letting the key through.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the technician field.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Here Enter also sets KeyAscii to 0 after moving focus, so the Enter key itself is cancelled.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox4.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox3 and is not cancelled.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TextBox3, TextBox8, TextBox9 and TextBox5 each cancel Enter after passing focus down the
    ''' chain TextBox8, TextBox9, TextBox5, TextBox6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox8.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox9.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' si es [enter]
                TextBox5.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on an empty TextBox6 jumps to cmdGrabar when it is enabled, and otherwise to
    ''' cmdModificar. When TextBox6 has text, Enter continues to TextBox10. In both cases Enter is
    ''' cancelled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox6.Text = "" Then
                    If cmdGrabar.Enabled = True Then
                        cmdGrabar.Focus()
                    Else
                        cmdModificar.Focus()
                    End If
                Else
                    TextBox10.Focus()
                End If

                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the MdBuscador lookup over the MONEDA table. A nonzero Campo_clave_tablas fills
    ''' Tag with the code and Text with the number. A zero key leaves the field unchanged, and the
    ''' asterisk is always cancelled.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If

            If KeyAscii = 42 Then ' pulso asterisco
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                End If
                KeyAscii = 0 ' llego a la comparacion
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to TxtMoneda1. '*' runs the same kind of lookup over the IVA table.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If

            If KeyAscii = 42 Then ' pulso asterisco
                ' The displayed value is PORCENTAJEIVA formatted by SQL STR to width 9 with
                ' CANDECIMALESCANTIDAD decimals, and LTRIM strips the padding. For example, with 2
                ' decimals, 21 becomes "    21.00" and then "21.00".
                MdBuscador.Buscar_Tabla("IVA", "DESIVA", "CODIVA", "LTRIM(STR(PORCENTAJEIVA, 9, " & CANDECIMALESCANTIDAD & "))", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox11.Tag = MdBuscador.Campo_clave_tablas
                    TextBox11.Text = MdBuscador.Campo_numero_tablas
                End If
                KeyAscii = 0 ' llego a la comparacion
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter calls AgregarDetalle while cmdGrabar is enabled. Otherwise it only moves focus to
    ''' cmdModificar, so no detail line is added.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                'controlar si esta habilitado el boton grabar
                If cmdGrabar.Enabled = True Then
                    AgregarDetalle()
                Else
                    cmdModificar.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys walk the same order as Enter. Up from TextBox1 jumps to TxtMoneda1, and
    ''' e.Handled stops the arrow's default action in the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub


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

    ''' <summary>
    ''' The date fields take part in the same arrow-key chain, between TextBox2 and TextBox7.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The arrow-key chain continues through the technician, customer and device fields in the
    ''' order TextBox7, TextBox4, TextBox3, TextBox8, TextBox9.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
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
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to TextBox6, matching the Enter order.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox6 goes back to TextBox1 rather than to TextBox10 as Enter does. This closes
    ''' the arrow-key chain into a loop with the Up jump from TextBox1.
    ''' </summary>
    Private Sub Textbox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
End Class

' Loads a stored adjustment into the header controls, sets currency decimals and exchange rates,
' asks whether to print, and moves focus between fields from the keyboard. AsignarDataBinds and
' AsignarDataBindsBuscar fetch dtDescripcion for the number in TextBox1 and bind each control to
' one of its columns. They run DecimalMoneda once the currency code is in TextBox6.Tag, then call
' LimpiarDatabinds, LimpiarDatabindsMoneda and CargarDetalle. MonedaCotizacion and
' CotizacionMonedaProducto copy rates by adding a binding and clearing it at once. The KeyPress
' handlers move on with Enter and open a Buscar_Tabla lookup on '*', reading the choice from
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
Imports Servicios.MdBuscador
Imports Servicios.WinPopup
Imports Servicios.TextConta

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

#Region " CProducto "

#End Region
#Region " Metodos Generador "

    ''' <summary>
    ''' Shows the adjustment at the current position of dtCodigo. TextBox1 is bound to CODAJUSTE
    ''' first, so its Text holds the current code before Val turns it into the key for
    ''' DsRecorrerDescripcion. Val gives 0 for empty or non-numeric text: "15" gives 15 and "" gives
    ''' 0.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODAJUSTE"))

        ' Rows are cleared on the old table before dtDescripcion is replaced by the freshly
        ' fetched one, and every binding below reads from the new table.
        dtDescripcion.Rows.Clear()

        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text))

        ' Each lookup field gets two bindings. Text shows the user-facing number column and Tag
        ' holds the matching code column. The Tag is what later queries read, such as
        ' DecimalMoneda and ImprimirComprobante.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCONCEPTO"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        ' DecimalMoneda reads TextBox6.Tag, so it must run after the CODMONEDA binding above. It
        ' must also run before the rate boxes are bound, so the rates arrive with the decimals
        ' chosen for this currency.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

        ' TIPOAJUSTE drives RadioButton1.Checked. When that is false, the second option is checked
        ' by hand, so one of the pair always shows as selected.
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "TIPOAJUSTE"))
        If RadioButton1.Checked = False Then
            RadioButton2.Checked = True
        End If

        ' LimpiarDatabinds and LimpiarDatabindsMoneda run again only after every binding above has
        ' pushed the current row into its control. The TextoSQL calls below then work from the
        ' Text left in the boxes.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextoSQL gets each box's own Text after the binding pass. This includes TxtMoneda12,
        ' which no binding in this method touches.
        TxtMoneda1.TextoSQL(CType(TxtMoneda1, TextBox).Text)
        TxtMoneda2.TextoSQL(CType(TxtMoneda2, TextBox).Text)
        TxtMoneda12.TextoSQL(CType(TxtMoneda12, TextBox).Text)

        ' CargarDetalle runs last, after the header values and decimals are in place.
        CargarDetalle()

        ' Both type options are locked once an adjustment is loaded, so the type read from
        ' TIPOAJUSTE cannot be switched here.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    ''' <summary>
    ''' Same steps as AsignarDataBinds, except that TextBox1 is not bound to dtCodigo. The key is
    ''' whatever TextBox1.Text already holds, so the caller must put the searched code there first;
    ''' empty or non-numeric text becomes key 0 through Val.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()

        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text))

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCONCEPTO"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "TIPOAJUSTE"))
        If RadioButton1.Checked = False Then
            RadioButton2.Checked = True
        End If

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(CType(TxtMoneda1, TextBox).Text)
        TxtMoneda2.TextoSQL(CType(TxtMoneda2, TextBox).Text)
        TxtMoneda12.TextoSQL(CType(TxtMoneda12, TextBox).Text)

        CargarDetalle()

        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

    End Sub

    ''' <summary>
    ''' Asks once whether to print. On Yes, it loops until nomImpresora holds a printer that
    ''' PrinterSettings reports as valid, or the user cancels. If nomImpresora is already set on
    ''' entry, the loop is skipped and the printing message shows at once.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The printer name comes from the DETPC table for this branch (TextBox2.Tag),
                    ' voucher type (TextBox3.Tag) and machine. The condition text ends with "AND
                    ' IP", and IpMaquina fills the value slot that holds the CODMONEDA code in
                    ' DecimalMoneda's call.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CType(TextBox2, TextBox).Tag & " AND CODCOMPROBANTE = " & CType(TextBox3, TextBox).Tag & " AND IP", IpMaquina, EmpCodigo)
                    'Control para saber si existe o no la impresora seleccionada
                    Dim PrintDoc As New System.Drawing.Printing.PrintDocument()
                    PrintDoc.PrinterSettings.PrinterName = nomImpresora
                    ' An unknown printer name makes IsValid false. Resetting nomImpresora to empty
                    ' keeps the While condition true, so the user is asked again.
                    If PrintDoc.PrinterSettings.IsValid = False Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    ' The PrintDocument serves only this check and is disposed on every pass.
                    PrintDoc.Dispose()
                Else
                    ' Cancel leaves nomImpresora empty, which the check below reports as not
                    ' printed.
                    Exit While
                End If
            End While
            ' The outcome message depends only on whether a printer name survived the loop.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo comprobante")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the currency fields from row 0 of the table Predeterminado returns for MONEDA, with
    ''' PRIORIDAD passed as its last argument. It then loads that currency's rates through
    ''' MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' With no rows, Rows(0) throws. The Catch then reports the missing default currency
            ' and calls Cancelar.
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada")
            Cancelar()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Sets decimals in two groups. The rate boxes TxtMoneda1 and TxtMoneda2 follow the
    ''' company-wide DecimalPrincipal flag. The amount boxes TxtMoneda4, TxtMoneda6 and TxtMoneda12
    ''' follow the DECIMALES column of the currency whose code is in TextBox6.Tag, so that Tag must
    ''' be set first.
    ''' </summary>
    Private Sub DecimalMoneda()
        'DECIMALES PARA LAS COTIZACION**************************************************************
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = "0"
            TxtMoneda2.TxtMonedaDecimales = "0"
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        'Decimales para importes
        If (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CType(TextBox6, TextBox).Tag, EmpCodigo)) = "0" Then
            ' Example: a currency whose DECIMALES is "0" gives Candecimales 0 and whole-number
            ' amounts, while any other value gives CANDECIMALESIMPORTE. Candecimales is
            ' form-level, so it keeps this result after the method returns.
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Loads the selling rates for the currency in TextBox6.Tag on the date in Fecha1.
    ''' DecimalMoneda runs first so the rate boxes have their decimals before receiving values.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dsMoneda_cotizacion As New DataSet
            DecimalMoneda()
            dsMoneda_cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6, TextBox).Tag, Fecha1.FechaCadena)
            CType(TxtMoneda1, TextBox).DataBindings.Clear()
            CType(TxtMoneda2, TextBox).DataBindings.Clear()
            ' Adding the binding pushes the first row's Cotizacion1venta and Cotizacion2venta into
            ' the boxes. The Clear right after removes the link while the copied Text stays, so
            ' later edits are not written back to the DataSet.
            CType(TxtMoneda1, TextBox).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda_cotizacion, "Table.Cotizacion1venta"))
            CType(TxtMoneda2, TextBox).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda_cotizacion, "Table.Cotizacion2venta"))
            CType(TxtMoneda1, TextBox).DataBindings.Clear()
            CType(TxtMoneda2, TextBox).DataBindings.Clear()

            TxtMoneda1.TextoSQL(CType(TxtMoneda1, TextBox).Text)
            TxtMoneda2.TextoSQL(CType(TxtMoneda2, TextBox).Text)

        Catch
            ' Any failure in the lookup or binding, such as a missing row or column, leaves both
            ' rates as "0".
            CType(TxtMoneda1, TextBox).DataBindings.Clear()
            CType(TxtMoneda2, TextBox).DataBindings.Clear()
            CType(TxtMoneda1, TextBox).Text = "0"
            CType(TxtMoneda2, TextBox).Text = "0"
        Finally
            ' Runs on success and failure alike. Either rate equal to "0", whether set by the
            ' Catch or stored as zero, triggers the warning. For example, a failed lookup shows
            ' the message naming the Fecha1 date.
            If CType(TxtMoneda1, TextBox).Text = "0" Or CType(TxtMoneda2, TextBox).Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same copy-by-binding step as MonedaCotizacion, but for the currency in TextBox10.Tag, and
    ''' only the first rate, into TxtMoneda15. It has no Try, so a failed lookup raises to the
    ''' caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dsCotizacionMoneda As New DataSet

        dsCotizacionMoneda = funcion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10, TextBox).Tag, Fecha1.FechaCadena)

        'COTIZACION DE LAS MONEDAS
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCotizacionMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(CType(TxtMoneda15, TextBox).Text)
    End Sub

    ''' <summary>
    ''' Public, unlike the other helpers here. It sets TxtMoneda15, TxtMoneda18 and TxtMoneda19 to
    ''' CANDECIMALESIMPORTE when the DECIMALES lookup for the currency in TextBox10.Tag compares
    ''' equal to True, and to 0 otherwise.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        'Decimales para importes
        If (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CType(TextBox10, TextBox).Tag, EmpCodigo)) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = "0"
            TxtMoneda18.TxtMonedaDecimales = "0"
            TxtMoneda19.TxtMonedaDecimales = "0"
        End If
    End Sub
#End Region

#Region " Metodos Windows "

    ''' <summary>
    ''' Each toolbar button only calls the form method of the same name, so behavior changes belong
    ''' in those methods.
    ''' </summary>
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

#End Region

    ''' <summary>
    ''' Sets the "linea" marker in txtFocus before focusing it, the same two steps Enter performs in
    ''' TxtMoneda4 and TxtMoneda6. The click and the key therefore reach txtFocus in the same state.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 swap as a hover pair. Moving over Borrar1 shows Borrar2, which carries
    ''' the click handler, and leaving Borrar2 restores Borrar1.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for Volcar1 and Volcar2, where Volcar2 is the one whose click is handled.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


    ''' <summary>
    ''' Enter (character 13, the value of Keys.Enter) moves to txtFocus without setting the "linea"
    ''' marker. '*' (code 42) opens the concept lookup. A Campo_clave_tablas of "0" counts as no
    ''' choice, leaving the fields as they were. Handled keeps the '*' out of the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            txtFocus.Focus()
        End If
        If intKeyAscii = 42 Then
            Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A key character of code 0 is swallowed too, here and in every KeyPress handler below.
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox3. '*' opens the branch lookup titled "Buscar Sucursal" and copies
    ''' code into Tag, number into Text and name into Label1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox3.Focus()
        End If
        If intKeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the voucher type: Enter goes to Fecha1, and '*' fills TextBox3 and Label20.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            Fecha1.Focus()
        End If
        If intKeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date field has no lookup. Enter continues the header chain TextBox2, TextBox3, Fecha1,
    ''' TextBox7.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox7.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The product lookup opens only while cmdGrabar is enabled, but '*' is swallowed in every
    ''' case. The lookup filters on PRODUCTOACTIVO and CODEMPRESA and adds the CODIGOORIGINAL and
    ''' formatted FECHAINGRESO columns. The key is tested with CDbl, so "0" means no choice. The
    ''' description goes into TextBox10 rather than a label.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 42 Then
            If (cmdGrabar.Enabled = True) Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Not CDbl(Campo_clave_tablas) = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        ' Enter jumps to TxtMoneda3 from here and from TextBox10 alike.
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda4.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter ends a detail line. It sets the "linea" marker in txtFocus and focuses it, as Enter in
    ''' TxtMoneda6 and a click on Volcar2 also do.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = System.Windows.Forms.Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If intKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys follow the Enter order of the header: Up goes back one field and Down forward
    ''' one.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In the detail area, Up leaves for TextBox7, the last header field, and Down continues to
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps from TxtMoneda4 back to TextBox9, so TextBox9, TxtMoneda3 and TxtMoneda4 form a
    ''' loop under the arrow keys.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda6 sits outside that loop. Up goes to TxtMoneda4 and Down back to TextBox9, but no
    ''' handler in this class moves focus into TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the header for txtFocus without the "linea" marker, the same as Enter in
    ''' TextBox7.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up wraps from the first header field to TextBox7, the last one. Down from TextBox7 goes to
    ''' txtFocus instead of back to TextBox2, so the wrap works in one direction only.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

End Class

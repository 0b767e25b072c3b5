' Drives a materials-order form: record navigation, a pedido search, currency defaults and
' exchange rates, printing, and keyboard entry for the header fields. Navigation and search both
' end in a load that fills the header controls from dtDescripcion through temporary data bindings.
' The load then removes those bindings, and the controls keep the copied values. The load relies
' on shared form state: Me.Tag holds the current pedido key, TextBox3.Tag the currency key,
' nomImpresora the printer and canDecimales the amount precision. The KeyPress handlers filter
' keys through StringCadena and chain Enter from field to field. They use "*" to open lookups that
' report back through Campo_clave_tablas and related values.
Partial Public Class PedidoMateriales
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "Metodos Private"
    ''' <summary>
    ''' Runs VerificarDatos, steps back one row on the dtCodigo binding and reloads. At the first
    ''' row the CurrencyManager clamps the position to 0, so the same record reloads.
    ''' </summary>
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Works like Anterior one row forward. Past the last row the position stays at Count - 1.
    ''' </summary>
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Jumps to position Count - 1; with 5 rows the position becomes 4.
    ''' </summary>
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count() - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the pedido search over the order header joined with voucher type, branch, work order
    ''' and technician. Each entry shows "number / voucher" and the date in dd/mm/yyyy (SQL Server
    ''' style 103).
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("OTPEDIDOCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTCABECERA OTC ON OT.CODOT = OTC.CODOT " & _
        "INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOTPEDIDO AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", _
        "CODOTPEDIDO", "CONVERT(VARCHAR(10), OT.FECHAMOV, 103)", "Buscar Pedido", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTC.NUMOT", "Orden Nº", _
        "T.DESTECNICO", "Técnico", "", "", "")
        ' A nonzero Campo_clave_tablas means a pedido was picked. Its key becomes Me.Tag and the
        ' search load reads it directly. The dtCodigo position is not moved, so a later Anterior
        ' or Siguiente steps from the old row.
        If Campo_clave_tablas <> 0 Then
            Me.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar()
        End If
    End Sub

    ''' <summary>
    ''' Fills the currency field from the first row Predeterminado returns for MONEDA with
    ''' PRIORIDAD, then sets decimals and loads that currency's rate.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dtPredeterminado As New DataTable
            dtPredeterminado = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            ' A failure here, such as no rows, lands in the empty Catch and skips DecimalMoneda
            ' and MonedaCotizacion. TextBox3.Tag must be set before both because they read it.
            Me.TextBox3.Tag = dtPredeterminado.Rows(0).Item("CODMONEDA")
            Me.TextBox3.Text = dtPredeterminado.Rows(0).Item("NUMMONEDA")
            Me.Label7.Text = dtPredeterminado.Rows(0).Item("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            ' Finally runs whether or not the lookup failed, so an empty currency number always
            ' ends in this message.
            If Me.TextBox3.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the two sale rates from the first row returned for the currency in TextBox3.Tag at the
    ''' date in Fecha1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtPredeterminado As New DataTable
            dtPredeterminado = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox3.Tag, Me.Fecha1.FechaCadena).Tables("Table")

            Me.TxtMoneda1.TextoSQL(dtPredeterminado.Rows(0).Item("COTIZACION1VENTA"))
            Me.TxtMoneda2.TextoSQL(dtPredeterminado.Rows(0).Item("COTIZACION2VENTA"))

        Catch ex As Exception
            ' On any failure both rate boxes are emptied, so the check below reports the rate as
            ' missing.
            Me.TxtMoneda1.Text = ""
            Me.TxtMoneda2.Text = ""
        Finally
            ' OrElse keeps the numeric comparison with 0 from running on an empty text. A rate of
            ' 0 also counts as missing.
            If Me.TxtMoneda1.Text = "" OrElse Me.TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Me.Fecha1.FechaCadena() + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets precision in two places. The rate boxes follow the company-wide DecimalPrincipal
    ''' setting, while canDecimales follows the selected currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = CStr(0)
            Me.TxtMoneda2.TxtMonedaDecimales = CStr(0)
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If

        ' Reads DECIMALES for the currency in TextBox3.Tag. With CANDECIMALESIMPORTE "2", a
        ' currency with DECIMALES "0" gives canDecimales 0, and any other value gives 2.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox3.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If


    End Sub

    ''' <summary>
    ''' Applies the same per-currency rule to TxtMoneda4 and TxtMoneda5, using the key in
    ''' TxtMoneda4.Tag. Unlike DecimalMoneda, it ignores the company setting.
    ''' </summary>
    Private Sub DecimalMonedaProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TxtMoneda4.Tag, EmpCodigo) = "0" Then
            Me.TxtMoneda4.TxtMonedaDecimales = CStr(0)
            Me.TxtMoneda5.TxtMonedaDecimales = CStr(0)
        Else
            Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Removes the bindings the load methods add, on the form and on each bound control. Values
    ''' already pushed into Text and Tag stay in place.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.Label2.DataBindings.Clear()
        Me.Label13.DataBindings.Clear()
        Me.Label15.DataBindings.Clear()
        Me.Label16.DataBindings.Clear()
        Me.Label7.DataBindings.Clear()
        Me.Fecha1.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the header of the row at the current dtCodigo position.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()

        'Body
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODOTPEDIDO"))

        ' The form Tag binding just added copies CODOTPEDIDO of the current row into Me.Tag, which
        ' keys the lookup below.
        dtDescripcion.Rows.Clear()
        ' dtDescripcion is replaced by the result for that key. Val turns an empty Tag into 0.
        dtDescripcion = sentPedidoMateriales.DsRecorrerDescripcion(Val(Me.Tag))

        ' With key 0, for example when dtCodigo is empty, nothing is bound and the controls keep
        ' what they showed before.
        If Val(Me.Tag) <> 0 Then

            'Cabezal
            Me.TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Me.Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' Must follow the TextBox1 and TextBox2 bindings, because the printer lookup by
            ' branch, voucher type and machine IP reads the Tags they just filled.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox2.Tag & " AND IP", _
                                                     IpMaquina, EmpCodigo)


            Me.Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Me.Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))

            Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODOT"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMOT"))

            ' Reads ESTADO of the work order into TextBox5.Tag, so it must come after the CODOT
            ' binding on TextBox4.
            Me.TextBox5.Tag = funcion.Validar_Tabla("ESTADO", "OTCABECERA", "CODOT", Me.TextBox4.Tag, EmpCodigo)

            Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            ' Runs after the currency binding sets TextBox3.Tag and before the rate bindings, so
            ' decimals are set before the rates arrive.
            DecimalMoneda()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            ' Passes the bound rate text back through TextoSQL for each rate box.
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            ' The detail loads here only when actualizaDetalle is True.
            If actualizaDetalle = True Then
                CargarDetalle()
            End If


        End If

        ' Dropping the bindings leaves the controls holding plain copies, and the next load starts
        ' with no bindings.
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Repeats the header load for the pedido whose key Buscar placed in Me.Tag. It does not bind
    ''' Me.Tag to dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()

        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentPedidoMateriales.DsRecorrerDescripcion(Val(Me.Tag))

        If Val(Me.Tag) <> 0 Then

            Me.TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Me.Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' Needs TextBox1.Tag and TextBox2.Tag from the bindings just above.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox2.Tag & " AND IP", _
                                                    IpMaquina, EmpCodigo)


            Me.Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Me.Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))

            Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODOT"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMOT"))

            Me.TextBox5.Tag = funcion.Validar_Tabla("ESTADO", "OTCABECERA", "CODOT", Me.TextBox4.Tag, EmpCodigo)

            Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))


            ' Runs after TextBox3.Tag is bound and before the rates, as in AsignarDataBinds.
            DecimalMoneda()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            ' Unlike AsignarDataBinds, the detail loads whatever actualizaDetalle holds.
            CargarDetalle()

        End If

        LimpiarDatabinds()

    End Sub

#End Region
#Region "Metodos Private"


    ''' <summary>
    ''' Asks for confirmation, makes sure nomImpresora names a valid printer, then prints the
    ''' work-order report for the pedido in Me.Tag.
    ''' </summary>
    Private Sub ImprimirComprobante()

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir este Comprobante"
        frm.ShowDialog()

        ' Any answer other than Yes skips printing. A printer name already set before the loop is
        ' used without a validity check.
        If frm.DialogResult = DialogResult.Yes Then

            'Consulta para saber si tiene una impresora configurada
            While nomImpresora = ""
                'Imprime un mensaje que no ha seleccionado una impresora
                Mensaje("No ha seleccionado una impresora")
                'Le pide ingresar el nombre de la impresora
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OKCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = vbOK Then
                    ' On OK the printer is read again from DETPC for this branch, voucher type and
                    ' machine IP. The loop ends only when that row gives a name PrinterSettings
                    ' accepts, or the user picks Cancel.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox2.Tag & " AND IP", _
                                                                        IpMaquina, EmpCodigo)
                    Dim MyDoc As New System.Drawing.Printing.PrintDocument

                    MyDoc.PrinterSettings.PrinterName = nomImpresora

                    ' IsValid is false when the name matches no installed printer. The name is
                    ' then cleared, so the loop asks again.
                    If MyDoc.PrinterSettings.IsValid = False Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    MyDoc.Dispose()
                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")

                Ver = New VerInformes
                reporte = New Reportes.impOrdenTrabajo

                ' The report data comes from informe.ImpOrdenTrabajo for the current pedido key.
                reporte.SetDataSource(informe.ImpOrdenTrabajo(Val(Me.Tag)))

                reporte.PrintOptions.PrinterName = nomImpresora

                ' Prints one uncollated copy; start and end page 0 print all pages.
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
                Ver.Dispose()
            End If

        Else
            Mensaje("Comprobante no impreso")
        End If

        ' The confirmation dialog is disposed on every path.
        frm.Dispose()
    End Sub

#End Region

#Region " Eventos "

    ''' <summary>
    ''' Any key not in StringCadena gets IntAsci 0 and is swallowed through e.Handled. Enter and "*"
    ''' must be in StringCadena too, or they never reach their branches.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(IntAsci))) = 0 Then
            IntAsci = 0
        Else
            ' Enter moves to TextBox2, but IntAsci stays 13, so the key is not marked handled.
            If IntAsci = 13 Then
                Me.TextBox2.Focus()
            End If

            ' "*" opens the branch search only when the box is editable. A chosen branch fills the
            ' key, number and name.
            If IntAsci = 42 And Me.TextBox1.ReadOnly = False Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", _
                "", "", "", "", "", "", "")
                ' A zero from the search means nothing was chosen, and the field keeps its values.
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox1.Tag = Campo_clave_tablas
                    Me.TextBox1.Text = Campo_numero_tablas
                    Me.Label13.Text = Campo_descripcion_tablas
                End If
                IntAsci = 0
            End If

        End If
        If IntAsci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters keys the same way as TextBox1, for the voucher type. Enter moves to Fecha1 and is
    ''' passed on.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(IntAsci))) = 0 Then
            IntAsci = 0
        Else
            If IntAsci = 13 Then
                Me.Fecha1.Focus()
            End If

            ' When editable, "*" opens the voucher type search, which fills TextBox2 and Label2.
            If IntAsci = 42 And Me.TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", _
                "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label2.Text = Campo_descripcion_tablas
                End If
                IntAsci = 0
            End If
        End If
        If IntAsci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox7 and is still passed to the date control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If IntAsci = 13 Then
            Me.TextBox7.Focus()
        End If
        If IntAsci = 42 Then
            ' Fecha1 takes any other key. "*" shows the date control's own message and is not typed.
            Mensaje(Me.Fecha1.Mensaje)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Technician field. Here Enter is swallowed after focus moves to TextBox4.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(IntAsci))) = 0 Then
            IntAsci = 0
        Else
            If IntAsci = 13 Then
                Me.TextBox4.Focus()
                IntAsci = 0
            End If

            ' Opens the technician search even when the box is read-only. Its filter keeps rows
            ' with RECEPCION = 0 along with the CODEMPRESA condition.
            If IntAsci = 42 Then
                MdBuscador.Buscar_Tabla("OTTECNICO", "DESTECNICO", "CODTECNICO", "NUMTECNICO", "Buscar Técnico", "RECEPCION = 0 AND CODEMPRESA = ", "", "", "", "", _
                "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox7.Tag = Campo_clave_tablas
                    Me.TextBox7.Text = Campo_numero_tablas
                    Me.Label15.Text = Campo_descripcion_tablas
                End If
                IntAsci = 0
            End If
        End If
        If IntAsci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Work order field. Enter moves to TextBox3 and is passed on.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(IntAsci))) = 0 Then
            IntAsci = 0
        Else
            If IntAsci = 13 Then
                Me.TextBox3.Focus()
            End If
            If IntAsci = 42 Then
                MdBuscador.Buscar_Tabla("OTCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE", _
                "RTRIM(TC.NUMTIPOCOMPRO) +' - '+ CAST(NUMOT AS VARCHAR)", "CODOT", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", _
                "Buscar Orden de Trabajo", "OT.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    ' The shown number is read back from OTCABECERA.NUMOT for the chosen key
                    ' rather than taken from Campo_numero_tablas. TextBox5.Tag, the work order
                    ' state, is not refreshed here.
                    Me.TextBox4.Text = funcion.Descripcion_Tabla("NUMOT", "OTCABECERA", "CODOT", _
                    Campo_clave_tablas, EmpCodigo)
                End If
                IntAsci = 0
            End If
        End If
        If IntAsci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency field. Enter is swallowed after focus moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(IntAsci))) = 0 Then
            IntAsci = 0
        Else
            If IntAsci = 13 Then
                Me.TxtMoneda1.Focus()
                IntAsci = 0
            End If

            If IntAsci = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Picking a currency updates only its key, number and name. Decimals and rates are
                ' not recomputed here.
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox3.Tag = Campo_clave_tablas
                    Me.TextBox3.Text = Campo_numero_tablas
                    Me.Label7.Text = Campo_descripcion_tablas
                End If
                IntAsci = 0
            End If

        End If
        If IntAsci = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Has no StringCadena filter. Enter moves on to TxtMoneda2, and "*" shows Fecha1's message
    ''' without setting e.Handled, so the key still reaches the box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If IntAsci = 13 Then
            Me.TxtMoneda2.Focus()
        End If
        If IntAsci = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Works the same as TxtMoneda1, with Enter moving to TextBox6.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim IntAsci As Int16 = Asc(e.KeyChar)
        If IntAsci = 13 Then
            Me.TextBox6.Focus()
        End If
        If IntAsci = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub


#End Region

End Class

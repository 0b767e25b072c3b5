' Drives the materials-return form: it loads a saved return's header into the controls, fills in
' currency, exchange-rate and decimal settings, runs keyboard entry and lookups, and prints the
' voucher. Buscar or the record navigation puts a return key in Me.Tag, and the AsignarDataBinds
' methods read the header for that key into dtDescripcion. They bind the controls long enough to
' copy the values in, then drop the bindings. DecimalMoneda, MonedaCotizacion and the printer
' lookup read what those controls hold, so they must run after the currency, date, branch and
' voucher type are filled. Enter moves focus along a fixed chain of fields, and '*' opens a lookup
' for the field it is typed in.
Imports Fecha.Fecha
Imports TxtMoneda.TxtMoneda
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports sentDevolucionMateriales.DevolucionMateriales

Partial Public Class DevolucionMateriales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Data access object whose DsRecorrerDescripcion returns the header row for a return key.
    ''' </summary>
    Private sentDevolucionMateriales As New sentDevolucionMateriales.DevolucionMateriales
    ''' <summary>
    ''' dtCodigo supplies CODOTDEVOLUCION to Me.Tag through a binding, and dtDescripcion holds the
    ''' header row loaded for that key.
    ''' </summary>
    Private dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Decimal places for the selected currency, set only by DecimalMoneda: 0 or
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer
    Private CargarDatos As Boolean = True
    Private Color1, Color2 As String
    ''' <summary>
    ''' actualizaDetalle decides whether AsignarDataBinds also reloads the detail lines, and
    ''' agregaDetalle decides whether Enter on TxtMoneda3 adds a line.
    ''' </summary>
    Dim actualizaDetalle, agregaDetalle As Boolean


    ''' <summary>
    ''' The lookup's second argument is the text shown (return number / voucher type) and its fourth
    ''' is the formatted date, with branch, order and request numbers as extra columns. A key of 0
    ''' means nothing was chosen, so the form keeps its current record.
    ''' </summary>
    Private Sub Buscar()
        Call MdBuscador.Buscar_Tabla("OTDEVOLUCIONCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTPEDIDOCABECERA OTC ON OT.CODOTPEDIDO = OTC.CODOTPEDIDO INNER JOIN OTCABECERA OTCA ON OTC.CODOT = OTCA.CODOT ", "CAST(OT.NUMOTDEVOLUCION AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", "CODOTDEVOLUCION", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Devolucion", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTCA.NUMOT", "Orden Nº", "OTC.NUMOTPEDIDO", "Pedido Nº", "", "", "")
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            Me.Tag = MdBuscador.Campo_clave_tablas
            Call AsignarDataBindsBuscar()
        End If
    End Sub

#Region "Monedas y decimales"

    ''' <summary>
    ''' Fills the currency controls from the company's default currency and then derives decimals
    ''' and exchange rate from it, in that order, because both read TextBox3.Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtMoneda As New DataTable
            ' Only the first row is used, so the Predeterminado call with the PRIORIDAD argument
            ' decides which currency wins when several qualify.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            ' With no rows, Rows(0) throws, the empty Catch swallows it, and DecimalMoneda and
            ' MonedaCotizacion are skipped. The Finally then warns if TextBox3 is still blank.
            TextBox3.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox3.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception

        Finally
            If TextBox3.Text = "" Then Call Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub


    ''' <summary>
    ''' Loads the selling rates for the selected currency on the date in Fecha1, so changing either
    ''' one needs this to run again.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtCotizacion As New DataTable
            dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox3.Tag, Fecha1.FechaCadena).Tables("Table")

            ' TextoSQL receives the raw database value. AsignarDataBinds feeds bound text through
            ' the same entry point.
            TxtMoneda1.TextoSQL(dtCotizacion.Rows(0)("COTIZACION1VENTA"))
            TxtMoneda2.TextoSQL(dtCotizacion.Rows(0)("COTIZACION2VENTA"))
        Catch ex As Exception
            ' On any failure, such as no rate row for the date, both bases are set to zero so the
            ' Finally check below reports the missing rate.
            TxtMoneda1.TxtMonedaBase = "0"
            TxtMoneda2.TxtMonedaBase = "0"

        Finally
            ' The warning covers both an empty first rate and a rate equal to zero.
            If CType(TxtMoneda1, TxtMoneda.TxtMoneda).Text = "" OrElse CType(TxtMoneda1, TxtMoneda.TxtMoneda).Text = 0 Then
                Call Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Makes two separate decisions. The rate boxes follow the company-wide DecimalPrincipal flag,
    ''' and canDecimales follows the DECIMALES column of the currency in TextBox3.Tag.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact string "0" gives zero decimals. Any other stored value, for example "2"
        ' or "1", gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox3.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
    End Sub


    ''' <summary>
    ''' Same rule as canDecimales, applied to the product's currency held in TxtMoneda4.Tag, and it
    ''' sets both TxtMoneda4 and TxtMoneda5.
    ''' </summary>
    Private Sub DecimalMonedaProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TxtMoneda4.Tag, EmpCodigo) = "0" Then
            TxtMoneda4.TxtMonedaDecimales = 0
            TxtMoneda5.TxtMonedaDecimales = 0
        Else
            TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
#End Region

#Region "Databinding"
    ''' <summary>
    ''' Removes every binding the two AsignarDataBinds methods add. The controls keep the last
    ''' values pushed into them, so later edits no longer write back to dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        CType(TextBox1, TextBox).DataBindings.Clear()
        CType(TextBox2, TextBox).DataBindings.Clear()
        CType(TextBox4, TextBox).DataBindings.Clear()
        CType(TextBox3, TextBox).DataBindings.Clear()
        CType(TxtMoneda1, TxtMoneda.TxtMoneda).DataBindings.Clear()
        CType(TxtMoneda2, TxtMoneda.TxtMoneda).DataBindings.Clear()
        CType(Fecha1, Fecha.Fecha).DataBindings.Clear()
        CType(Label2, Label).DataBindings.Clear()
        CType(Label13, Label).DataBindings.Clear()
        CType(Label16, Label).DataBindings.Clear()
        CType(Label7, Label).DataBindings.Clear()
        Fecha1.Refresh()
    End Sub


    ''' <summary>
    ''' Used while moving through dtCodigo. Binding Me.Tag to CODOTDEVOLUCION copies the current
    ''' row's key into the form before the header is read.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODOTDEVOLUCION"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentDevolucionMateriales.DsRecorrerDescripcion(CType(Val(Me.Tag), Long))

        ' Val gives 0 for an empty or non-numeric tag. In that case nothing is bound and the
        ' controls keep whatever they showed before.
        If Val(Me.Tag) <> 0 Then
            CType(TextBox1, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            CType(TextBox1, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            CType(Label13, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

            CType(TextBox2, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            CType(TextBox2, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            CType(Label2, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))
            ' Must follow the TextBox1 and TextBox2 Tag bindings. The key-column argument carries
            ' the branch and voucher-type conditions ahead of IP, so the printer found is the one
            ' for this branch, voucher type and machine address.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            CType(Label16, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
            CType(Fecha1, Fecha.Fecha).DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))

            CType(TextBox4, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODOTPEDIDO"))
            CType(TextBox4, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMOTPEDIDO"))

            CType(TextBox3, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            CType(TextBox3, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            CType(Label7, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            ' Runs after the currency Tag is bound and before the rates are bound, so the rate
            ' boxes already have their decimal setting when the values arrive.
            DecimalMoneda()

            CType(TxtMoneda1, TxtMoneda.TxtMoneda).DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            CType(TxtMoneda2, TxtMoneda.TxtMoneda).DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            ' Each bound text is passed back through TextoSQL so the box handles it the same way
            ' it handles a rate read from the database.
            TxtMoneda1.TextoSQL(CType(TxtMoneda1, TxtMoneda.TxtMoneda).Text)
            TxtMoneda2.TextoSQL(CType(TxtMoneda2, TxtMoneda.TxtMoneda).Text)

            ' The detail lines reload only when actualizaDetalle is set, which lets a caller
            ' refresh the header alone.
            If actualizaDetalle Then Call CargarDetalle()
        End If

        ' Dropping the bindings here also unbinds Me.Tag, so the key copied in above stays fixed
        ' while the user edits.
        LimpiarDatabinds()
    End Sub


    ''' <summary>
    ''' Used after Buscar has already put the chosen key in Me.Tag, so unlike AsignarDataBinds it
    ''' binds no Tag and always reloads the detail.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentDevolucionMateriales.DsRecorrerDescripcion(Val(Me.Tag))

        If Val(Me.Tag) <> 0 Then
            CType(TextBox1, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            CType(TextBox1, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            CType(Label13, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

            CType(TextBox2, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            CType(TextBox2, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            CType(Label2, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            CType(Label16, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))

            CType(Fecha1, Fecha.Fecha).DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))

            CType(TextBox4, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODOTPEDIDO"))
            CType(TextBox4, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMOTPEDIDO"))

            ' Must follow the TextBox4 Tag binding. It stores in TextBox5.Tag the ESTADO value
            ' read from OTCABECERA, using TextBox4's tag as the CODOT key.
            CType(TextBox5, TextBox).Tag = funcion.Validar_Tabla("ESTADO", "OTCABECERA", "CODOT", CType(TextBox4, TextBox).Tag, EmpCodigo)

            CType(TextBox3, TextBox).DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            CType(TextBox3, TextBox).DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            CType(Label7, Label).DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            DecimalMoneda()

            CType(TxtMoneda1, TxtMoneda.TxtMoneda).DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            CType(TxtMoneda2, TxtMoneda.TxtMoneda).DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

            TxtMoneda1.TextoSQL(CType(TxtMoneda1, TxtMoneda.TxtMoneda).Text)
            TxtMoneda2.TextoSQL(CType(TxtMoneda2, TxtMoneda.TxtMoneda).Text)

            Call CargarDetalle()
        End If

        LimpiarDatabinds()
    End Sub
#End Region

#Region "Impresion"

    ''' <summary>
    ''' Asks for confirmation, makes sure a valid printer name is known, and then prints one copy of
    ''' the work-order report for the return in Me.Tag.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()

        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Loops until a printer name is known or the user cancels. Each OK reads DETPC again
            ' for the current branch, voucher type and IP, so a printer configured meanwhile is
            ' picked up.
            While nomImpresora = ""
                Call Principal.Mensaje("No ha seleccionado una impresora")

                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then

                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)


                    Dim pd As New PrintDocument
                    pd.PrinterSettings.PrinterName = nomImpresora
                    ' A name the system does not recognise is cleared so the loop asks again
                    ' instead of sending the job to an unknown printer.
                    If Not pd.PrinterSettings.IsValid Then
                        Call Principal.Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    pd.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Call Principal.Mensaje("Comprobante no impreso")
            Else
                Call Principal.Mensaje("Imprimiendo Comprobante")

                Ver = New VerInformes
                reporte = New Reportes.impOrdenTrabajo

                ' The report data comes from informe.ImpOrdenTrabajo for the current return key.
                reporte.SetDataSource(informe.ImpOrdenTrabajo(Val(Me.Tag)))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' One copy, not collated, and start and end pages of 0, which makes Crystal
                ' Reports print every page.
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
                Ver.Dispose()
            End If
        Else
            Call Principal.Mensaje("Comprobante no impreso")
        End If
        msg.Dispose()
    End Sub
#End Region

#Region "Teclas de acceso"

    ''' <summary>
    ''' Shared pattern for these entry boxes: any character not found in StringCadena becomes 0 and
    ''' is swallowed, so Enter only moves focus when StringCadena contains it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

            ' '*' opens the branch lookup only while the box is editable, and the '*' itself is
            ' always discarded.
            If KeyAscii = 42 And CType(TextBox1, TextBox).ReadOnly = False Then
                Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    CType(TextBox1, TextBox).Tag = MdBuscador.Campo_clave_tablas
                    CType(TextBox1, TextBox).Text = MdBuscador.Campo_numero_tablas
                    CType(Label13, Label).Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            ' Like the branch lookup, the voucher-type search is blocked when the box is
            ' read-only.
            If KeyAscii = 42 And CType(TextBox2, TextBox).ReadOnly = False Then
                Call MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    CType(TextBox2, TextBox).Tag = MdBuscador.Campo_clave_tablas
                    CType(TextBox2, TextBox).Text = MdBuscador.Campo_numero_tablas
                    CType(Label2, Label).Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the request number. '*' shows the date control's own message instead of
    ''' opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Call Principal.Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If

            ' This lookup has no ReadOnly check. Its fourth argument is a date rather than a
            ' number, so the shown number is read back separately from OTPEDIDOCABECERA by the
            ' chosen key.
            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla("OTPEDIDOCABECERA OTPC INNER JOIN TIPOCOMPROBANTE TC ON OTPC.CODCOMPROBANTE = TC.CODCOMPROBANTE", "RTRIM(TC.NUMTIPOCOMPRO) +' - '+ CAST(NUMOTPEDIDO AS VARCHAR)", "CODOTPEDIDO", "CONVERT(VARCHAR(10), OTPC.FECHAMOV, 103)", "Buscar Pedido de Materiales", "OTPC.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    CType(TextBox4, TextBox).Tag = MdBuscador.Campo_clave_tablas
                    CType(TextBox4, TextBox).Text = funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter is zeroed after the focus move so the key is also swallowed.
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                Call MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    CType(TextBox3, TextBox).Tag = MdBuscador.Campo_clave_tablas
                    CType(TextBox3, TextBox).Text = MdBuscador.Campo_numero_tablas
                    CType(Label7, Label).Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter leads from the first rate to the second, and from there to the product box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If


        If KeyAscii = 42 Then
            Call Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If


        If KeyAscii = 42 Then
            Call Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty product box ends line entry, going to cmdGrabar when saving is possible
    ''' and to cmdNuevo otherwise. A filled box goes on to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox6.Text = "" Then
                    If cmdGrabar.Enabled Then cmdGrabar.Focus() Else cmdNuevo.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                ' The material search is limited to products listed in the detail of the request
                ' chosen in TextBox4, so a request must be picked first. The requested quantity is
                ' shown as an extra column.
                Call MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN OTPEDIDODETALLE OTPD ON P.CODPRODUCTO = OTPD.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Materiales", "OTPD.CODOTPEDIDO = " & TextBox4.Tag & " AND P.CODEMPRESA =", "", "", "P.CODIGOORIGINAL", "Código Original", "OTPD.CANTIDAD", "Cantidad", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    TextBox5.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter calls the Validated handler directly, before focus leaves, so its checks run before
    ''' agregaDetalle is read to decide whether the line is added.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Call TxtMoneda3_Validated(sender, e)
            If agregaDetalle Then AgregarDetalle()
        End If


        If KeyAscii = 42 Then
            Call Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Up jumps from the first field to TxtMoneda3, the last line-entry field, and Down steps on to
    ''' the voucher type. Both keys are marked handled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus() : e.Handled = True
        End Select
    End Sub


#End Region

End Class

' Keyboard navigation and field validation for the materials order form. Up/Down arrow handlers
' link the header and detail fields into one ring, so arrows cycle through all of them. Validated
' handlers check each typed code through funcion, keep the chosen record's key in the control's
' Tag (0 when none), and show any message through Mensaje. For the product and quantity fields
' they also fill in cost, IVA and a stock check. Enter in the quantity field runs that stock check
' first, and a detail line is added only when the check leaves agregaDetalle True.
Imports System.Data
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing


Partial Public Class PedidoMateriales
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena, so such a key is discarded.
        ' This filter also applies to Enter and '*', so their branches below run only if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter on an empty product code ends entry: focus goes to the save button if saving is
        ' possible, otherwise to the new button. With a code typed, focus moves on to the quantity
        ' field.
        If KeyAscii = 13 Then
            If TextBox6.Text = "" Then
                If cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                Else

                    cmdNuevo.Focus()
                End If
            Else
                TxtMoneda3.Focus()
            End If
            ' Zeroing the key makes the check at the end mark it handled, so the Enter is not
            ' passed on to the text box.
            KeyAscii = 0
        End If
        ' '*' (ASCII 42) opens the materials search over PRODUCTOS, which also shows the original
        ' code and the entry date formatted as dd/mm/yyyy.
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Materiales", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' A key of 0 means nothing was picked, so the current code is left untouched.
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                TextBox5.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validated only fires when focus leaves the field, so Enter calls it directly first. That
    ''' makes the stock check set agregaDetalle before the line is added.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda3_Validated(sender, e)
            If agregaDetalle Then
                AgregarDetalle()
            End If

        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Arrow-key ring: TextBox1, TextBox2, Fecha1, TextBox7, TextBox4, TextBox3, TxtMoneda1,
    ''' TxtMoneda2, TextBox6, TxtMoneda3, then back to TextBox1. Each handler marks the arrow key as
    ''' handled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtMoneda3.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox1.Focus() : e.Handled = True
            Case Keys.Down : Me.Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox2.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox7.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.Fecha1.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox4.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox7.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox3.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox4.Focus() : e.Handled = True
            Case Keys.Down : Me.TxtMoneda1.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox3.Focus() : e.Handled = True
            Case Keys.Down : Me.TxtMoneda2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtMoneda1.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox6.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Textbox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtMoneda2.Focus() : e.Handled = True
            Case Keys.Down : Me.TxtMoneda3.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the quantity field wraps around to the first field, TextBox1.
    ''' </summary>
    Private Sub Txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox6.Focus() : e.Handled = True
            Case Keys.Down : Me.TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The code is looked up in SUCURSAL for the current company, and the description goes into
        ' Label13. Whatever the lookup returns is passed to Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox1(), Me.Label13(), "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox2(), Me.Label2(), "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        ' The printer and next number are resolved only while saving is possible and the field is
        ' editable. Both come from the DETPC row for this sucursal, this comprobante and this
        ' machine's IP.
        If Me.cmdGrabar.Enabled And Not Me.TextBox2.ReadOnly Then
            If Not Me.TextBox2.Tag = 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' ULTIMO is the last number used. When no value is found, the label is
                    ' blanked, which the Finally block treats as having no range.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        Me.Label16.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Me.Label16.Text = ""
                    End If

                    If Not Me.Label16.Text = "" Then
                        ' The next number is last + 1, so ULTIMO 150 gives 151. If that exceeds
                        ' RANGO2 (say 151 > 150), the range is used up and the label is cleared.
                        Me.Label16.Text = Val(Me.Label16.Text) + 1
                        If Val(Me.Label16.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Me.Label16.Text = ""
                        End If
                    End If
                    ' Exit Try still runs Finally, so the same outcome checks apply after a
                    ' successful lookup.
                    Exit Try
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    Me.TextBox2.Tag = 0
                    Me.TextBox2.Text = ""
                    Me.Label2.Text = ""
                    Me.Label16.Text = ""
                Finally
                    If Me.Label16.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        Me.TextBox2.Tag = 0
                        Me.TextBox2.Text = ""
                        Me.Label2.Text = ""
                        Me.Label16.Text = ""
                        Me.TextBox2.Focus()
                    ElseIf nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida")


                    Else

                        Dim oPrintDocument As New System.Drawing.Printing.PrintDocument()
                        ' IsValid reports whether PrinterName matches a printer installed on this
                        ' machine; if not, nomImpresora is cleared.
                        oPrintDocument.PrinterSettings.PrinterName = nomImpresora
                        If Not oPrintDocument.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida")

                            nomImpresora = ""
                        End If
                        oPrintDocument.Dispose()

                    End If

                End Try
            Else
                ' With no comprobante selected, the printer and the number are cleared.
                nomImpresora = ""
                Me.Label16.Text = ""
            End If
        End If

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Technician codes are looked up in OTTECNICO, and the number-column argument also carries
        ' a RECEPCION = 0 condition.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox7(), Me.Label15(), "CODTECNICO", "OTTECNICO", "DESTECNICO", "RECEPCION = 0 AND NUMTECNICO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The lookup needs a label, but the order's description is not shown, so a throwaway label
        ' is used.
        Dim l As New Label
        Dim I As Integer
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox4(), l, "CODOT", "OTCABECERA", "NUMOT", "NUMOT", EmpCodigo))
        If Me.cmdGrabar.Enabled And Not Me.TextBox4.Tag = 0 Then
            ' FECHACIERRE comes back as dd/mm/yyyy (style 103), or '' when null. Any non-empty
            ' value means the order is closed and is rejected.
            If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Me.TextBox4.Tag, EmpCodigo) <> "" Then
                Mensaje("Esta Orden está cerrada")
                Me.TextBox4.Tag = 0
                Me.TextBox4.Text = ""
                Me.TextBox4.Focus()
                Exit Sub
            End If

            ' The order's ESTADO is kept in TextBox5.Tag and copied into every detail row, so
            ' existing lines follow the order's state.
            Me.TextBox5.Tag = funcion.Validar_Tabla("ESTADO", "OTCABECERA", "CODOT", Me.TextBox4.Tag, EmpCodigo)
            If dtDetalle.Rows.Count > 0 Then
                For I = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(I).Item("ESTADO") = Me.TextBox5.Tag
                Next
            End If
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox3(), Me.Label7(), "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' A blank currency falls back to the default currency; otherwise the currency's decimals
        ' and exchange rate are loaded.
        If TextBox3.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim l As New Label
        Dim I As Integer
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar(), Me.TextBox6(), l, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
        ' TextBox5 gets the product description from the throwaway label.
        Me.TextBox5.Text = l.Text
        If Not Me.TextBox6.Tag = 0 Then
            precio()
            ' When estadoDetalle is 0, every row is checked for the same barcode. Otherwise row
            ' linea is skipped, so re-entering a row's own code while editing it is not a
            ' duplicate: editing row 2 with code X stored at row 2 passes, but X at row 0 fails.
            If estadoDetalle = 0 Then
                For I = 0 To dtDetalle.Rows.Count - 1
                    If dtDetalle.Rows(I).Item("CODIGOBARRA") = Me.TextBox6.Text Then
                        Mensaje("Este material ya fue ingresado...")

                        ' On a duplicate, the entry is reset through AgregarNuevoDetalle and focus
                        ' returns to the code field.
                        AgregarNuevoDetalle()

                        Me.TextBox6.Focus()
                        Exit Sub
                    End If
                Next
            Else
                For I = 0 To dtDetalle.Rows.Count - 1
                    If dtDetalle.Rows(I).Item("CODIGOBARRA") = Me.TextBox6.Text And linea <> I Then
                        Mensaje("Este material ya fue ingresado...")

                        AgregarNuevoDetalle()
                        Me.TextBox6.Focus()
                        Exit Sub
                    End If
                Next

            End If

            ' A non-numeric or zero quantity defaults to 1.
            If Not IsNumeric(Me.TxtMoneda3.Text) Then
                Me.TxtMoneda3.TextoSQL(1)
            ElseIf CDec(Me.TxtMoneda3.Text) = 0 Then
                Me.TxtMoneda3.TextoSQL(1)
            End If

            ' The product's currency goes into TxtMoneda4.Tag before DecimalMonedaProducto runs.
            Me.TxtMoneda4.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox6.Tag, EmpCodigo)
            DecimalMonedaProducto()
            ' Last cost and COSTOPP are read from PRODUCTOS. The IVA percentage comes from IVA
            ' through the product's CODIVA.
            Me.TxtMoneda4.Text = funcion.Descripcion_Tabla("''), (ULTIMOCOSTO", ("PRODUCTOS"), "CODPRODUCTO", Me.TextBox6.Tag, EmpCodigo)

            Me.TxtMoneda5.Text = funcion.Descripcion_Tabla("''), (COSTOPP", ("PRODUCTOS"), "CODPRODUCTO", Me.TextBox6.Tag, EmpCodigo)
            Dim codiva As Long

            codiva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox6.Tag, EmpCodigo)
            Me.TxtMoneda6.Text = funcion.Descripcion_Tabla("''), (PORCENTAJEIVA", "IVA", "CODIVA", codiva, EmpCodigo)
            ' The three values are set again as decimals through TextoSQL. CDec throws if a lookup
            ' returned non-numeric text.
            Me.TxtMoneda4.TextoSQL(CDec(Me.TxtMoneda4.Text))
            Me.TxtMoneda5.TextoSQL(CDec(Me.TxtMoneda5.Text))
            Me.TxtMoneda6.TextoSQL(CDec(Me.TxtMoneda6.Text))
        Else

            ' With no product, the quantity is cleared.
            Me.TxtMoneda3.Text = ""
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim existencia As Decimal
        ' With no product code, nothing is checked and agregaDetalle keeps its previous value.
        If Me.TextBox6.Text = "" Then
            Exit Sub
        End If

        Dim idx As Integer
        ' STOCKNEGATIVO 0 means stock limits are enforced; any other value skips the checks and
        ' allows the line.
        idx = funcion.Validar_Tabla("STOCKNEGATIVO", "VENTASCONFIG", "CODEMPRESA = " & CStr(EmpCodigo) & " --", EmpCodigo, EmpCodigo)

        ' existencia is CANTIDAD in PRODUCTOSUCURSAL for the selected sucursal and product.
        existencia = CDec(funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODPRODUCTO = " & Me.TextBox6.Tag & " --", Me.TextBox6.Tag, EmpCodigo))

        If idx = 0 Then
            ' Zero stock resets the entry and blocks adding. The early exit also skips the total
            ' update below.
            If existencia = 0 Then
                Mensaje("Este material no tiene existencia en esta sucursal")
                AgregarNuevoDetalle()
                Me.agregaDetalle = False
                Exit Sub
            Else
                Me.agregaDetalle = True
                If IsNumeric(Me.TxtMoneda3.Text) Then
                    ' The quantity is capped at the stock. With stock 4 and 6 typed, a message is
                    ' shown, the quantity becomes 4 and focus returns here. agregaDetalle is
                    ' False, so this Enter adds nothing; the next Enter with 4 passes.
                    If CDec(Me.TxtMoneda3.Text) > existencia Then
                        Mensaje("Sólo quedan " + existencia.ToString + " de este material en esta sucursal")
                        Me.TxtMoneda3.TextoSQL(existencia)
                        Me.TxtMoneda3.Focus()
                        Me.agregaDetalle = False
                    End If

                End If
            End If

        Else
            Me.agregaDetalle = True
        End If

        ' The total is TxtMoneda7 times the quantity, for example 12.5 × 4 = 50. CDbl throws if
        ' either field is not numeric.
        Me.TxtMoneda8.Text = CDbl(Me.TxtMoneda7.Text) * CDbl(Me.TxtMoneda3.Text)


        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)

    End Sub


End Class

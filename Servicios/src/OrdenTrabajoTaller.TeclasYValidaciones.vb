' Keyboard handling and field validation for a workshop work-order form. KeyPress handlers filter
' typed characters against StringCadena. In them, Enter moves focus along a fixed chain, and '*'
' opens a Buscar_Tabla lookup whose Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas results are copied into the box's Tag, its Text and a description
' control. KeyDown handlers let Up/Down arrows walk a separate focus order. Validated handlers
' turn typed numbers into keys through funcion, reject duplicates in detOrdenProducto or
' detOrdenServicio and fill the price fields. Enter on TxtMoneda2 or TxtMoneda4 then commits the
' line, and clicking a grid row loads it back for editing.
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared pattern for the lookup boxes: setting i to 0 means "swallow this key". Enter and '*'
    ''' reach their branches only if StringCadena contains them; otherwise they are rejected like
    ''' any other character not in that set.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        ' InStr returns 0 when the character is absent, and Nothing compares as 0 here, so this
        ' test means "character not allowed".
        If InStr(StringCadena, Chr(i)) = Nothing Then
            i = 0
        ElseIf i = 13 Then
            TxtMoneda4.Focus()
            i = 0

        ElseIf i = 42 Then
            Buscar_Tabla("MECANICO", "NOMBRE", "CODMECANICO", "NUMMECANICO", "Buscar Mecanico", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means the lookup closed without a pick, so the box keeps its previous
            ' contents.
            If Campo_clave_tablas <> 0 Then
                ' Tag holds the internal key while Text shows the user-facing number;
                ' TextBox6_Validated later recomputes Tag from Text and reads the name with
                ' Val(TextBox6.Tag).
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                TextBox7.Text = Campo_descripcion_tablas
            End If

            i = 0
        End If

        ' Every branch that consumed the key ends here, so the character is not inserted; accepted
        ' characters pass through unchanged.
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(i)) = Nothing Then
            i = 0
        ElseIf i = 13 Then
            TextBox14.Focus()
            i = 0
        ElseIf i = 42 Then
            ' TextBox11 and TextBox14 run the same SUCURSAL lookup with the same filter; they
            ' differ only in which label gets the description and where Enter sends focus.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If

            i = 0
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(i)) = Nothing Then
            i = 0
        ElseIf i = 13 Then
            TextBox2.Focus()
            i = 0
        ElseIf i = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If

            i = 0
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The '*' lookup here joins PRODUCTOS to FAMILIA and keeps family 4 only. It puts CODIGOBARRA
    ''' in the Text, which is the same column TextBox12_Validated matches against.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(i)) = Nothing Then
            i = 0
        ElseIf i = 13 Then
            TxtMoneda1.Focus()
            i = 0
        ElseIf i = 42 Then
            'CODPRODUCTO, DESPRODUCTO
            Buscar_Tabla("PRODUCTOS P INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA", "RTRIM(P.DESPRODUCTO)", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Repuestos", "F.CODFAMILIA = '" & 4 & "' AND P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                TextBox13.Text = Campo_descripcion_tablas
            End If

            i = 0
        End If

        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        ' Only Enter acts here, moving on to TxtMoneda2; other keys are not filtered.
        If i = 13 Then
            TxtMoneda2.Focus()
        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If i = 13 Then
            ' Enter on the last product field commits the line through AgregarDetalle before
            ' LimpiarDetalle runs, then sends focus to cmdGrabar.
            AgregarDetalle()
            LimpiarDetalle()
            cmdGrabar.Focus()

        End If
        If i = 0 Then
            e.Handled = True

        End If
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If i = 13 Then
            ' Same commit sequence for a service line, but focus returns to TextBox5 so another
            ' service can be entered.
            AgregarDetalleServicio()
            LimpiarDetalle()
            TextBox5.Focus()
        End If
        If i = 0 Then
            e.Handled = True

        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)

        If i = 13 Then

            ' Adds TxtMoneda6 onto the running value in TxtMoneda8, e.g. 100 + 25 gives 125; each
            ' Enter adds again. Val reads leading digits with '.' as the decimal point and yields
            ' 0 for non-numeric text.
            TxtMoneda8.TextoSQL(Val(TxtMoneda8.TxtMonedaBase) + Val(TxtMoneda6.TxtMonedaBase))
            TextBox5.Focus()
        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CHECKBOX1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress

        Dim i As Short
        i = Asc(e.KeyChar)

        If i = 13 Then

        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow-key order: TextBox1, TextBox2, TextBox3, Fecha1, Textbox8, Fecha2, TEXTBOX9,
    ''' TextBox20, TextBox5, TextBox6, TxtMoneda5, TxtMoneda4, TextBox12, TxtMoneda1, TxtMoneda2. Up
    ''' from TextBox1 jumps to TextBox20, and Down from TxtMoneda2 goes back to TextBox12. Setting
    ''' Handled stops the control from also acting on the arrow.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Textbox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox8.Focus()
                e.Handled = True
            Case Keys.Down
                TEXTBOX9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEXTBOX9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox20.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TEXTBOX9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    'Cargar Grilla al MouseUp
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalleProducto.MouseUp
        ' While cmdGrabar is disabled no edit is in progress, so a click on the grid only moves
        ' focus to cmdNuevo and loads nothing.
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim ht As DataGrid.HitTestInfo
            Dim dGrid As DataGrid

            dGrid = DirectCast(sender, DataGrid)
            ' HitTest maps the mouse point to a grid row. Any exception from the hit test, the
            ' cell read or CargarLineaProducto is swallowed by the empty Catch, so a click that
            ' fails simply has no further effect.
            ht = dGrid.HitTest(e.X, e.Y)

            ' Column 0 of the clicked row is taken as the line number. TextBox12_Validated
            ' compares it with its 1-based loop counter to skip the line being edited.
            Linea = DgDetalleProducto(ht.Row, 0)
            DgDetalleProducto.Select(ht.Row)
            CargarLineaProducto()
        Catch

        Finally
        End Try
    End Sub
    Private Sub dgDetalle1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalleServicio.MouseUp
        If cmdGrabar.Enabled = False Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim ht As DataGrid.HitTestInfo
            Dim dGrid As DataGrid

            dGrid = DirectCast(sender, DataGrid)
            ht = dGrid.HitTest(e.X, e.Y)

            ' LineaSer plays the same role for the service grid, where TextBox5_Validated uses it
            ' to skip the line being edited.
            LineaSer = DgDetalleServicio(ht.Row, 0)
            DgDetalleServicio.Select(ht.Row)
            CargarLineaServicio()
        Catch

        Finally
        End Try
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' The string returned by funcion.crear_validated_codigo is shown through Mensaje. The call
        ' also receives cmdGrabar and TextBox11 along with the order-number column, table and
        ' company.
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox11, "CODORDENTALLER", "ORDENTRABAJOTALLER", _
                                                 "NUMORDENTALLER", EmpCodigo))
        'Valida que no exista codigo...
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The label passed in is the same one the '*' lookup fills, so typing a number and picking
        ' one update the same description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label25, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label27, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        Dim PrecioServicioX, PorcentajeIvaX, mPrecioTotal As Decimal
        Dim Decimales As Integer
        ' An empty code is not an error: the detail fields are cleared and focus moves to the
        ' price box.
        If TextBox12.Text = "" Then LimpiarDetalle() : TxtMoneda1.Focus() : Exit Sub
        ' Resolves the typed barcode to a CODPRODUCTO among active products; a result of 0 means
        ' no match and aborts with a message.
        TextBox12.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox12.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
        If Val(TextBox12.Tag) = 0 Then Mensaje("El codigo de producto no existe") : LimpiarDetalle() : TextBox12.Focus() : Exit Sub

        ' Duplicate check over detOrdenProducto, with k running from 1 so that it lines up with
        ' Linea; rows are read at k-1. With EstadoDetalle 2, meaning an existing line is being
        ' edited, that line is skipped. For example, editing Linea 3 of 5 compares rows 1, 2, 4
        ' and 5. With 0 every row is compared. Other states skip the check, and an empty table
        ' never enters the loop.
        Dim k As Integer = 1
        Dim j As Integer = detOrdenProducto.Rows.Count
        For k = 1 To j
            If EstadoDetalle = 2 And k <> Linea Then
                If detOrdenProducto.Rows(k - 1)("codigo") = TextBox12.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox12.Focus() : Exit Sub
            Else
                If EstadoDetalle = 0 Then
                    If detOrdenProducto.Rows(k - 1)("codigo") = TextBox12.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox12.Focus() : Exit Sub
                End If

            End If

        Next

        ' Rows(0) is read without a count check, relying on the key having just been found
        ' nonzero.
        dtDatos = sentordentrabajotaller.ProductoDatos(TextBox12.Tag)
        TextBox12.Text = dtDatos.Rows(0)("CODIGOBARRA")
        TextBox13.Text = dtDatos.Rows(0)("DESPRODUCTO")
        TxtMoneda1.Text = dtDatos.Rows(0)("ULTIMOCOSTO")
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda10.Text = dtDatos.Rows(0)("PORCENTAJEIVA")
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' The Text values are converted implicitly to Decimal, so these boxes must hold text that
        ' parses as a number.
        PrecioServicioX = TxtMoneda1.Text
        PorcentajeIvaX = TxtMoneda10.Text
        ' Decimales is a local left at its default 0, so the Else branch is the one taken.
        If Decimales > 0 Then
            mPrecioTotal = PrecioServicioX + Math.Round((PrecioServicioX * PorcentajeIvaX) / 100, 5)
            mPrecioTotal = Math.Round(mPrecioTotal, Decimales)
        Else
            ' Price plus VAT, with the VAT part rounded to one decimal. For example, cost 123.45
            ' at 19% gives 23.4555, rounded to 23.5, for a total of 146.95; TxtMoneda1 then shows
            ' this VAT-inclusive figure instead of the bare cost.
            mPrecioTotal = PrecioServicioX + Math.Round((PrecioServicioX * PorcentajeIvaX) / 100, 1)
        End If
        TxtMoneda1.TextoSQL(mPrecioTotal)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Empty service code ends service entry: the detail fields are cleared and focus goes to
        ' cmdGrabar.
        If TextBox5.Text = "" Then LimpiarDetalle() : cmdGrabar.Focus() : Exit Sub
        TextBox5.Tag = funcion.Validar_Tabla("CODSERVICIO", "TIPOSERVICIOS", "NUMSERVICIO", TextBox5.Text, EmpCodigo)
        If Val(TextBox5.Tag) = 0 Then Mensaje("El codigo de servicio no existe") : LimpiarDetalle() : TextBox5.Focus() : Exit Sub

        Dim k As Integer = 1
        Dim j As Integer = detOrdenServicio.Rows.Count
        ' Same duplicate rule as for products, using EstadoDetalleServicio and LineaSer against
        ' detOrdenServicio.
        For k = 1 To j
            If EstadoDetalleServicio = 2 And k <> LineaSer Then
                If detOrdenServicio.Rows(k - 1)("codigo") = TextBox5.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox5.Focus() : Exit Sub
            Else
                If EstadoDetalleServicio = 0 Then
                    If detOrdenServicio.Rows(k - 1)("codigo") = TextBox5.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox5.Focus() : Exit Sub
                End If

            End If

        Next

        dtDatos = sentordentrabajotaller.ServicioDatos(TextBox5.Tag)
        TextBox5.Text = dtDatos.Rows(0)("NUMSERVICIO")
        TextBox4.Text = dtDatos.Rows(0)("DESSERVICIO")
        ' The service price is the unit cost as stored; unlike products, no VAT is added here.
        TxtMoneda5.Text = dtDatos.Rows(0)("COSTOUNITARIO")
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' An empty mechanic code is treated as an error and focus is held in the box, so the field
        ' cannot be left blank.
        If TextBox6.Text = "" Then Mensaje("El codigo del mecanico no existe") : LimpiarDetalle() : TextBox6.Focus() : Exit Sub

        ' Unlike the empty case, an unmatched number raises no message; Tag and TextBox7 take
        ' whatever funcion returns for it.
        TextBox6.Tag = funcion.Validar_Tabla("CODMECANICO", "MECANICO", "NUMMECANICO", TextBox6.Text, EmpCodigo)
        TextBox7.Text = funcion.Descripcion_Tabla("NOMBRE", "MECANICO", "CODMECANICO", Val(TextBox6.Tag), EmpCodigo)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox8.Validated
        ' Leaving Textbox8, TEXTBOX9 or textbox22 re-runs Fuente each time.
        Fuente()
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEXTBOX9.Validated
        Fuente()
    End Sub
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox22.Validated
        Fuente()
    End Sub
    Private Sub Textbox8_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox8.ValueChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
    Private Sub infOrdenTrabajoCliente()
        ' Each call creates a new viewer and report, replacing the previous ones held in Ver and
        ' reporte. The data is set before the report is attached to the viewer, which opens
        ' maximized and non-modal.
        Ver = New VerInformes
        reporte = New Reportes.impresionordentaller
        ' The report data is keyed on TextBox1.Text exactly as typed, so it reflects the order
        ' number currently on screen.
        reporte.SetDataSource(informe.impresionOrdenTrabajoTaller(TextBox1.Text))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infOrdenTrabajoCliente()
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' A blank vehicle field is accepted silently and leaves the Tag unchanged.
        If TextBox2.Text.Trim <> "" Then
            Dim psCodigo As Long
            ' The Especial lookups take no EmpCodigo, so vehicles are matched by NUMVEHICULO
            ' without a company filter.
            psCodigo = funcion.Validar_Tabla_Especial("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox2.Text)
            If psCodigo = 0 Then
                ' On a miss focus returns to the box and the old Tag is kept; on a hit the key
                ' goes to Tag, the description to Label19, and focus moves to TextBox3.
                Mensaje("Codigo No Existe !!!") : TextBox2.Focus()
            Else
                TextBox2.Tag = psCodigo
                Label19.Text = funcion.Descripcion_Tabla_Especial("DESVEHICULO", "VEHICULOS", "CODVEHICULO", Val(TextBox2.Tag))
                TextBox3.Focus()
            End If
        Else
        End If
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub
End Class

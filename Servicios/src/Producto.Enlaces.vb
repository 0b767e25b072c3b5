' Loads one product's detail row and spreads it over the form's controls with Windows Forms data
' bindings, fills a read-only summary panel from those controls, and filters keystrokes in the
' first two text boxes. AsignarDataBinds gets the product key from the current row of dtCodigo
' through TextBox1.Tag, while AsignarDataBindsBuscar receives the key as an argument. Both replace
' dtDescripcion with the table returned by sentProducto.DsRecorrerDescripcion and then run the
' same binding sequence, with LimpiarDatabinds called before and after. Each lookup field uses
' three places: the control's Tag holds the stored key, its Text holds the visible number, and a
' nearby label holds the description. The code reads Tag and Text right after adding a binding, so
' it relies on each binding having already pushed the row value into its control.
Partial Public Class Producto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the detail controls for the product selected in dtCodigo. The key passes through
    ''' TextBox1.Tag: it is bound to CODPRODUCTO, converted with Val and handed to
    ''' DsRecorrerDescripcion, and a key of 0 leaves every detail control and the summary panel as
    ''' they were.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        'CODPRODUCTO
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        ' The old table's rows are cleared before the variable points to the newly returned table,
        ' so anything still holding the previous table sees it empty.
        dtDescripcion.Rows.Clear()
        ' Val turns the bound Tag into a number, so a Tag of 125 loads the description row for
        ' product 125.
        dtDescripcion = sentProducto.DsRecorrerDescripcion(Val(TextBox1.Tag))
        ' A key of 0 skips the whole block, so no detail binding is added and Panel6 keeps
        ' whatever visibility it already had.
        If Not TextBox1.Tag = 0 Then
            ' From here on, every binding reads the current row of the freshly loaded
            ' dtDescripcion, not dtCodigo.
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOORIGINAL"))
            '   PROVEEDOR
            TextBox19.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            ' Lookup fields keep three values apart: Tag carries the stored key, Text the number
            ' the user sees, and the paired label the description.
            TextBox19.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Label74.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
            '   IMAGEN
            Try
                ' The IMAGEN column is bound to Tag, not to Image, and the bytes are turned into a
                ' bitmap by hand just below.
                PictureBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "IMAGEN"))
                If Not PictureBox1.Image Is Nothing Then
                    ' The previous bitmap is released before a new one is assigned, so its GDI+
                    ' resources are not held until garbage collection.
                    PictureBox1.Image.Dispose()
                End If
                datos = PictureBox1.Tag
                ' Image.FromStream needs its source stream to stay open for as long as the Image
                ' is in use, so the stream is kept in the form-level MemoryFile and is not closed
                ' in this block.
                MemoryFile = New IO.MemoryStream(datos)
                PictureBox1.Image = Image.FromStream(MemoryFile)
            Catch ex As Exception
                ' Any failure here clears the picture, for example a DBNull IMAGEN value that
                ' cannot be assigned to datos or bytes that are not a valid image. This also stops
                ' the control from keeping the bitmap disposed a few lines above.
                PictureBox1.Image = Nothing
            End Try

            'CODFAMILIA
            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIA"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIA"))
            Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIA"))

            'CODLINEA
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
            Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))

            'CODRUBRO
            TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBRO"))
            TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
            Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))

            'CODCOLOR
            TextBox25.DataBindings.Add(New Binding("Tag", dtDescripcion, "CO_CODEMPRESA"))
            ' Unlike the other lookups, this Tag takes CO_CODEMPRESA, and TextBox7 below takes
            ' TA_CODEMPRESA.
            TextBox25.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLOR"))
            Label75.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLOR"))
            'Datos TALLE
            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "TA_CODEMPRESA"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTALLE"))
            Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTALLE"))
            'CODMEDIDA
            TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDIDA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDIDA"))
            Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDIDA"))
            'CODESTADOPRODUCTO
            TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODESTADOPRODUCTO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
            Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))
            'CODIVA
            TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODIVA"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMIVA"))
            Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESIVA"))
            'CODDESCUENTO
            TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCUENTO"))
            TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
            ' Label34 shows the discount percentage itself, not a description as the other lookup
            ' labels do.
            Label34.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
            'FECHAINGRESO
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINGRESO"))

            'CheckBox
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "PRODUCTOACTIVO"))
            CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "CONTROLASTOCK"))

            'Datos PLAN DE CUENTAS
            'Contabilidad
            TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAMERCADERIA"))
            TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAMERCADERIA"))
            Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAMERCADERIA"))
            'Tag= CUENTAVENTA
            TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTA"))
            TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTA"))
            Label36.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAVENTA"))

            'Tag= CUENTACOSTO
            TxtConta3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTACOSTO"))
            TxtConta3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTACOSTO"))
            Label40.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTACOSTO"))

            'Tag= CUENTAVENTAPUBLICO
            TxtConta4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTAPUBLICO"))
            TxtConta4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAPUBLICO"))
            Label42.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAPUBLICO"))

            ' A zero account key sets Reset on the account control, and any other key sends the
            ' bound account number back through SetText. The same rule is applied to each of the
            ' four account controls in turn.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
            Else
                TxtConta1.SetText(TxtConta1.Text)
            End If
            If TxtConta2.Tag = 0 Then
                TxtConta2.Reset = True
            Else
                TxtConta2.SetText(TxtConta2.Text)
            End If
            If TxtConta3.Tag = 0 Then
                TxtConta3.Reset = True
            Else
                TxtConta3.SetText(TxtConta3.Text)
            End If
            If TxtConta4.Tag = 0 Then
                TxtConta4.Reset = True
            Else
                TxtConta4.SetText(TxtConta4.Text)
            End If

            'DATOS DE MONEDA
            'Tag= CODMONEDA
            TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            ' Runs after the currency bindings, so TextBox12 already holds the product's currency
            ' key and number, and before any TxtMoneda binding is added.
            DecimalMoneda()

            TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCOMI"))
            TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOANTERIOR"))
            TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
            TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOPROMEDIO"))
            ' Stock limits use the same TxtMoneda controls as the cost amounts, so they also go
            ' through TextoSQL below.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMINIMO"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMAXIMO"))

            'Ingreso inical de decimales segun MONEDA DEL SISTEMA
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            'Resumen de Lista Auxiliar
            Panel6.Visible = True
            ' The summary copies the text the bound controls hold at this moment. These are plain
            ' assignments, so later edits in the detail controls do not reach these labels.
            Label51.Text = Label25.Text
            Label53.Text = Label19.Text
            Label55.Text = Label24.Text
            Label57.Text = Label10.Text
            Label59.Text = Label12.Text
            ' Label61 reads the checkbox that PRODUCTOACTIVO has just set: a checked box gives
            ' "Si" and anything else gives "No".
            If CheckBox1.Checked = True Then Label61.Text = "Si" Else Label61.Text = "No"
            Label63.Text = Label14.Text
            Label65.Text = Label21.Text
            ' Label67 and Label69 take the last and average cost after TextoSQL has run on
            ' TxtMoneda4 and TxtMoneda6, so they show the text left by that call.
            Label67.Text = TxtMoneda4.Text
            Label69.Text = TxtMoneda6.Text
            Label71.Text = Fecha1.Text
        End If

        ' The summary labels above were set by assignment, not binding, so whatever this call does
        ' to bindings, they keep their text.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Runs the same load as AsignarDataBinds, but the product key arrives as parametro instead of
    ''' from dtCodigo, and TextBox1.Tag is not bound here. TextBox1 still gets CODIGOBARRA in its
    ''' Text.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        'CODPRODUCTO
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProducto.DsRecorrerDescripcion(parametro)
        ' Nothing in this method assigns TextBox1.Tag, so this guard reads the value TextBox1.Tag
        ' holds after LimpiarDatabinds, not parametro. A parametro of 0 does not by itself skip
        ' the block, and a nonzero parametro does not by itself enter it.
        If Not TextBox1.Tag = 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOORIGINAL"))
            '   PROVEEDOR
            TextBox19.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
            TextBox19.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
            Label74.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))
            '   IMAGEN
            Try
                ' Decoded the same way as in AsignarDataBinds: the old bitmap is disposed, the
                ' bytes are wrapped in the form-level stream, and any failure leaves the picture
                ' empty.
                PictureBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "IMAGEN"))
                If Not PictureBox1.Image Is Nothing Then
                    PictureBox1.Image.Dispose()
                End If
                datos = PictureBox1.Tag
                MemoryFile = New IO.MemoryStream(datos)
                PictureBox1.Image = Image.FromStream(MemoryFile)
            Catch ex As Exception
                PictureBox1.Image = Nothing
            End Try

            'CODFAMILIA
            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFAMILIA"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFAMILIA"))
            Label25.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFAMILIA"))

            'CODLINEA
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
            Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))

            'CODRUBRO
            TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBRO"))
            TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
            Label24.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))

            'CODCOLOR
            TextBox25.DataBindings.Add(New Binding("Tag", dtDescripcion, "CO_CODEMPRESA"))
            ' Same key columns as in AsignarDataBinds: CO_CODEMPRESA here and TA_CODEMPRESA for
            ' TextBox7.
            TextBox25.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOLOR"))
            Label75.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOLOR"))
            'Datos TALLE
            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "TA_CODEMPRESA"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTALLE"))
            Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTALLE"))
            'CODMEDIDA
            TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDIDA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDIDA"))
            Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDIDA"))
            'CODESTADOPRODUCTO
            TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODESTADOPRODUCTO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMESTADOPRODUCTO"))
            Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESESTADOPRODUCTO"))
            'CODIVA
            TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODIVA"))
            TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMIVA"))
            Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESIVA"))
            'CODDESCUENTO
            TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDESCUENTO"))
            TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDESCUENTO"))
            Label34.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
            'FECHAINGRESO
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINGRESO"))

            'CheckBox
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "PRODUCTOACTIVO"))
            CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "CONTROLASTOCK"))

            'Datos PLAN DE CUENTAS
            'Contabilidad
            TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAMERCADERIA"))
            TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAMERCADERIA"))
            Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAMERCADERIA"))
            'Tag= CUENTAVENTA
            TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTA"))
            TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAVENTA"))
            Label36.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAVENTA"))

            'Tag= CUENTACOSTO
            TxtConta3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTACOSTO"))
            TxtConta3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTACOSTO"))
            Label40.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTACOSTO"))

            'Tag= CUENTAVENTAPUBLICO
            TxtConta4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CUENTAVENTAPUBLICO"))
            TxtConta4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPLANCUENTAPUBLICO"))
            Label42.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTAPUBLICO"))

            ' Same zero-key rule as in AsignarDataBinds: a zero Tag sets Reset, and otherwise the
            ' bound number goes through SetText.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
            Else
                TxtConta1.SetText(TxtConta1.Text)
            End If
            If TxtConta2.Tag = 0 Then
                TxtConta2.Reset = True
            Else
                TxtConta2.SetText(TxtConta2.Text)
            End If
            If TxtConta3.Tag = 0 Then
                TxtConta3.Reset = True
            Else
                TxtConta3.SetText(TxtConta3.Text)
            End If
            If TxtConta4.Tag = 0 Then
                TxtConta4.Reset = True
            Else
                TxtConta4.SetText(TxtConta4.Text)
            End If

            'DATOS DE MONEDA
            'Tag= CODMONEDA
            TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

            ' Placed, as in the other loader, between the currency bindings and the first
            ' TxtMoneda binding.
            DecimalMoneda()

            TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCOMI"))
            TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOANTERIOR"))
            TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
            TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "COSTOPROMEDIO"))
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMINIMO"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "STOCKMAXIMO"))

            'Ingreso inical de decimales segun MONEDA DEL SISTEMA
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            'Resumen de Lista Auxiliar
            Panel6.Visible = True
            ' The summary is refreshed only when the guard above passes. Otherwise Panel6 and
            ' these labels keep whatever the previous load left.
            Label51.Text = Label25.Text
            Label53.Text = Label19.Text
            Label55.Text = Label24.Text
            Label57.Text = Label10.Text
            Label59.Text = Label12.Text
            If CheckBox1.Checked = True Then Label61.Text = "Si" Else Label61.Text = "No"
            Label63.Text = Label14.Text
            Label65.Text = Label21.Text
            Label67.Text = TxtMoneda4.Text
            Label69.Text = TxtMoneda6.Text
            Label71.Text = Fecha1.Text
        End If

        ' Closes the load the same way AsignarDataBinds does, after the summary labels have been
        ' filled by assignment.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Filters keystrokes in TextBox1. A character not found in Principal.StringCadena is swallowed
    ''' by setting Handled, and an accepted Enter moves focus to TextBox2. Enter (character 13,
    ''' equal to Keys.Enter) and Backspace (character 8) are accepted only if StringCadena contains
    ''' them, so without them in the string even those keys are swallowed and focus does not move.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Asc gives the character code. Setting KeyAscii to 0 below marks a rejected key, and the
        ' final check turns that mark into e.Handled.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' For an accepted Enter, only focus changes and Handled stays False.
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
        End If

        ' Only rejected keys reach Handled = True. Accepted characters, Enter included, go on to
        ' the text box as typed.
        If (KeyAscii = 0) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The same filter for TextBox2, sending an accepted Enter on to TextBox3, so with both
    ''' handlers Enter steps from TextBox1 to TextBox2 to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox3.Focus()
            End If
        End If

        ' As in TextBox1_KeyPress, a zero code means the character was not in StringCadena and the
        ' keystroke is discarded.
        If (KeyAscii = 0) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

End Class

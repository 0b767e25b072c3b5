' Keyboard handling and field validation for the Proveedor form: character filtering, Enter-driven
' advance, arrow-key movement and table lookups on the entry fields. Each KeyPress handler drops
' any character not found in StringCadena. On Enter it moves focus to the next field in a fixed
' chain and sets which of Panel0 to Panel4 is visible. Pressing '*' in the account, voucher-type
' and payment-condition fields opens Buscar_Tabla. The chosen record's key, number and description
' are then copied from the shared Campo_*_tablas values into the field's Tag, text and label.
' KeyDown handlers move focus with Up and Down through groups of fields without changing panel
' visibility, and Validated handlers check typed codes through sentFuncion and pass any result to
' Mensaje.
Imports Microsoft.VisualBasic
Partial Public Class Proveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents on these control references is what lets the Handles clauses below attach the key
    ''' and validation handlers to them.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' TxtConta1 and TxtConta2 hold account numbers: their text is written through SetText and read
    ''' back through Cuenta, while Tag carries the key found by lookup or validation.
    ''' </summary>
    Friend WithEvents TxtConta1 As TextConta.TxtConta
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents FlatComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtConta2 As TextConta.TxtConta

    ''' <summary>
    ''' Helper instance used by every Validated handler in this class to query code tables; created
    ''' once together with the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' First link of the Enter chain, which runs TextBox8, TextBox9, TextBox10, TextBox11 and then
    ''' the Panel3 fields.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Working copy of the character code; setting it to 0 is the single signal, tested at the
        ' end, that the key must be discarded.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is absent from StringCadena, so the key is rejected.
        ' Enter (13) reaches the Else branch only if StringCadena contains it; otherwise Enter is
        ' simply swallowed.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox9.Focus()
        ' Handled = True stops the TextBox from inserting the rejected character.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox11.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' All colon-chained statements after the inner Then belong to the Enter branch, so only
        ' Enter leaves Panel3 as the sole visible panel and focuses TxtConta1.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TxtConta1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Account field: filters characters, advances on Enter to TxtConta2, and opens an account
    ''' lookup on '*'.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TxtConta2.Focus()
        ' This test runs after the filter, so the lookup opens only when StringCadena accepts '*';
        ' otherwise KeyAscii is already 0 here.
        If KeyAscii = 42 Then
            ' Buscar_Tabla receives the table, the description, key and number columns, a dialog
            ' title, and a filter limiting rows to ASENTABLE = 1 plus the CODEMPRESA column; the
            ' trailing slots are empty strings.
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla reports back through the shared Campo_clave_tablas, Campo_numero_tablas
            ' and Campo_descripcion_tablas values. A key of 0 is treated as no selection and
            ' leaves the field untouched; otherwise Tag gets the key, the box the number and
            ' Label31 the description.
            If Campo_clave_tablas <> 0 Then TxtConta1.Tag = Campo_clave_tablas : TxtConta1.SetText(Campo_numero_tablas) : Label31.Text = Campo_descripcion_tablas
            ' Zeroing KeyAscii keeps the '*' itself out of the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Last link of the Enter chain: only Panel0 is left visible and focus moves to cmdGrabar, so
    ''' the next Enter acts on that button.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = True : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = False : Panel4.Visible = False : cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TxtConta1 against TIPOCOMPROBANTE, filtered only by CODEMPRESA. As a plain
    ''' TextBox it takes the number through Text rather than SetText.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TextBox7.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TextBox6.Tag = Campo_clave_tablas : TextBox6.Text = Campo_numero_tablas : Label12.Text = Campo_descripcion_tablas
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same lookup pattern over CONDICIONPAGO; Enter keeps Panel3 shown and continues to
    ''' TxtMoneda1.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condición Compra", "CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TextBox7.Tag = Campo_clave_tablas : TextBox7.Text = Campo_numero_tablas : Label14.Text = Campo_descripcion_tablas
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Mirror of TxtConta1 for the second account field, writing its description to Label17; Enter
    ''' continues to TextBox6.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TextBox6.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TxtConta2.Tag = Campo_clave_tablas : TxtConta2.SetText(Campo_numero_tablas) : Label17.Text = Campo_descripcion_tablas
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only filters characters and advances on Enter; this field has no '*' lookup.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = True : Panel4.Visible = False : TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter here switches the visible panel from Panel3 to Panel4 before focusing TextBox20.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = False : Panel3.Visible = False : Panel4.Visible = True : TextBox20.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox1, TextBox2 and TextBox3 form a closed Up/Down loop: Down goes 1 to 2, 2 to 3, and 3
    ''' back to 1. Handled marks the arrow as consumed by this handler.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox3.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox15 jumps to TextBox3. Down runs on through TextBox16 and CheckBox1 into the
    ''' TextBox4/5/14 loop.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : TextBox16.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox15.Focus() : e.Handled = True
            Case Keys.Down : CheckBox1.Focus() : e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' CheckBox1 sits between TextBox16 and TextBox4 in the arrow order.
    ''' </summary>
    Private Sub Checkbox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus() : e.Handled = True
            Case Keys.Down : TextBox4.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox4, TextBox5 and TextBox14 loop among themselves: Up from TextBox4 goes to TextBox14,
    ''' not back to CheckBox1, so arrows cannot climb back out of this group.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox14.Focus() : e.Handled = True
            Case Keys.Down : TextBox5.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus() : e.Handled = True
            Case Keys.Down : TextBox14.Focus() : e.Handled = True
        End Select

    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus() : e.Handled = True
            Case Keys.Down : TextBox4.Focus() : e.Handled = True
        End Select


    End Sub


    ''' <summary>
    ''' TextBox6 sits between TxtConta2 and TextBox7, matching the Enter order. Unlike Enter, arrows
    ''' leave panel visibility as it is.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtConta2.Focus() : e.Handled = True
            Case Keys.Down : TextBox7.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox17, FlatComboBox1, TextBox13, TextBox12 and TextBox8 to TextBox11 form a loop: Down
    ''' from TextBox11 returns to TextBox17.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus() : e.Handled = True
            Case Keys.Down : FlatComboBox1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox17.Focus() : e.Handled = True
            Case Keys.Down : TextBox13.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : FlatComboBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox12.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox13.Focus() : e.Handled = True
            Case Keys.Down : TextBox8.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox8 goes to TextBox12, although the Enter chain starts at TextBox8.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus() : e.Handled = True
            Case Keys.Down : TextBox9.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus() : e.Handled = True
            Case Keys.Down : TextBox10.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus() : e.Handled = True
            Case Keys.Down : TextBox11.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus() : e.Handled = True
            Case Keys.Down : TextBox17.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TxtConta1 wraps to TxtMoneda2, the last field of the account/currency group.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda2.Focus() : e.Handled = True
            Case Keys.Down : TxtConta2.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Textbox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus() : e.Handled = True
            Case Keys.Down : TxtMoneda1.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtConta1.Focus() : e.Handled = True
            Case Keys.Down : TextBox6.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus() : e.Handled = True
            Case Keys.Down : TxtMoneda2.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda2 leaves the group for TextBox20, the same target Enter uses, but without
    ''' the switch to Panel4.
    ''' </summary>
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus() : e.Handled = True
            Case Keys.Down : TextBox20.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs after TextBox1 has passed validation on losing focus. The helper gets cmdGrabar,
    ''' TextBox1, TextBox2, the PROVEEDOR columns and EmpCodigo as text, and whatever string it
    ''' returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", CStr(EmpCodigo)))
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' Tag is recomputed on every validation from Cuenta, so a typed code replaces any key set
        ' earlier by the '*' lookup.
        TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, CStr(EmpCodigo))
        ' The nested single-line If binds Else to the inner test, so nothing beyond the Tag update
        ' happens while cmdGrabar is disabled. A Tag of 0 means no match: the control is reset,
        ' Label31 is cleared and "Código no existe" is shown. Otherwise the text is re-set from
        ' Cuenta and Label31 is filled from DESPLANCUENTA for that key.
        If cmdGrabar.Enabled = True Then If TxtConta1.Tag = 0 Then TxtConta1.Reset = True : Label31.Text = "" : Mensaje("Código no existe") Else TxtConta1.SetText(TxtConta1.Cuenta) : Label31.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
    End Sub

    Private Sub Textbox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The helper receives the save button, the box, its description label, and the key column,
        ' table, trimmed description expression and number column of TIPOCOMPROBANTE with
        ' EmpCodigo; its returned text goes to Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label12, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "RTRIM(DESCOMPROBANTE)", "NUMTIPOCOMPRO", CStr(EmpCodigo)))
    End Sub

    Private Sub Textbox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Same check for TextBox7 against CONDICIONPAGO, with the description going to Label14.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label14, "CODCONDICION", "CONDICIONPAGO", "RTRIM(DESCONDICION)", "NUMCONDICION", CStr(EmpCodigo)))
    End Sub

    Private Sub Textbox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' Same check for TextBox13 against ZONA, with the description going to Label24.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox13, Label24, "CODZONA", "ZONA", "RTRIM(DESZONA)", "NUMZONA", CStr(EmpCodigo)))
    End Sub

    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        ' Same flow as TxtConta1_Validated for the second account field: Tag is always refreshed,
        ' and the message or description on Label17 appears only while cmdGrabar is enabled.
        TxtConta2.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, CStr(EmpCodigo))
        If cmdGrabar.Enabled = True Then If TxtConta2.Tag = 0 Then TxtConta2.Reset = True : Label17.Text = "" : Mensaje("Código no existe") Else TxtConta2.SetText(TxtConta2.Cuenta) : Label17.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta2.Tag, EmpCodigo)
    End Sub

End Class

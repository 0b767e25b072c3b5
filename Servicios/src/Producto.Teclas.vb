' Keyboard handling for the Producto form. Each KeyPress handler first checks the typed character
' against StringCadena and swallows any character not found there. It then treats Enter as a move
' to the next field and '*' as a request to open a Buscar_Tabla lookup on a related table. Each
' lookup hands back its result through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas variables, which the handler reads right after the call to fill the
' field's Tag, its Text and a companion label. Enter on the last field of a group changes which of
' Panel0 to Panel4 is visible before focusing the next group's first field, so entry walks the
' panels in a fixed order and ends back on Panel0. KeyDown handlers add Up and Down arrow movement
' among some of the fields.
#Region "Option"
Option Strict Off
Option Explicit On

#End Region

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the first group of fields. Enter moves on to TextBox19, and this field has no '*'
    ''' lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Asc turns the character into a code that the handler may overwrite with 0, meaning
        ' "reject this key". Every later test reads this local, not e.KeyChar.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena, so such keys are dropped
        ' here, before Enter or '*' are tested. Enter and '*' only act if StringCadena contains
        ' them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter moves focus but leaves KeyAscii at 13, so in this handler the Enter character
        ' itself is not marked handled.
        If KeyAscii = 13 Then TextBox19.Focus()
        ' Setting Handled on KeyPress stops the text box from inserting the character.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter closes the first group. Panel1 is made the only visible panel before TextBox4 gets
        ' focus, because WinForms does not focus a control inside a hidden container. KeyAscii is
        ' then cleared, so this Enter is swallowed.
        If KeyAscii = 13 Then
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox4.Focus()
            KeyAscii = 0
        End If
        ' '*' (code 42) opens the supplier search. Unlike the other lookups, it also passes
        ' RTRIM(NOMBRE) and "Nombre" in the ninth and tenth positions.
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "RTRIM(NUMPROVEEDOR)", "Buscar Proveedor", _
            "", "", "", "RTRIM(NOMBRE)", "Nombre", "", "", "", "", "", "", "")
            ' A zero key means no record was chosen, and the field keeps whatever Tag and Text it
            ' already had.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox19.Tag = Campo_clave_tablas
                Me.TextBox19.Text = Campo_numero_tablas
                ' The label comes from a second query that joins APELLIDO and NOMBRE with a space,
                ' not from Campo_descripcion_tablas. The key just picked and EmpCodigo are passed
                ' to that query.
                Me.Label74.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            ' Clearing the code keeps the '*' out of the text box whether or not a record was
            ' chosen.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter, Enter and '*' pattern for the FAMILIA table. Here Enter only moves focus to
    ''' TextBox5, so the Enter character is not swallowed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1, _
            "", "", "", "", "", "", "", "", "", "", "", "")
            ' For example, if the user picks a row whose key is 5, Tag becomes 5, Text shows that
            ' row's number and Label25 its description. Cancelling leaves all three as they were.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' LINEA lookup, which fills TextBox5 and Label19. Enter continues to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2, _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' RUBRO lookup. Enter continues to TextBox25, and from there Enter leads on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox25.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3, _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' COLOR lookup. NUMCOLOR is passed both as the third and the fourth argument, where the other
    ''' lookups pass a separate key column and number column.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "Buscar Procedencia", _
                   "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike most handlers here, the key is compared with the string "0". A zero key still
            ' counts as no selection, whether the variable holds a number or text.
            If Campo_clave_tablas <> "0" Then
                Me.TextBox25.Tag = Campo_clave_tablas
                Me.TextBox25.Text = Campo_numero_tablas
                Me.Label75.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TALLE lookup. It uses the same string test and the same column for the third and fourth
    ''' arguments as TextBox25.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox8.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar Medida", _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' UNIDADMEDIDA lookup, which fills TextBox8 and Label10. Enter continues to TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' ESTADOPRODUCTO lookup, which fills TextBox9 and Label12. Enter continues to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("ESTADOPRODUCTO", "DESESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "Buscar Estado del Producto", _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Last field of the Panel1 group, with an IVA lookup on '*'.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter ends this group: only Panel2 stays visible and Fecha1 gets focus. KeyAscii stays
        ' 13, so this Enter is not swallowed, unlike the one in TextBox19.
        If KeyAscii = 13 Then
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            ' IVA lookup. Because this block runs after the Enter block, only '*' reaches it,
            ' never Enter.
            Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", _
           "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date field. Enter moves to TextBox17.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox17.Focus()
        ' '*' here opens no table lookup. It passes the control's own Mensaje value to Mensaje,
        ' with Nothing as the second argument, and then swallows the key.
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha1.Mensaje, Nothing)
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Discount lookup. The second argument is PORCENTAJEDESCUENTO, where the other lookups pass a
    ''' DES column, and Label34 receives whatever comes back in Campo_descripcion_tablas.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "Buscar Descuento", _
            "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox17.Tag = Campo_clave_tablas
                Me.TextBox17.Text = Campo_numero_tablas
                Me.Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Amount fields have only the filter and the Enter step. A '*' gets no special handling, so if
    ''' StringCadena allows it, it is typed like any other character.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from this amount field to TextBox12, the currency field.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' MONEDA lookup, which fills TextBox12 and Label21. Enter continues to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", _
                 "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox12.Tag = Campo_clave_tablas
                Me.TextBox12.Text = Campo_numero_tablas
                Me.Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from this amount field to TxtMoneda4, the last field of the Panel2 group.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter ends the Panel2 group: only Panel3 is left visible and TxtMoneda1 gets focus. The
        ' Enter character is not swallowed.
        If KeyAscii = 13 Then
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = True
            Panel4.Visible = False
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' Account fields use the PLANCUENTAS lookup with a sixth argument that reads "ASENTABLE = 1
    ''' AND CODEMPRESA =" and ends at the equals sign with no value of its own. The chosen number is
    ''' written with SetText instead of the Text property.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter goes from TxtConta1 to TxtConta2, then to TxtConta4 and finally to TxtConta3,
        ' which closes the group.
        If KeyAscii = 13 Then TxtConta2.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
            "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TxtConta1.Tag = Campo_clave_tablas
                Me.TxtConta1.SetText(Campo_numero_tablas)
                Me.Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Same account lookup for TxtConta2 and Label36. Enter continues to TxtConta4, not TxtConta3.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta4.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
            "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TxtConta2.Tag = Campo_clave_tablas
                Me.TxtConta2.SetText(Campo_numero_tablas)
                Me.Label36.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' Last account field. Its Enter ends the whole entry sequence.
    ''' </summary>
    Private Sub TxtConta3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter brings back Panel0 as the only visible panel. It focuses cmdGrabar when that
        ' button is enabled and cmdNuevo otherwise, so focus never lands on a disabled save
        ' button.
        If KeyAscii = 13 Then
            Panel0.Visible = True
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            If Me.cmdGrabar.Enabled Then Me.cmdGrabar.Focus() Else Me.cmdNuevo.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
            "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TxtConta3.Tag = Campo_clave_tablas
                Me.TxtConta3.SetText(Campo_numero_tablas)
                Me.Label40.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda1 to TxtMoneda2 within Panel3.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' Reached from TxtConta2 and leading to TxtConta3, so the account fields are visited in the
    ''' order 1, 2, 4, 3. The lookup fills TxtConta4 and Label42.
    ''' </summary>
    Private Sub TxtConta4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta3.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", _
            "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TxtConta4.Tag = Campo_clave_tablas
                Me.TxtConta4.SetText(Campo_numero_tablas)
                Me.Label42.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter ends the Panel3 group: only Panel4 stays visible and TxtConta1 gets focus.
        If KeyAscii = 13 Then
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = True
            TxtConta1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    
    ''' <summary>
    ''' Arrow keys cycle among TextBox1, TextBox2, TextBox3 and TextBox19. Up from TextBox1 wraps to
    ''' TextBox19, and Down from TextBox19 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                ' Handled marks the arrow as consumed once focus has moved, so the text box does
                ' not also act on it.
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    
    ''' <summary>
    ''' Down from TextBox3 goes to TextBox19, matching where Enter goes from this field.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    
    ''' <summary>
    ''' Up from TextBox19 returns to TextBox3. Down wraps around to TextBox1 and closes the
    ''' four-field cycle.
    ''' </summary>
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox4 goes to TextBox10, the last field of its Enter sequence. Down follows the
    ''' Enter order to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    
    ''' <summary>
    ''' Arrows step between TextBox4 and TextBox6, the neighbours of TextBox5 in the Enter order.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox6 goes to TextBox25, the same field Enter reaches from here.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox25.Focus()
                e.Handled = True
        End Select
    End Sub
    
End Class

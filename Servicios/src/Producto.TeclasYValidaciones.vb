' Handles arrow-key movement between input fields, validates lookup codes after editing,
' highlights the active menu button and opens the product image for the Producto form. The KeyDown
' handlers move focus through fixed chains and rings of fields with the Up and Down arrows. The
' Validated handlers check each code through Principal.funcion helpers, show the result through
' Principal.Mensaje, and fill companion labels with descriptions. Every table lookup is scoped by
' Principal.EmpCodigo. The inline checks only run while cmdGrabar is enabled, so the enabled state
' of that button decides whether entered codes are checked.
Imports System.Data.SqlClient

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' The selected Color of this picker and of TopLeftColor are the first two arguments that
    ''' PictureBox1_Click passes to Imagenes.MostrarImagen.
    ''' </summary>
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label39 As System.Windows.Forms.Label

#End Region

#Region "Validated"
    ' *************************************************************************************
    ' VALIDACION
    ' *************************************************************************************
    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            ' Up and Down walk the chain TextBox6, TextBox25, TextBox7, TextBox8, TextBox9,
            ' TextBox10, TextBox4. Each handler in that chain points back to its neighbours, so a
            ' field inserted into the chain must be wired in both adjacent handlers. Every other
            ' key falls through untouched.
            Case Keys.Up
                TextBox6.Focus()
                ' Marking the key as handled keeps the focused control from also acting on the
                ' arrow after focus has already moved.
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox25.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' These seven handlers form a closed ring. Pressing Down from Fecha1 goes to TextBox17,
    ''' TxtMoneda3, TxtMoneda6, TextBox12, TxtMoneda5, TxtMoneda4 and then back to Fecha1, so the
    ''' arrows never leave the group. Up walks the same ring in reverse.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda6.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The four accounting fields form a ring in the order 1, 2, 4, 3, not in numeric order. Down
    ''' goes TxtConta1 to TxtConta2 to TxtConta4 to TxtConta3 and back to TxtConta1, and Up reverses
    ''' it.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtConta3.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtConta4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta4.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' With only two fields in this pair, both arrows send focus to the other one, so Up and Down
    ''' toggle between TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        ' flechas arriba-abajo
        Select Case CType(e.KeyCode, Keys)
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    '************************************************************* VALIDACION
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The product code is handed to crear_validated_codigo together with the save button, the
        ' second text box and the PRODUCTOS column names. Whatever text that helper returns goes
        ' straight to Principal.Mensaje.
        Principal.Mensaje(Principal.funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Principal.EmpCodigo), Nothing)

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' This call shape is repeated for the family, line, rubro, measure, state, IVA, currency,
        ' discount and supplier fields, and only the control, the label and the four names change.
        ' Keep the order used here: the COD column, then the table, then the description column,
        ' then the NUM column.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label25, "CODFAMILIA", "FAMILIA", "DESFAMILIA", "NUMFAMILIA", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label19, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label24, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Inline version of the lookup, and it only runs while cmdGrabar is enabled. An empty box
    ''' clears Label75 without querying. Otherwise the text is checked against COLOR.NUMCOLOR for
    ''' the current company. If it matches, Label75 gets the DESCOLOR value. If it does not, the
    ''' user sees "Código no existe" and both the box and the label are emptied, so no unmatched
    ''' code stays on screen.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox25.Text = "" Then
                Label75.Text = ""
            Else
                If Principal.funcion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox25.Text, Principal.EmpCodigo) = True Then
                    Label75.Text = Principal.funcion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox25.Text, Principal.EmpCodigo)

                Else
                    Principal.Mensaje("Código no existe", Nothing)
                    TextBox25.Text = ""
                    Label75.Text = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as TextBox25, but against TALLE.NUMTALLE. The description DESTALLE goes to Label8,
    ''' and an unknown size clears TextBox7 and Label8.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox7.Text = "" Then
                Label8.Text = ""
            Else
                If Principal.funcion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", TextBox7.Text, Principal.EmpCodigo) = True Then
                    Label8.Text = Principal.funcion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", TextBox7.Text, Principal.EmpCodigo)

                Else
                    Principal.Mensaje("Código no existe", Nothing)
                    TextBox7.Text = ""
                    Label8.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label10, "CODMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", "NUMMEDIDA", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox9, Label12, "CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", "NUMESTADOPRODUCTO", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox10, Label14, "CODIVA", "IVA", "DESIVA", "NUMIVA", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), Nothing)
        ' DecimalMoneda runs after every currency validation, whatever message the lookup
        ' produced.
        DecimalMoneda()
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Fecha1 does its own checking. Only the text in its Mensaje property is forwarded for
        ' display.
        Principal.Mensaje(Fecha1.Mensaje, Nothing)

    End Sub
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label34, "CODDESCUENTO", "DESCUENTOPRODUCTO", "''), (PORCENTAJEDESCUENTO", "NUMDESCUENTO", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' The description slot here receives an expression instead of a single column: the trimmed
        ' APELLIDO and NOMBRE joined by one space.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label74, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", Principal.EmpCodigo), Nothing)
    End Sub
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' Tag is filled before the cmdGrabar check, so it is refreshed even when saving is
        ' disabled. The account typed in Cuenta is looked up by NUMPLANCUENTA, and the
        ' CODPLANCUENTA value comes back. A result of 0 is taken to mean the account does not
        ' exist, and any other value is kept as the key for the description lookup below.
        TxtConta1.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled = True Then

            ' Example: an account number that is not in PLANCUENTAS makes Tag 0. The control is
            ' then reset, Label31 is cleared and "Código no existe" is shown.
            If TxtConta1.Tag = 0 Then
                TxtConta1.Reset = True
                Label31.Text = ""
                Principal.Mensaje("Código no existe", Nothing)
            Else
                ' On a match, the account text is written back into the control. The description
                ' is then read by CODPLANCUENTA, using the Tag value, not by the typed number.
                TxtConta1.SetText(TxtConta1.Cuenta)
                Label31.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        ' Same flow as TxtConta1, with Label36 showing the DESPLANCUENTA of the account found.
        TxtConta2.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled = True Then

            If TxtConta2.Tag = 0 Then
                TxtConta2.Reset = True
                Label36.Text = ""
                Principal.Mensaje("Código no existe", Nothing)
            Else
                TxtConta2.SetText(TxtConta2.Cuenta)
                Label36.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta2.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta3.Validated
        ' Same flow as TxtConta1, with Label40 as the description label.
        TxtConta3.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled = True Then

            If TxtConta3.Tag = 0 Then
                TxtConta3.Reset = True
                Label40.Text = ""
                Principal.Mensaje("Código no existe", Nothing)
            Else
                TxtConta3.SetText(TxtConta3.Cuenta)
                Label40.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta3.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TxtConta4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta4.Validated
        ' Same flow as TxtConta1, with Label42 as the description label.
        TxtConta4.Tag = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta4.Cuenta, Principal.EmpCodigo)
        If cmdGrabar.Enabled = True Then

            If TxtConta4.Tag = 0 Then
                TxtConta4.Reset = True
                Label42.Text = ""
                Principal.Mensaje("Código no existe", Nothing)
            Else
                TxtConta4.SetText(TxtConta4.Cuenta)
                Label42.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta4.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub Producto_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Repaints the product picture each time the form becomes active again.
        PictureBox1.Refresh()
    End Sub


    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' The caption for the description joins TextBox2 and TextBox3 with a space. The current
        ' image and the direccionImagen field are passed along with the two picker colors and the
        ' code from TextBox1.
        Imagenes.MostrarImagen(TopLeftColor.Color, BottomRightColor.Color, "Código", "Descripción", TextBox1.Text, TextBox2.Text & " " & TextBox3.Text, PictureBox1.Image, direccionImagen)
    End Sub



#End Region
#Region "Estilo del Menu"
    ''' <summary>
    ''' One handler serves all five panels and recomputes every button font on any visibility
    ''' change. This keeps exactly the buttons whose panels are visible in bold: Panel0 maps to
    ''' cmdVistaPrevia, Panel1 to cmdGenerales, Panel2 to cmdCostos, Panel3 to cmdStock and Panel4
    ''' to cmdContables. A new Font object is created for each button on every call.
    ''' </summary>
    Private Sub Panel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.VisibleChanged, Panel3.VisibleChanged, Panel4.VisibleChanged, Panel1.VisibleChanged, Panel0.VisibleChanged
        If Panel0.Visible = True Then
            cmdVistaPrevia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdVistaPrevia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
        If Panel1.Visible = True Then
            cmdGenerales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdGenerales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
        If Panel2.Visible = True Then
            cmdCostos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdCostos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
        If Panel3.Visible = True Then
            cmdStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
        If Panel4.Visible = True Then
            cmdContables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdContables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

#End Region

End Class

Partial Public Class Proveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The record jobs of the supplier screen, written as its sibling catalog screens do them:
    ''' the code list of the company in dtCodigo, the current supplier in dtDescripcion, the
    ''' caption of cmdGrabar telling a new record ("&amp;Grabar") from a change ("&amp;Grabar Mod.").
    ''' The five page buttons show Panel0 (summary) to Panel4 (observations and contacts).
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ' Starts True so the first VerificarDatos call on Load fetches the list.
    Private CargarDatos As Boolean = True

    Private Sub Texto()
        Label1.Text = "Código*"
        Label2.Text = "Apellido*"
        Label3.Text = "Nombre"
        Label26.Text = "Nro. Timbrado"
        Label27.Text = "Validez"
        Label28.Text = "Exento"
        Label4.Text = "C.I."
        Label5.Text = "R.U.C."
        Label25.Text = "Beneficiario"
        Label7.Text = "Dirección"
        Label20.Text = "Ciudad"
        Label23.Text = "Zona"
        Label32.Text = "Teléfonos"
        Label22.Text = "Teléfono"
        Label33.Text = "Celular"
        Label35.Text = "Fax"
        Label38.Text = "Internet"
        Label9.Text = "E-mail"
        Label10.Text = "Web"
        Label16.Text = "Cuenta Proveedor"
        Label15.Text = "Cuenta Cheque"
        Label21.Text = "Compras"
        Label11.Text = "Comprobante"
        Label13.Text = "Condición"
        Label18.Text = "Plazo de Entrega"
        Label19.Text = "Cantidad de Días"
        Label50.Text = "Código"
        Label52.Text = "Apellido y Nombre"
        Label56.Text = "C.I."
        Label58.Text = "R.U.C."
        Label60.Text = "Dirección"
        Label62.Text = "Zona"
        Label64.Text = "Teléfono"
        Label66.Text = "Celular"
        Label8.Text = "E-mail"
        CheckBox1.Text = ""
        CheckBox2.Text = "Último"

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Tool1.SetToolTip(cmdReporte, "Informe de proveedores")
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(Panel3)
        AsignarEventos(Panel4)
        AsignarEventos(Panel6)
        Texto()
        dtZona = New DataTable
        MakeTableContacto()
        CargarZona()
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub MostrarPanel(ByVal panel As Panel)
        For Each p As Panel In New Panel() {Panel0, Panel1, Panel2, Panel3, Panel4}
            p.Visible = p Is panel
        Next
    End Sub

    Private Sub cmdVistaPrevia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVistaPrevia.Click
        MostrarPanel(Panel0)
    End Sub

    Private Sub cmdIdentificacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdIdentificacion.Click
        MostrarPanel(Panel1)
    End Sub

    Private Sub cmdUbicacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUbicacion.Click
        MostrarPanel(Panel2)
    End Sub

    Private Sub cmdVentas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVentas.Click
        MostrarPanel(Panel3)
    End Sub

    Private Sub cmdObservacion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdObservacion.Click
        MostrarPanel(Panel4)
    End Sub

    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub

    Private Sub Limpiar()
        For Each caja As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9,
                                                   TextBox10, TextBox11, TextBox12, TextBox13, TextBox14, TextBox15, TextBox16, TextBox17, TextBox20}
            caja.Text = ""
            caja.Tag = 0
        Next
        TxtConta1.Reset = True
        TxtConta1.Tag = 0
        TxtConta2.Reset = True
        TxtConta2.Tag = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        CheckBox1.Checked = False
        For Each etiqueta As Label In New Label() {Label12, Label14, Label17, Label24, Label31, Label51, Label53, Label57, Label59, Label61, Label63, Label65, Label67, Label6}
            etiqueta.Text = ""
        Next
        If FlatComboBox1.Items.Count > 0 Then FlatComboBox1.SelectedIndex = 0
        If dtContacto IsNot Nothing Then dtContacto.Rows.Clear()
        MostrarPanel(Panel0)
    End Sub

    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo = sentProveedor.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        DeshabilitarBotones()
        Limpiar()
        ' The next free number is offered; it can be typed over.
        TextBox1.Text = CStr(Val(sentProveedor.UltimoNumero(EmpCodigo)) + 1)
        TextBox1.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        If Val(TextBox1.Tag) = 0 Then Return
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Return
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Apellido")
            TextBox2.Focus()
            Return
        End If
        If TextBox16.Text.Trim <> "" And Not IsDate(TextBox16.Text) Then
            Mensaje("Ingrese una fecha de validez correcta")
            TextBox16.Focus()
            Return
        End If
        Dim ciudad As String = ""
        If FlatComboBox1.SelectedValue IsNot Nothing Then ciudad = CStr(FlatComboBox1.SelectedValue)
        If cmdGrabar.Text = "&Grabar" Then
            If sentProveedor.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox14.Text, TextBox17.Text, ciudad, CStr(Val(TextBox13.Tag)),
                                      TextBox12.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, CStr(Val(TxtConta1.Tag)), TextBox20.Text,
                                      Val(TextBox6.Tag), Val(TextBox7.Tag), CStr(Val(TxtConta2.Tag)), CStr(Val(TxtMoneda1.Text)), CStr(Val(TxtMoneda2.Text)),
                                      UsuCodigo, EmpCodigo, TextBox15.Text, TextBox16.Text, CInt(CheckBox1.Checked)) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Return
            End If
        Else
            If sentProveedor.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox14.Text, TextBox17.Text, ciudad, CStr(Val(TextBox13.Tag)),
                                       TextBox12.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, CStr(Val(TxtConta1.Tag)), TextBox20.Text,
                                       CStr(Val(TxtMoneda1.Text)), CStr(Val(TxtMoneda2.Text)), Val(TextBox6.Tag), Val(TextBox7.Tag), CStr(Val(TxtConta2.Tag)),
                                       UsuCodigo, EmpCodigo, TextBox15.Text, TextBox16.Text, CInt(CheckBox1.Checked)) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Return
            End If
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and the last row is shown.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        HabilitarBotones()
        cmdNuevo.Focus()
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            Limpiar()
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentProveedor.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox4.Text, TextBox5.Text, TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            msg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "RTRIM(NUMPROVEEDOR)", "Buscar Proveedor", "", "", "", "RTRIM(NOMBRE)", "Nombre", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReporte.Click
        infProveedor()
    End Sub

    ''' <summary>The supplier at the current position of the code list.</summary>
    Private Sub AsignarDataBinds()
        If BindingContext(dtCodigo).Count = 0 Then Return
        AsignarDataBindsBuscar(CLng(CType(BindingContext(dtCodigo).Current, DataRowView)("CODPROVEEDOR")))
    End Sub

    ''' <summary>Fills every field, the summary and the contacts of the supplier codigo.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigo As Long)
        dtDescripcion = sentProveedor.DsRecorrerDescripcion(codigo)
        If dtDescripcion.Rows.Count = 0 Then Return
        Dim fila As DataRow = dtDescripcion.Rows(0)
        Limpiar()
        TextBox1.Tag = fila("CODPROVEEDOR")
        TextBox1.Text = Convert.ToString(fila("NUMPROVEEDOR"))
        TextBox2.Text = Convert.ToString(fila("APELLIDO"))
        TextBox3.Text = Convert.ToString(fila("NOMBRE"))
        TextBox15.Text = Convert.ToString(fila("TIMBRADO"))
        TextBox16.Text = Convert.ToString(fila("VALIDEZ"))
        CheckBox1.Checked = Val(Convert.ToString(fila("EXENTO"))) <> 0
        TextBox4.Text = Convert.ToString(fila("NUMCEDULA"))
        TextBox5.Text = Convert.ToString(fila("RUC"))
        TextBox14.Text = Convert.ToString(fila("BENEFICARIO"))
        TextBox17.Text = Convert.ToString(fila("DIRECCION")).Trim
        If Val(Convert.ToString(fila("CODCIUDAD"))) <> 0 Then FlatComboBox1.SelectedValue = fila("CODCIUDAD")
        TextBox13.Tag = fila("CODZONA")
        TextBox13.Text = Convert.ToString(fila("NUMZONA"))
        Label24.Text = Convert.ToString(fila("DESZONA"))
        TextBox12.Text = Convert.ToString(fila("TELEFONO"))
        TextBox8.Text = Convert.ToString(fila("CELULAR"))
        TextBox9.Text = Convert.ToString(fila("FAX"))
        TextBox10.Text = Convert.ToString(fila("EMAIL")).Trim
        TextBox11.Text = Convert.ToString(fila("WEB")).Trim
        TxtConta1.Tag = fila("CUENTAPROVEEDOR")
        If Val(TxtConta1.Tag) <> 0 Then TxtConta1.SetText(Convert.ToString(fila("NUMCUENTAPROVEEDOR")).Trim) : Label31.Text = Convert.ToString(fila("DESCUENTAPROVEEDOR")).Trim
        TxtConta2.Tag = fila("CUENTACHEQUE")
        If Val(TxtConta2.Tag) <> 0 Then TxtConta2.SetText(Convert.ToString(fila("NUMCUENTACHEQUE")).Trim) : Label17.Text = Convert.ToString(fila("DESCUENTACHEQUE")).Trim
        TextBox6.Tag = fila("CODCOMPROBANTE")
        TextBox6.Text = Convert.ToString(fila("NUMCOMPROBANTE")).Trim
        Label12.Text = Convert.ToString(fila("DESCOMPROBANTE")).Trim
        TextBox7.Tag = fila("CODCONDICION")
        TextBox7.Text = Convert.ToString(fila("NUMCONDICION")).Trim
        Label14.Text = Convert.ToString(fila("DESCONDICION")).Trim
        TxtMoneda1.Text = Convert.ToString(fila("PLAZOENTREGA"))
        TxtMoneda2.Text = Convert.ToString(fila("CANTIDADDIAS"))
        TextBox20.Text = Convert.ToString(fila("OBSERVACION"))

        Label51.Text = TextBox1.Text
        Label53.Text = TextBox2.Text & " " & TextBox3.Text
        Label57.Text = TextBox4.Text
        Label59.Text = TextBox5.Text
        Label61.Text = TextBox17.Text
        Label63.Text = Label24.Text
        Label65.Text = TextBox12.Text
        Label67.Text = TextBox8.Text
        Label6.Text = TextBox10.Text
        cargadetalle()
    End Sub

    ' The fields below follow the Enter chain of their siblings: code, surname and name, then
    ' timbrado, validity and exemption, then the pages in order.
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox16.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then CheckBox1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = True : Panel2.Visible = False : Panel3.Visible = False : Panel4.Visible = False : TextBox4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = False : Panel2.Visible = True : Panel3.Visible = False : Panel4.Visible = False : TextBox17.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zona", "CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TextBox13.Tag = Campo_clave_tablas : TextBox13.Text = Campo_numero_tablas : Label24.Text = Campo_descripcion_tablas
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>The validity date is kept as typed when it is a date; anything else is refused.</summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If cmdGrabar.Enabled And TextBox16.Text.Trim <> "" And Not IsDate(TextBox16.Text) Then
            TextBox16.Text = ""
            Mensaje("Fecha no válida")
        End If
    End Sub

End Class

''' <summary>
''' Customers (CLIENTES) through SentClientes.Clientes, with every field its Insertar takes. The
''' customer type, zone, collector, seller, account executive, branch and ledger account are picked
''' by their number, with "*" opening the search; the key of each is kept in the box's Tag (0 for
''' none, which the data class stores as NULL).
''' </summary>
Public Class Cliente
    Private clientes As New SentClientes.Clientes
    ''' <summary>
    ''' Starts True so the first VerificarDatos call on Load fetches the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is Escape. With KeyPreview on, the form receives it from any field.
        If Asc(e.KeyChar) = 27 Then Me.Close()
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
    End Sub

    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set (Load, Grabar, Cancelar, Eliminar).
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = clientes.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means no record is loaded. Eliminar does nothing while it is 0.
        TextBox1.Tag = 0
        For Each caja As Control In Me.Controls
            If TypeOf caja Is TextBox Then caja.Text = ""
        Next
        For Each caja As TextBox In Relacionados()
            caja.Tag = 0
            Etiqueta(caja).Text = ""
        Next
        CheckBox1.Checked = False
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Nombre"
        Label3.Text = "Apellido"
        Label4.Text = "C.I. / DNI"
        Label5.Text = "RUC"
        Label6.Text = "Nro. TOL"
        Label7.Text = "Fecha Ingreso"
        Label8.Text = "Fecha Nacimiento"
        Label9.Text = "Dirección"
        Label10.Text = "Dirección Envío"
        Label11.Text = "Teléfono"
        Label12.Text = "Celular"
        Label13.Text = "Fax"
        Label14.Text = "E-mail"
        Label15.Text = "Web"
        Label16.Text = "Tipo Cliente"
        Label17.Text = "Zona"
        Label18.Text = "Cobrador"
        Label19.Text = "Vendedor"
        Label20.Text = "Ejecutivo Cta."
        Label21.Text = "Sucursal"
        Label22.Text = "Cuenta"
        Label23.Text = "Comisión"
        Label24.Text = "Límite Crédito"
        Label25.Text = "Días Vencimiento"
        Label26.Text = "Porcentaje"
        Label27.Text = "Condición Venta"
        Label28.Text = "Observación"
        CheckBox1.Text = "Cliente Exento"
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
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub Cliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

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

    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        ' The next number after the highest numeric one of the company is offered.
        Dim ultNumero As String = clientes.UltimoNumero(EmpCodigo)
        If Val(ultNumero) <> 0 Then
            TextBox1.Text = Val(ultNumero) + 1
        End If
        Fecha1.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        ' The code is locked: the update is keyed by TextBox1.Tag.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' Grabar and Cancelar read this caption to tell an update from an insert.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Return
        End If
        If TextBox2.Text.Trim = "" And TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Nombre o un Apellido")
            TextBox2.Focus()
            Return
        End If
        If TextBox4.Text.Trim = "" And TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese un DNI o un RUC")
            TextBox4.Focus()
            Return
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese la Fecha de Ingreso")
            Fecha1.Focus()
            Return
        End If
        If Fecha2.Mensaje <> "0" Then
            Mensaje(Fecha2.Mensaje)
            Fecha2.Focus()
            Return
        End If
        ' An empty commission is stored as NULL; the others as numbers.
        Dim comision As String = ""
        If TextBox21.Text.Trim <> "" Then comision = CStr(Val(TextBox21.Text))

        If cmdGrabar.Text = "&Grabar" Then
            If clientes.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, CStr(Val(TextBox14.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text, TextBox5.Text, TextBox6.Text, CStr(CInt(CheckBox1.Checked)), TextBox7.Text, TextBox8.Text, Val(TextBox15.Tag), TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox12.Text, TextBox13.Text, CStr(Val(TextBox16.Tag)), CStr(Val(TextBox17.Tag)), CStr(Val(TextBox18.Tag)), comision, TxtMoneda1.TxtMonedaBase, CStr(Val(TextBox22.Text)), TxtMoneda2.TxtMonedaBase, CStr(Val(TextBox20.Tag)), TextBox23.Text, TextBox24.Text, CStr(Val(TextBox19.Tag)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If clientes.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, CStr(Val(TextBox14.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text, TextBox5.Text, TextBox6.Text, CStr(CInt(CheckBox1.Checked)), TextBox7.Text, TextBox8.Text, Val(TextBox15.Tag), TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox12.Text, TextBox13.Text, CStr(Val(TextBox16.Tag)), CStr(Val(TextBox17.Tag)), CStr(Val(TextBox18.Tag)), comision, TxtMoneda1.TxtMonedaBase, CStr(Val(TextBox22.Text)), TxtMoneda2.TxtMonedaBase, CStr(Val(TextBox20.Tag)), TextBox23.Text, TextBox24.Text, CStr(Val(TextBox19.Tag)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and the last row, the new one, is shown.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If clientes.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, UsuCodigo, EmpCodigo) Then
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

    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
        ' Zero means the search closed without a choice.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The Tag binding to dtCodigo puts the key of the current row into TextBox1.Tag, which the
    ''' lookup reads; it is removed at once.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCLIENTE"))
        LimpiarDatabinds()
        Mostrar(Val(TextBox1.Tag))
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Mostrar(parametro)
    End Sub

    Private Sub Mostrar(ByVal codigo As Long)
        dtDescripcion = clientes.DsRecorrerDescripcion(codigo)
        If dtDescripcion.Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = dtDescripcion.Rows(0)
        TextBox1.Text = fila("NUMCLIENTE").ToString
        TextBox2.Text = fila("NOMBRE").ToString
        TextBox3.Text = fila("APELLIDO").ToString
        TextBox4.Text = fila("NUMCEDULA").ToString
        TextBox5.Text = fila("RUC").ToString
        TextBox6.Text = fila("TOL").ToString
        Fecha1.Text = fila("FECHAINGRESO").ToString
        Fecha2.Text = fila("FECHANACIMIENTO").ToString
        TextBox7.Text = fila("DIRECCION").ToString
        TextBox8.Text = fila("DIRENVIO").ToString
        TextBox9.Text = fila("TELEFONO").ToString
        TextBox10.Text = fila("CELULAR").ToString
        TextBox11.Text = fila("FAX").ToString
        TextBox12.Text = fila("EMAIL").ToString
        TextBox13.Text = fila("WEB").ToString
        Relacionado(TextBox14, fila, "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE")
        Relacionado(TextBox15, fila, "CODZONA", "NUMZONA", "DESZONA")
        Relacionado(TextBox16, fila, "CODCOBRADOR", "NUMCOBRADOR", "DESCOBRADOR")
        Relacionado(TextBox17, fila, "CODVENDEDOR", "NUMVENDEDOR", "DESVENDEDOR")
        Relacionado(TextBox18, fila, "CODEJECUTIVOCTA", "NUMEJECUTIVOCTA", "DESEJECUTIVOCTA")
        Relacionado(TextBox19, fila, "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
        Relacionado(TextBox20, fila, "CUENTACLIENTE", "NUMPLANCUENTACLIENTE", "DESPLANCUENTACLIENTE")
        ' The data class's row has no commission: it is read from the table.
        TextBox21.Text = funcion.Descripcion_Tabla("CODIGOCOMISION", "CLIENTES", "CODCLIENTE", codigo, EmpCodigo)
        TxtMoneda1.TextoSQL(fila("CREDITO"))
        TextBox22.Text = fila("VENCIMIENTO").ToString
        TxtMoneda2.TextoSQL(fila("PORCENTAJE"))
        TextBox23.Text = fila("CONDICIONVENTA").ToString
        TextBox24.Text = fila("OBSERVACION").ToString
        CheckBox1.Checked = (Val(fila("EXENTO").ToString) <> 0)
    End Sub

    Private Sub Relacionado(ByVal caja As TextBox, ByVal fila As DataRow, ByVal codigo As String, ByVal numero As String, ByVal descripcion As String)
        caja.Tag = fila(codigo)
        caja.Text = fila(numero).ToString
        Etiqueta(caja).Text = fila(descripcion).ToString
    End Sub

    ''' <summary>
    ''' The boxes of the related codes, each with its label in Etiqueta and its table in Buscar_Relacion.
    ''' </summary>
    Private Function Relacionados() As TextBox()
        Return New TextBox() {TextBox14, TextBox15, TextBox16, TextBox17, TextBox18, TextBox19, TextBox20}
    End Function

    Private Function Etiqueta(ByVal caja As TextBox) As Label
        Return CType(Me.Controls("Label" & (Val(caja.Name.Substring(7)) + 16)), Label)
    End Function

    ''' <summary>
    ''' Table, description, key and number fields and search title of the code in caja.
    ''' </summary>
    Private Function Relacion(ByVal caja As TextBox) As String()
        Select Case caja.Name
            Case "TextBox14" : Return New String() {"TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente"}
            Case "TextBox15" : Return New String() {"ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zona"}
            Case "TextBox16" : Return New String() {"COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador"}
            Case "TextBox17" : Return New String() {"VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor"}
            Case "TextBox18" : Return New String() {"EJECUTIVOCTA", "DESEJECUTIVO", "CODEJECUTIVOCTA", "NUMEJECUTIVO", "Buscar Ejecutivo de Cuenta"}
            Case "TextBox19" : Return New String() {"SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal"}
            Case Else : Return New String() {"PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta"}
        End Select
    End Function

    ''' <summary>
    ''' "*" in a related code opens its search; the key goes to Tag, the number to the box and the
    ''' description to the label beside it. Enter moves to the next field.
    ''' </summary>
    Private Sub Relacionados_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress, TextBox15.KeyPress, TextBox16.KeyPress, TextBox17.KeyPress, TextBox18.KeyPress, TextBox19.KeyPress, TextBox20.KeyPress
        If e.KeyChar = "*"c Then
            e.Handled = True
            Dim caja As TextBox = CType(sender, TextBox)
            Dim r() As String = Relacion(caja)
            MdBuscador.Buscar_Tabla(r(0), r(1), r(2), r(3), r(4), "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                caja.Tag = Campo_clave_tablas
                caja.Text = Campo_numero_tablas
                Etiqueta(caja).Text = Campo_descripcion_tablas
            End If
        End If
    End Sub

    ''' <summary>
    ''' A typed number is looked up in its table: the key goes to Tag and the description to the
    ''' label, and an unknown number is emptied with a message.
    ''' </summary>
    Private Sub Relacionados_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated, TextBox15.Validated, TextBox16.Validated, TextBox17.Validated, TextBox18.Validated, TextBox19.Validated, TextBox20.Validated
        Dim caja As TextBox = CType(sender, TextBox)
        Dim r() As String = Relacion(caja)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, caja, Etiqueta(caja), r(2), r(0), r(1), r(3), EmpCodigo))
    End Sub

    ''' <summary>
    ''' Enter moves to the next field.
    ''' </summary>
    Private Sub Campos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, Fecha1.KeyPress, Fecha2.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress, TextBox9.KeyPress, TextBox10.KeyPress, TextBox11.KeyPress, TextBox12.KeyPress, TextBox13.KeyPress, TextBox14.KeyPress, TextBox15.KeyPress, TextBox16.KeyPress, TextBox17.KeyPress, TextBox18.KeyPress, TextBox19.KeyPress, TextBox20.KeyPress, TextBox21.KeyPress, TxtMoneda1.KeyPress, TextBox22.KeyPress, TxtMoneda2.KeyPress, TextBox23.KeyPress, TextBox24.KeyPress
        If Asc(e.KeyChar) = 13 Then Me.SelectNextControl(CType(sender, Control), True, True, False, True)
    End Sub

    ''' <summary>
    ''' While saving is on, a number that another customer of the company already has is refused.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", EmpCodigo))
    End Sub

    Private Sub Fecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated, Fecha2.Validated
        Mensaje(CType(sender, Fecha.Fecha).Mensaje)
    End Sub

End Class

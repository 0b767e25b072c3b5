''' <summary>
''' Catalog of the vehicles (VEHICULOS) through SentVehiculos.SentVehiculos. The transport type,
''' driver, branch and brand are picked by their number, with "*" opening the search; the key of
''' each is kept in the box's Tag. The four are required: the data class shows a vehicle only
''' with all of them.
''' </summary>
Public Class Vehiculos
    Private vehiculos As New SentVehiculos.SentVehiculos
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
            dtCodigo = vehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means no record is loaded. Eliminar does nothing while it is 0.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        For Each caja As TextBox In New TextBox() {TextBox3, TextBox4, TextBox5, TextBox6}
            caja.Tag = 0
            caja.Text = ""
        Next
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        CheckBox1.Checked = False
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Tipo Transporte"
        Label4.Text = "Chofer"
        Label5.Text = "Sucursal"
        Label6.Text = "Marca"
        Label7.Text = "Chapa Nro."
        Label8.Text = "Chasis"
        Label9.Text = "Nro. Motor"
        Label10.Text = "Matrícula"
        Label11.Text = "Modelo"
        Label12.Text = "Observación"
        CheckBox1.Text = "Propiedad de la empresa"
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

    Private Sub Vehiculos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Return
        End If
        If Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Tipo de Transporte")
            TextBox3.Focus()
            Return
        End If
        If Val(TextBox4.Tag) = 0 Then
            Mensaje("Ingrese un Chofer")
            TextBox4.Focus()
            Return
        End If
        If Val(TextBox5.Tag) = 0 Then
            Mensaje("Ingrese una Sucursal")
            TextBox5.Focus()
            Return
        End If
        If Val(TextBox6.Tag) = 0 Then
            Mensaje("Ingrese una Marca")
            TextBox6.Focus()
            Return
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If vehiculos.Insertar(TextBox1.Text, Val(TextBox3.Tag), Val(TextBox4.Tag), TextBox2.Text, TextBox7.Text, TextBox8.Text, Val(TextBox5.Tag), TextBox9.Text, TextBox12.Text, TextBox10.Text, TextBox11.Text, Val(TextBox6.Tag), IIf(CheckBox1.Checked, 1, 0), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If vehiculos.Modificar(Val(TextBox1.Tag), TextBox1.Text, Val(TextBox3.Tag), Val(TextBox4.Tag), TextBox2.Text, TextBox7.Text, TextBox8.Text, Val(TextBox5.Tag), TextBox9.Text, TextBox12.Text, TextBox10.Text, TextBox11.Text, Val(TextBox6.Tag), IIf(CheckBox1.Checked, 1, 0), UsuCodigo, EmpCodigo, Val(TextBox5.Tag)) Then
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
                If vehiculos.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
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
        MdBuscador.Buscar_Tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Buscar Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")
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
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVEHICULO"))
        LimpiarDatabinds()
        Mostrar(Val(TextBox1.Tag))
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Mostrar(parametro)
    End Sub

    Private Sub Mostrar(ByVal codigo As Long)
        dtDescripcion = vehiculos.DsRecorrerDescripcion(codigo)
        If dtDescripcion.Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = dtDescripcion.Rows(0)
        TextBox1.Text = fila("NUMVEHICULO").ToString
        TextBox2.Text = fila("DESVEHICULO").ToString
        TextBox3.Tag = fila("CODTRANSPORTE")
        TextBox3.Text = fila("NUMTRANSPORTE").ToString
        Label13.Text = fila("DESTRANSPORTE").ToString
        TextBox4.Tag = fila("CODCHOFER")
        TextBox4.Text = fila("NUMCHOFER").ToString
        Label14.Text = fila("DESCHOFER").ToString
        TextBox5.Tag = fila("CODSUCURSAL")
        TextBox5.Text = fila("NUMSUCURSAL").ToString
        Label15.Text = fila("DESSUCURSAL").ToString
        TextBox6.Tag = fila("CODMARCA")
        TextBox6.Text = fila("NUMMARCA").ToString
        Label16.Text = fila("DESMARCA").ToString
        TextBox7.Text = fila("CHAPANRO").ToString
        TextBox8.Text = fila("CHASIS").ToString
        TextBox9.Text = fila("NROMOTOR").ToString
        TextBox10.Text = fila("MATRICULA").ToString
        TextBox11.Text = fila("MODELO").ToString
        TextBox12.Text = fila("OBSERVACION").ToString
        CheckBox1.Checked = (Val(fila("PROPIEDAD").ToString) <> 0)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then TextBox2.Focus()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' "*" in a related code opens its search; the key goes to Tag, the number to the box and the
    ''' description to the label beside it.
    ''' </summary>
    Private Sub Codigos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress
        If e.KeyChar = "*"c Then
            e.Handled = True
            If sender Is TextBox3 Then
                MdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Transporte", "", "", "", "", "", "", "", "", "", "", "", "")
                Elegido(TextBox3, Label13)
            ElseIf sender Is TextBox4 Then
                MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")
                Elegido(TextBox4, Label14)
            ElseIf sender Is TextBox5 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                Elegido(TextBox5, Label15)
            Else
                MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
                Elegido(TextBox6, Label16)
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            Me.SelectNextControl(CType(sender, Control), True, True, False, True)
        End If
    End Sub

    Private Sub Elegido(ByVal caja As TextBox, ByVal etiqueta As Label)
        If Campo_clave_tablas <> 0 Then
            caja.Tag = Campo_clave_tablas
            caja.Text = Campo_numero_tablas
            etiqueta.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' A typed number is looked up in its table: the key goes to Tag and the description to the
    ''' label, and an unknown number is emptied with a message.
    ''' </summary>
    Private Sub Codigos_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated, TextBox4.Validated, TextBox5.Validated, TextBox6.Validated
        If sender Is TextBox3 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label13, "CODTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE", EmpCodigo))
        ElseIf sender Is TextBox4 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label14, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo))
        ElseIf sender Is TextBox5 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        Else
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label16, "CODMARCA", "MARCA", "DESMARCA", "NUMMARCA", EmpCodigo))
        End If
    End Sub

    ''' <summary>
    ''' While saving is on, a code that another vehicle of the company already has is refused.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVEHICULO", "VEHICULOS", "NUMVEHICULO", EmpCodigo))
    End Sub

End Class

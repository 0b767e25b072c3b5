' Saves, cancels, deletes, browses and searches workshop work orders on this form, and steers
' keyboard entry between its fields. Grabar checks the required fields and turns branch numbers
' into keys, then inserts or modifies through sentordentrabajotaller; the caption of cmdGrabar
' acts as the mode flag ("&Grabar" for a new order, "&Grabar Mod." for an edit). Browsing moves
' the dtCodigo binding position, and AsignarDataBinds reads the key at that position, loads
' dtDescripcion for it and binds every field to copy the values in. It then clears the bindings so
' the values stay in the controls unbound, and reloads the service and product details. The search
' path does the same through AsignarDataBindsBuscar with the key picked in MdBuscador. The
' KeyPress handlers discard characters missing from Principal.StringCadena, move focus on Enter
' and open a look-up on asterisk (42).
Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        Dim FechaHoraEntrada As String
        Dim FechaHoraSalida As String
        Dim textoMensaje As String
        ' Each value joins the date control's string and the time typed in the matching box with
        ' one space. Both are built before any check runs, so an empty date still yields a string
        ' that begins with the space.
        FechaHoraEntrada = Me.Fecha1.FechaCadena & " " & Me.Textbox8.Text
        FechaHoraSalida = Me.Fecha2.FechaCadena & " " & Me.TEXTBOX9.Text

        ' The checks run in screen order and stop at the first empty field, focusing it and saving
        ' nothing. The vehicle check tests the visible number, not the key in TextBox2.Tag. The
        ' branch in TextBox11 is not among the checked fields.
        If Me.TextBox1.Text.Trim = "" Then
            textoMensaje = "Ingrese un Nro de Orden "
            Mensaje(textoMensaje, Nothing)
            Me.TextBox1.Focus()
            Exit Sub
        End If

        If Me.TextBox14.Text.Trim = "" Then
            textoMensaje = "Ingrese una Sucursal Origen"
            Mensaje(textoMensaje, Nothing)
            Me.TextBox14.Focus()
            Exit Sub
        End If

        If Me.TextBox2.Text.Trim = "" Then
            textoMensaje = "Ingrese un Codigo Vehiculo"
            Mensaje(textoMensaje, Nothing)
            Me.TextBox2.Focus()
            Exit Sub
        End If

        If Me.TextBox3.Text.Trim = "" Then
            textoMensaje = "Ingrese un Kilometraje"
            Mensaje(textoMensaje, Nothing)
            Me.TextBox3.Focus()
            Exit Sub
        End If


        If Me.Fecha1.FechaCadena = "" Then
            textoMensaje = "Ingrese una Fecha Entrada"
            Mensaje(textoMensaje, Nothing)
            Me.Fecha1.Focus()
            Exit Sub
        End If

        If Me.Fecha2.FechaCadena.Trim = "" Then
            textoMensaje = "Ingrese una Fecha Salida"
            Mensaje(textoMensaje, Nothing)
            Me.Fecha2.Focus()
            Exit Sub
        End If
        Dim Orden As Long
        Dim Codsucursal As Long
        Dim CodsucursalOrigen As Long
        ' A checked CheckBox1 marks a maintenance order and sends 1. Otherwise 0 is sent and
        ' TextBox10, which holds KMPROXIMO, is emptied so no next-service kilometre value goes
        ' with a non-maintenance order.
        If Me.CheckBox1.Checked = True Then
            Orden = 1
        Else
            Orden = 0
            Me.TextBox10.Text = ""
        End If
        ' Both typed branch numbers are looked up in SUCURSAL by NUMSUCURSAL for company
        ' EmpCodigo, giving the CODSUCURSAL keys passed to the insert or update: TextBox11 as the
        ' branch and TextBox14 as the origin branch.
        Codsucursal = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox11.Text, EmpCodigo)
        CodsucursalOrigen = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox14.Text, EmpCodigo)
        ' "&Grabar" means a new order is being entered; any other caption, in practice "&Grabar
        ' Mod.", means the loaded order is being edited.
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' The vehicle sent is TextBox2.Tag, the key that the vehicle look-up stores.
            If sentordentrabajotaller.Insertar(Me.TextBox1.Text, _
            Me.TextBox2.Tag, Me.TextBox3.Text, _
            FechaHoraEntrada, _
            FechaHoraSalida, _
           Me.TextBox20.Text, Me.TxtMoneda7.TxtMonedaBase, _
           Orden, Me.TextBox10.Text, _
           UsuCodigo, EmpCodigo, Codsucursal, detOrdenProducto, detOrdenServicio, CodsucursalOrigen, Me.TextBox15.Tag) = True Then
                textoMensaje = "Registro guardado correctamente"
                Mensaje(textoMensaje, Nothing)
            Else
                ' On failure the sub returns before the reset below, so the form keeps its entered
                ' values and mode and the user can correct them and save again.
                textoMensaje = "El registro no se ha guardado"
                Mensaje(textoMensaje, Nothing)
                Exit Sub
            End If

        Else

            ' The update is keyed by TextBox1.Tag, the CODORDENTALLER set by browsing or by
            ' Buscar. TextBox1.Text carries the order number, which may have been changed.
            If sentordentrabajotaller.Modificar(Me.TextBox1.Tag, Me.TextBox1.Text, _
            EmpCodigo, UsuCodigo, Me.TextBox2.Tag, Orden, _
            FechaHoraEntrada, _
            FechaHoraSalida, Me.TextBox20.Text, Me.TextBox3.Text, Me.TextBox10.Text, _
            Me.TxtMoneda7.TxtMonedaBase, Codsucursal, detOrdenProducto, detOrdenServicio, CodsucursalOrigen, Me.TextBox15.Tag) = True Then
                textoMensaje = "Registro Modificado"
                Mensaje(textoMensaje, Nothing)
            Else
                textoMensaje = "Registro No se Modifico"
                Mensaje(textoMensaje, Nothing)
                Exit Sub
            End If

        End If
        ' This reset is shared by insert and update and runs only after a successful save.
        Me.TextBox1.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After an update only the caption goes back to "&Grabar" and the saved values stay on
        ' screen. After an insert the form is cleared and reloaded, then moved to the last
        ' dtCodigo row, which is bound and shown.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext.Item(Me.dtCodigo).Position = Me.BindingContext.Item(Me.dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Cancelar repeats the post-save reset without saving anything. It also unlocks TextBox14,
    ''' which Grabar's reset leaves as it is.
    ''' </summary>
    Private Sub Cancelar()
        Me.TextBox1.ReadOnly = False
        Me.TextBox14.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        Dim respuesta As Long
        Dim frmMensaje As frmMensaje
        Dim textoMensaje As String
        Dim Codsucursal As Long
        ' The branch passed to the delete is resolved from the origin-branch box TextBox14.
        Codsucursal = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox14.Text, EmpCodigo)

        ' REVISADO is read for the loaded order key. A value of 1 blocks the delete with a
        ' message, before any confirmation is asked.
        respuesta = funcion.Validar_Tabla("REVISADO", "ORDENTRABAJOTALLER", "CODORDENTALLER", Me.TextBox1.Tag, EmpCodigo)
        If respuesta = 1 Then
            textoMensaje = "Esta Orden Trabajo no puede ser eliminado por que ya fue realizado."
            Mensaje(textoMensaje, Nothing)
            Exit Sub
        End If
        ' With no order loaded the Tag is empty and Val returns 0, so nothing is deleted and only
        ' the focus moves.
        If Val(Me.TextBox1.Tag) <> 0 Then
            frmMensaje = New frmMensaje
            frmMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
                ' The delete receives the product detail (detOrdenProducto) but not the service
                ' detail, along with the vehicle key and the entry date string.
                If sentordentrabajotaller.Eliminar(Val(Me.TextBox1.Tag), Me.TextBox1.Text, _
                Me.TextBox2.Tag, Me.Fecha1.FechaCadena, Me.TextBox20.Text, detOrdenProducto, UsuCodigo, EmpCodigo, Codsucursal) Then
                    Call Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    textoMensaje = "Registro Eliminado"
                    Mensaje(textoMensaje, Nothing)
                Else
                    textoMensaje = "Registro no fue Eliminado"
                    Mensaje(textoMensaje, Nothing)

                End If
            End If
            ' The confirmation dialog is disposed whether the user answered Yes or not.
            frmMensaje.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Every browse step runs VerificarDatos and Limpiar first, then sets the dtCodigo position,
    ''' then lets AsignarDataBinds load and show the row at that position.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Limpiar()
        Me.BindingContext.Item(Me.dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Limpiar()
        ' The CurrencyManager clamps Position to the row range, so pressing Anterior on row 0 asks
        ' for -1, stays on row 0 and reloads it. Siguiente behaves the same way on the last row.
        Me.BindingContext.Item(Me.dtCodigo).Position = Me.BindingContext.Item(Me.dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Limpiar()
        Me.BindingContext.Item(Me.dtCodigo).Position = Me.BindingContext.Item(Me.dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Limpiar()
        Me.BindingContext.Item(Me.dtCodigo).Position = Me.BindingContext.Item(Me.dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Private Sub Buscar()
        ' The join with VEHICULOS lets the list show each order's vehicle description beside its
        ' total. It also shows the entry and exit dates, formatted with SQL Server style 103.
        MdBuscador.Buscar_Tabla("ORDENTRABAJOTALLER OT INNER JOIN VEHICULOS V ON OT.CODVEHICULO = V.CODVEHICULO ", _
                                "V.DESVEHICULO", "OT.CODORDENTALLER", "OT.NUMORDENTALLER", _
                                "Buscar Orden Trabajo Taller", _
                                "OT.CODEMPRESA = ", _
                                "", "", "OT.TOTAL", "Total", _
                                "CONVERT(VARCHAR, OT.FECHAENTRADA, 103)", "Fecha Entrada", _
                                "CONVERT(VARCHAR, OT.FECHASALIDA, 103)", "Fecha Salida", _
                                "", "", "")
        ' A returned key of "0" is treated as no selection, and the current order stays on screen.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            ' The chosen key goes into TextBox1.Tag first, because Grabar (in edit mode) and
            ' Eliminar read the order key from there.
            Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' This removes every binding that both binding methods add. Adding a second binding to the
    ''' same control property throws, so each pass starts by calling this.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox20.DataBindings.Clear()
        Me.Textbox8.DataBindings.Clear()
        Me.TEXTBOX9.DataBindings.Clear()
        Me.textbox22.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox15.DataBindings.Clear()

        Me.CheckBox1.DataBindings.Clear()
        Me.CheckBox2.DataBindings.Clear()

        Me.TextBox11.DataBindings.Clear()
        Me.Label25.DataBindings.Clear()
        Me.TextBox14.DataBindings.Clear()
        Me.Label27.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.Fecha2.DataBindings.Clear()
        Me.Fecha3.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Only the key comes from dtCodigo. Reading TextBox1.Tag straight after binding gives the
        ' CODORDENTALLER of the current browse position.
        Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.dtCodigo, "CODORDENTALLER"))

        ' The previous table is emptied, then replaced by the one loaded for the new key; the Val
        ' of an empty key is 0.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentordentrabajotaller.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))

        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODVEHICULO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMVEHICULO"))
        Me.Label19.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESVEHICULO"))

        Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label25.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

        Me.TextBox14.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSALORIGEN"))
        Me.Label27.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSALORIGEN"))

        ' TextBox1 shows NUMORDENTALLER from dtDescripcion, while its Tag holds the dtCodigo key.
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMORDENTALLER"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "KILOMETRAJEACTUAL"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAENTRADA"))
        Me.Fecha2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHASALIDA"))
        Me.Fecha3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "SALIDAREAL"))
        Me.Textbox8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORAENTRADA"))
        Me.TEXTBOX9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORASALIDA"))
        Me.textbox22.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORAREAL"))

        Me.TextBox15.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCOMPRA"))
        ' An order without purchase (CODCOMPRA NULL) gets 0 in the Tag, as Numero Compra left empty.
        Me.TextBox15.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPRA", True, DataSourceUpdateMode.OnValidation, 0))

        Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "ORDEN"))
        ' ORDEN and REVISADO are bound to Tag, not to Checked, so each box's state is set by hand
        ' from the bound value. An ORDEN of 0 also hides the next-kilometre box.
        If Me.CheckBox1.Tag = 0 Then
            Me.CheckBox1.Checked = False
            Me.TextBox10.Visible = False
        Else
            Me.CheckBox1.Checked = True
            Me.TextBox10.Visible = True
        End If

        ' REVISADO is the same flag Eliminar checks. A value of 1 shows as checked here and blocks
        ' deletion.
        Me.CheckBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "REVISADO"))
        If Me.CheckBox2.Tag = 0 Then
            Me.CheckBox2.Checked = False
        Else
            Me.CheckBox2.Checked = True
        End If
        Me.TextBox10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "KMPROXIMO"))
        Me.TextBox20.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTAL"))
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        ' Bindings are cleared right after the values are copied, so edits stay in the controls
        ' and are sent only by Grabar. The detail grids are loaded afterwards for the same order.
        LimpiarDatabinds()
        CargarDetalleServicios()
        CargarDetalleProductos()
    End Sub

    ''' <summary>
    ''' This works like AsignarDataBinds, but the key comes from the search. TextBox1.Tag is not
    ''' bound, since Buscar has already set it, and the dtCodigo browse position stays where it was.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentordentrabajotaller.DsRecorrerDescripcion(Val(parametro_busqueda))
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMORDENTALLER"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODVEHICULO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMVEHICULO"))
        Me.Label19.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESVEHICULO"))

        Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.Label25.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
        Me.TextBox14.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSALORIGEN"))
        Me.Label27.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSALORIGEN"))
        Me.TextBox15.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCOMPRA"))
        Me.TextBox15.DataBindings.Add(New Binding("TAG", Me.dtDescripcion, "CODCOMPRA", True, DataSourceUpdateMode.OnValidation, 0))
        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "KILOMETRAJEACTUAL"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAENTRADA"))
        Me.Fecha2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHASALIDA"))
        Me.Fecha3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "SALIDAREAL"))

        Me.Textbox8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORAENTRADA"))
        Me.TEXTBOX9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORASALIDA"))
        Me.textbox22.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "HORAREAL"))

        Me.TextBox20.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTAL"))
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)

        Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "ORDEN"))

        If Me.CheckBox1.Tag = 0 Then
            Me.CheckBox1.Checked = False
            Me.TextBox10.Visible = False
        Else
            Me.CheckBox1.Checked = True
            Me.TextBox10.Visible = True
        End If

        Me.CheckBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "REVISADO"))

        If Me.CheckBox2.Tag = 0 Then
            Me.CheckBox2.Checked = False
        Else
            Me.CheckBox2.Checked = True
        End If

        ' KMPROXIMO is bound only after the visibility of TextBox10 has been set from ORDEN.
        Me.TextBox10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "KMPROXIMO"))
        LimpiarDatabinds()

        CargarDetalleServicios()
        CargarDetalleProductos()
    End Sub

    ''' <summary>
    ''' Every KeyPress handler discards a character missing from Principal.StringCadena by setting
    ''' Handled. Enter must itself be in that string to reach the focus move, here to the branch box
    ''' TextBox11.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.TextBox11.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' In TextBox2, Enter asks the maintenance question only for a new order whose box is still
    ''' unchecked. It then moves to the kilometre box and swallows the key. Asterisk opens the
    ''' vehicle search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If Me.CheckBox1.Checked = False Then
                        ' DefaultButton2 makes No the default answer, so pressing Enter again
                        ' leaves the order as non-maintenance.
                        If MsgBox("Desea una Orden de Trabajo para Mantenimiento " & vbNewLine, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                            Me.CheckBox1.Checked = True
                            Me.TextBox10.Visible = True
                        Else
                            Me.CheckBox1.Checked = False
                            Me.TextBox10.Visible = False
                        End If
                    End If
                End If
                Me.TextBox3.Focus()
                keyascii = 0
            End If
            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla("VEHICULOS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER", "V.DESVEHICULO", "V.CODVEHICULO", "V.NUMVEHICULO", "Buscar Vehiculos", "V.CODEMPRESA = ", "", "", "V.Chasis", "NºChasis", "CH.Deschofer", "Chofer", "S.DESSUCURSAL", "Sucursal", "", "", "")
                ' A non-zero key stores the vehicle key in the Tag, which Grabar sends, with the
                ' number and the description shown beside it.
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on through kilometre, entry date, entry time, exit date, exit time and actual
    ''' exit date. Unlike TextBox2 and TextBox5, these handlers let the Enter key pass through.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.Fecha1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.Textbox8.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TEXTBOX8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.Fecha2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.TEXTBOX9.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TEXTBOX9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TEXTBOX9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.Fecha3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in the observation box jumps to the service entry box TextBox5.
    ''' </summary>
    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then Me.TextBox5.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox6 and is swallowed. Asterisk searches TIPOSERVICIOS with an empty
    ''' filter argument, and a non-zero key fills the Tag, the number and the description in
    ''' TextBox4.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = Keys.Enter Then
                Me.TextBox6.Focus()
                keyascii = 0
            End If
            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOSERVICIOS", "DESSERVICIO", "CODSERVICIO", "NUMSERVICIO", "Buscar Servicio", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                    Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                    Me.TextBox4.Text = MdBuscador.Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class

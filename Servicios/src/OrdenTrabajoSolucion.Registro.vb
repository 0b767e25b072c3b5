' Drives a work-order solution form: it browses order headers, lets the user edit the proposed
' solution detail, and saves, deletes or prints it. The form moves between a browse mode and an
' edit mode by toggling its toolbar buttons, and the caption of cmdGrabar records whether an edit
' is in progress. Headers are loaded into dtCodigo, and the BindingContext position over that
' table picks the current record. The form's key codes live in control Tags, where 0 means none.
' On load it sets up its tables, clears the fields, restores window state and gradient colours
' from ElriVo.xml, then binds the data; on closing it writes those settings back to the same file.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml
Imports System.IO
Partial Public Class OrdenTrabajoSolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps Color1 and Color2 in step with the two colour pickers, because _Closing saves these
    ''' fields rather than reading the pickers. Refresh repaints the gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. Errors from creating or using the brush are
    ''' swallowed, so a bad rectangle or colour leaves the background unpainted instead of failing
    ''' the paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim GradientBrush As System.Drawing.Brush = Nothing
        Try
            GradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(GradientBrush, Me.ClientRectangle)
        Catch
        Finally

            ' The brush is still Nothing if the constructor threw, so it is disposed only when it
            ' was actually created.
            If Not GradientBrush Is Nothing Then
                GradientBrush.Dispose()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' On every resize the grid is laid out again and the form repainted, so the gradient stretches
    ''' to the new size. Any error from MostrarDatagrid is ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MostrarDatagrid(0)
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml in the assembly's folder, matching keys by the
    ''' form's Name. For a form named "A", key "A" gives the window state, where "1" maximises and
    ''' any other value restores to normal, and keys "AColor1" and "AColor2" give the two gradient
    ''' colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myPath As String = Me.GetType().Assembly().Location
        Dim configFile As New FileInfo(Path.GetDirectoryName(myPath) & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        Dim Nodo As XmlNode
        xmlDoc.Load(configFile.FullName)
        ' This throws if ElriVo.xml, its configuration element or its Usuario element is missing,
        ' and so does every "add" node without key or value attributes.
        For Each Nodo In xmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colours are stored by Color.Name and read back with Color.FromName, or as
                    ' a hex ARGB value when the colour has no known name.
                    TopLeftColor.Color = ColorDesdeNombre(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the same three settings back and saves the whole file. Only "add" nodes that already
    ''' exist are updated, so a key missing from the file is never created and its setting is lost.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim myPath As String = Me.GetType().Assembly().Location
        Dim configFile As New FileInfo(Path.GetDirectoryName(myPath) & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        Dim Nodo As XmlNode
        xmlDoc.Load(configFile.FullName)
        For Each Nodo In xmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimised and normal are both stored as "0", so a form closed while
                    ' minimised reopens normal.
                    If WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the file in place, replacing the one Configuraciones read at load.
        xmlDoc.Save(configFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to KeyPress in Texto. Code 27 is Escape, so Escape closes the form, and closing
    ''' runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, modify and delete are on, and save and cancel are off. The
    ''' Volcar and Borrar buttons that add and remove detail lines are hidden. DeshabilitarBotones
    ''' is its exact inverse, so the two must change together.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the inverse of HabilitarBotones. Navigation and search are off so the current
    ''' record cannot change under an unsaved edit.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo from the database only when CargarDatos is set, then rebinds and clears the
    ''' flag. Navigation clicks therefore reuse the loaded table, and only save, delete and cancel,
    ''' which set the flag, cause a reload.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentOrdenTrabajo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to an empty record. Me.Tag and the control Tags hold key codes, and 0 means
    ''' nothing is selected; Grabar and Eliminar test Val(Me.Tag) against 0. The detail counters
    ''' linea and estadoDetalle restart at 0.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        Me.Tag = 0
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox3.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Visible = False
        TxtMoneda3.Text = ""
        Label2.Text = ""
        Label11.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        CheckBox1.Checked = False
        Fecha1.ResetText()
        Fecha2.ResetText()
        dtDetalleProblema.Rows.Clear()
        dtDetalleSolucion.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        linea = 0
        estadoDetalle = 0
        ' UnSelect can throw once the grid has no data source, so any error here is ignored.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs first in _Load. It creates dtCodigo and dtDescripcion and calls the detail-table
    ''' builders before Limpiar clears those tables' rows.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableDetalleProblema()
        MakeTableDetalleSolucion()

        Label1.Text = "Sucursal*"
        Label3.Text = "Tipo de Comprobante*"
        Label4.Text = "Número"
        Label5.Text = "Fecha de Movimiento"
        Label7.Text = "Fecha de Proceso"
        Label8.Text = "Recepción*"
        Label12.Text = "Observación"
        Label14.Text = "Descripción"
        Label17.Text = "Cliente*"
        Label6.Text = "Marca"
        Label9.Text = "Modelo"
        Label10.Text = "ESN"
        Label19.Text = "Moneda*"
        Label20.Text = "IVA*"
        Label21.Text = "Precio"
        Label23.Text = "Total de la Solucion"

        CheckBox1.Text = "Garantía"

        'fuentes
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.ForeColor = Color.IndianRed

        Label11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label11.ForeColor = Color.IndianRed


        Label22.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label22.ForeColor = Color.IndianRed

        'Botones
        cmdGrabar.Text = "&Grabar"

        'tooltips
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        ' The Escape handler is attached here rather than with Handles, so calling Texto a second
        ' time would attach Salir twice.
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)

    End Sub

    ''' <summary>
    ''' The order matters: tables are built before they are cleared, saved settings are applied
    ''' before binding, and browse mode is set before the first record is shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Me.Texto()
        Me.Limpiar()
        Me.Configuraciones()
        Me.HabilitarBotones()
        Me.VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Me.EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Before editing, the header's closing date is read with style 103, and ISNULL turns no date
    ''' into an empty string, so any non-empty result means the order is closed and cannot be
    ''' edited. If solution lines already exist the user must confirm first.
    ''' </summary>
    Private Sub Modificar()
        Dim strPermiso, message As String

        strPermiso = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo)

        If strPermiso <> "" Then
            message = "Este registro no puede ser modificado por que está cerrado"
            Mensaje(message, Nothing)
            Exit Sub
        End If

        If dtDetalleSolucion.Rows.Count > 0 Then
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Desea modificar el Comprobante"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
                DeshabilitarBotones()
                ' This caption is the edit-in-progress marker that Grabar compares against, so its
                ' exact text must match there.
                cmdGrabar.Text = "&Grabar Mod."
                AgregarNuevoDetalle()
            End If
            frmMensaje.Dispose()
        Else
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            AgregarNuevoDetalle()
        End If

    End Sub
    ''' <summary>
    ''' Saving needs a loaded order (Tag not 0) and at least one solution line. The key codes come
    ''' from Tags through CLng(Val(...)), so an empty or non-numeric Tag is sent as 0.
    ''' </summary>
    Private Sub Grabar()
        If Val(Me.Tag) = 0 Then
            Mensaje("Seleccione una Orden de Trabajo", Nothing)
            cmdModificar.Focus()
        Else
            If dtDetalleSolucion.Rows.Count = 0 Then
                Mensaje("Ingrese el detalle de la solución propuesta", Nothing)
                AgregarNuevoDetalle()
            Else

                ' The solution is inserted only when the edit marker caption is set. If the insert
                ' fails the method returns and the form stays in edit mode, so the user can retry
                ' or cancel.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    If sentOrdenTrabajo.InsertarSolucion(CLng(Val(Me.Tag)), Label16.Text, CLng(Val(TextBox2.Tag)), dtDetalleSolucion, Fecha1.FechaCadena, Fecha2.FechaCadena, CLng(Val(TextBox7.Tag)), CLng(Val(TextBox4.Tag)), CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo, TxtMoneda3.TxtMonedaBase) Then
                        Mensaje("Registro Modificado", Nothing)
                    Else
                        Mensaje("Registro No se Modifico", Nothing)
                        Exit Sub
                    End If
                End If
                ' After a save the voucher is printed, browse mode is restored and CargarDatos is
                ' set, so the next navigation reloads the headers.
                ImprimirComprobante()
                HabilitarBotones()
                cmdModificar.Focus()
                CargarDatos = True
                ' After a modification, the current record stays on screen and only the caption
                ' and detail counters reset. Otherwise the form is cleared, the headers are
                ' reloaded with actualizaDetalle off, and the view jumps to the last header.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                    linea = 0
                    estadoDetalle = 0
                Else
                    Limpiar()
                    actualizaDetalle = False
                    VerificarDatos()
                    actualizaDetalle = True
                    Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                    AsignarDataBinds()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Discards an edit by returning to browse mode and reloading the headers from the database.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdModificar.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Does nothing but refocus when no order is loaded. A closed order is refused with the same
    ''' closing-date check Modificar uses, and deletion needs a Yes from the confirmation dialog.
    ''' </summary>
    Private Sub Eliminar()
        Dim strFecha, Message As String
        If Val(Me.Tag) <> 0 Then

            strFecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo)
            If strFecha <> "" Then
                Message = "Este registro no puede ser eliminado por que está cerrado"
                Mensaje(Message, Nothing)
                Exit Sub
            End If

            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "¿Está seguro de eliminar todos los registros?"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
                ' On success the form is cleared and the header table reloaded; on failure the
                ' current data stays as it was.
                If sentOrdenTrabajo.EliminarSolucion(CLng(Val(Me.Tag)), Label16.Text, CLng(Val(TextBox2.Tag)), dtDetalleSolucion, Fecha1.FechaCadena, Fecha2.FechaCadena, CLng(Val(TextBox7.Tag)), CLng(Val(TextBox4.Tag)), CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registros Eliminados", Nothing)
                Else
                    Mensaje("Registros no fueron Eliminados", Nothing)
                End If
            End If
            frmMensaje.Dispose()
        End If
        cmdModificar.Focus()
    End Sub

    ''' <summary>
    ''' The four navigation methods first reload if CargarDatos is set, then move the
    ''' CurrencyManager position and rebind.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps Position to the range 0 to Count - 1, so on the first row this
        ' stays at 0.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' With 5 rows at position 4, this asks for 5, which is clamped back to 4, so the last
        ' record stays shown.
        Me.BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the search dialog over order headers joined with voucher type, branch, client and
    ''' technician, filtered by company. Each result shows as "NUMOT / type number ESN = esn", with
    ''' branch, client and technician as extra columns.
    ''' </summary>
    Private Sub Buscar()

        MdBuscador.Buscar_Tabla("OTCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN CLIENTES CL ON OT.CODCLIENTE = CL.CODCLIENTE INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOT AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO +' ESN = ' + ISNULL(OT.ESN, '')", "CODOT", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Orden de Trabajo", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "RTRIM(CL.APELLIDO)+' '+RTRIM(CL.NOMBRE)", "Cliente", "T.DESTECNICO", "Técnico", "", "", "")

        ' A key of 0 means no order was chosen, and the current record is left as it was.
        If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
            Me.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar()
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding these controls hold, so they can be bound again without a second
    ''' binding on the same property. A control cannot bind one property twice.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label13.DataBindings.Clear()
        Label15.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label18.DataBindings.Clear()
        ' Repaints the two date controls so they stop showing the values from the removed
        ' bindings.
        Fecha1.Refresh()
        Fecha2.Refresh()


    End Sub

End Class

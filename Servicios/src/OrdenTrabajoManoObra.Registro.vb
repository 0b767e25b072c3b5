' Windows Forms screen that adds labour (mano de obra) detail to an existing work order, and
' deletes it. The user browses order headers held in dtCodigo with the first, previous, next and
' last buttons, or picks one with Buscar. Me.Tag holds the key of the order shown, and 0 means
' none. Modificar asks for a technician and switches to edit mode, Grabar stores the detail
' through sentOrdenTrabajo, and Eliminar removes it. The CargarDatos flag makes the next
' VerificarDatos call reload the order list, and ElriVo.xml keeps the window state and gradient
' colours between sessions.
Imports System.ComponentModel
Partial Public Class OrdenTrabajoManoObra
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours; the colour names are kept in Color1 and
    ''' Color2 so that _Closing can write them back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. Any exception while building or drawing the brush is
    ''' swallowed, so painting never fails the form, and the Finally block disposes the brush only
    ''' if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oLinearGradientBrush As System.Drawing.Brush
        Try
            oLinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oLinearGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not oLinearGradientBrush Is Nothing Then
                oLinearGradientBrush.Dispose()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the grid layout through MostrarDatagrid(0), ignoring any error, and then repaints
    ''' so the background gradient is stretched to the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MostrarDatagrid(0)
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the assembly. For a form whose Name is F, the keys are F (size
    ''' state), FColor1 and FColor2 (colour names). A missing file, element or key/value attribute
    ''' raises an exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim fichero As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) + "\ElriVo.xml")
        Dim I As System.Xml.XmlNode
        Dim xmldocum As New System.Xml.XmlDocument
        ' With no resolver, loading the file does not fetch any external resource it references.
        xmldocum.XmlResolver = Nothing
        xmldocum.Load(fichero.FullName)

        ' Walks every child of configuration/Usuario and skips nodes that are not "add"; a form
        ' name of Orden, for example, matches the keys Orden, OrdenColor1 and OrdenColor2.
        For Each I In xmldocum.Item("configuration").Item("Usuario")
            If I.Name = "add" Then
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximizes the form; any other value, including "0",
                    ' leaves it Normal.
                    If I.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(I.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(I.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the settings back on close, using the same file and key scheme that Configuraciones
    ''' reads. Only "add" entries that already exist are updated and no key is ever added, so a form
    ''' without entries saves nothing new. The window state becomes "1" when maximized and "0"
    ''' otherwise, and the colours come from Color1 and Color2.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim fichero As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) + "\ElriVo.xml")
        Dim I As System.Xml.XmlNode
        Dim xmldocum As New System.Xml.XmlDocument
        xmldocum.XmlResolver = Nothing
        xmldocum.Load(fichero.FullName)

        For Each I In xmldocum.Item("configuration").Item("Usuario")
            If I.Name = "add" Then
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        I.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        I.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    I.Attributes.GetNamedItem("value").Value = Color1
                End If
                If I.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    I.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmldocum.Save(fichero.FullName)
    End Sub

    ''' <summary>
    ''' Attached to KeyPress in Texto. Escape (character code 27) closes the form, which runs
    ''' _Closing and saves the settings; any other key is ignored.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: editing and saving are off, navigation and search are on, and the detail
    ''' add/remove buttons (Volcar, Borrar) are hidden; DeshabilitarBotones sets each of these to
    ''' the opposite state.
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
    ''' Reloads the order-code table for the company only when CargarDatos is set, then rebinds and
    ''' clears the flag, so repeated navigation does not query again. Because dtCodigo is replaced
    ''' by a new table, BindingContext(dtCodigo) afterwards refers to a new position manager that
    ''' starts at the first row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentOrdenTrabajo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to "no order loaded": Me.Tag = 0 makes Grabar and Eliminar refuse to act,
    ''' and the lookup boxes drop their stored keys. Both detail tables are emptied, the grid is
    ''' unbound, and the line counter and detail state go back to 0.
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
        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox3.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Tag = 0
        TextBox10.Text = ""
        TextBox11.Tag = 0
        TextBox11.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        Label2.Text = ""
        Label11.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        Label25.Visible = False
        TxtMoneda4.Visible = False

        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        dtDetalleSolucion.Rows.Clear()
        dtDetalleManoObra.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        linea = 0
        estadoDetalle = 0
        ' With no data source, the current row index may not be valid for UnSelect, so any error
        ' here is ignored.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Must run before Limpiar in _Load, because Limpiar and VerificarDatos clear rows of dtCodigo
    ''' and of the detail tables, which this method creates. It also sets the captions, fonts,
    ''' decimal places and tooltips, and hooks Escape to Salir.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableDetalleSolucion()
        MakeTableDetalleManoObra()
        Label1.Text = "Sucursal*"
        Label3.Text = "Tipo de Comprobante*"
        Label4.Text = "Número"
        Label5.Text = "Fecha de Movimiento"
        Label7.Text = "Fecha de Proceso"
        Label8.Text = "Recepción*"
        Label12.Text = "Técnico"
        Label17.Text = "Cliente*"
        Label6.Text = "Marca"
        Label9.Text = "Modelo"
        Label10.Text = "ESN"
        Label19.Text = "Fecha"
        Label20.Text = "Horas"
        Label21.Text = "Importe"
        Label24.Text = "Total Mano de Obra"
        Label25.Text = "Total Solucion"
        CheckBox1.Text = "Garantía"
        CheckBox2.Text = "Garantía"
        Label14.Text = "Descripción"
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.ForeColor = Color.IndianRed
        Label11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label11.ForeColor = Color.IndianRed
        Label22.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label22.ForeColor = Color.IndianRed
        ' The hours field uses the quantity decimals (CANDECIMALESCANTIDAD), while DecimalMoneda
        ' handles the money fields.
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        DecimalMoneda()
        cmdGrabar.Text = "&Grabar"
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: the tables and captions exist before Limpiar clears them, the saved size and
    ''' colours are applied next, and VerificarDatos loads and binds the order list last.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Me.Texto()
        Me.Limpiar()
        Me.HabilitarBotones()
        Me.Configuraciones()
        Me.VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub Modificar()
        Dim Res As frmMensaje
        Dim Cartel As WinPopup.WinPopup
        ' Style 103 formats FECHACIERRE as dd/mm/yyyy and ISNULL turns a missing date into an
        ' empty string, so any non-empty result means the order has a closing date and may not be
        ' edited.
        If Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
            Principal.Mensaje("Este registro no puede ser modificado por que está cerrado", Cartel)
            Exit Sub
        End If
        ' When labour lines already exist, the user must confirm first; otherwise the same
        ' technician step runs directly.
        If dtDetalleManoObra.Rows.Count > 0 Then
            Res = New frmMensaje
            Res.lblMensaje.Text = "Desea modificar el Comprobante"
            Res.ShowDialog()

            ' DialogResult value 6 is DialogResult.Yes.
            If Res.DialogResult = 6 Then
                ' Opens the lookup for technicians with RECEPCION = 0 in this company; the choice
                ' comes back in Campo_clave_tablas, Campo_numero_tablas and
                ' Campo_descripcion_tablas, and a key of 0 means nothing was chosen.
                Buscar_Tabla("OTTECNICO", "DESTECNICO", "CODTECNICO", "NUMTECNICO", "Buscar Técnico", "RECEPCION = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                    DeshabilitarBotones()
                    ' This caption is the mode flag that Grabar tests before inserting, and Grabar
                    ' sets it back to "&Grabar".
                    cmdGrabar.Text = "&Grabar Mod."
                    'Texto del Encace Detalle
                    AgregarNuevoDetalle()
                Else
                    Principal.Mensaje("Debe ingresar un Técnico", Cartel)
                End If
            End If
            Res.Dispose()
        Else
            Buscar_Tabla("OTTECNICO", "DESTECNICO", "CODTECNICO", "NUMTECNICO", "Buscar Técnico", "RECEPCION = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
                DeshabilitarBotones()
                cmdGrabar.Text = "&Grabar Mod."
                'Texto del Encace Detalle
                AgregarNuevoDetalle()
            Else
                Principal.Mensaje("Debe ingresar un Técnico", Cartel)
            End If
        End If
    End Sub

    Private Sub Grabar()
        Dim Cartel As WinPopup.WinPopup
        ' Both checks must pass before anything is stored: an order must be loaded (Me.Tag
        ' non-zero) and at least one labour line must exist; otherwise a new detail entry is
        ' opened.
        If Val(Me.Tag) = 0 Then
            Principal.Mensaje("Seleccione una Orden de Trabajo", Cartel)
            cmdModificar.Focus()
            Exit Sub
        End If
        If dtDetalleManoObra.Rows.Count = 0 Then
            Principal.Mensaje("Ingrese el detalle de la Mano de Obra", Cartel)
            AgregarNuevoDetalle()
            Exit Sub
        End If

        ' InsertarManoObra runs only in "&Grabar Mod." mode, passing the order, labour lines,
        ' number, dates, technician (TextBox5.Tag), user and company. On failure the method exits
        ' and stays in edit mode; with any other caption the code goes straight on to printing and
        ' reset.
        If cmdGrabar.Text = "&Grabar Mod." Then
            If sentOrdenTrabajo.InsertarManoObra(CLng(Val(Me.Tag)), dtDetalleManoObra, Label16.Text, CLng(Val(TextBox2.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, CLng(Val(TextBox5.Tag)), CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo) = True Then
                Principal.Mensaje("Registro Modificado", Cartel)
            Else
                Principal.Mensaje("Registro No se Modifico", Cartel)
                Exit Sub
            End If
        End If
        Me.ImprimirComprobante()
        Me.HabilitarBotones()
        cmdModificar.Focus()
        ' After saving, the next navigation reloads the order list so the list matches the
        ' database.
        Me.CargarDatos = True
        ' After a modification, the form keeps the current order on screen and only resets the
        ' caption and detail counters. Otherwise it clears the form and reloads the list, with
        ' actualizaDetalle held False only during the reload, then moves to the last order.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
        Else
            Me.Limpiar()
            actualizaDetalle = False
            Me.VerificarDatos()
            actualizaDetalle = True
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1 'Posiciono el puntero al final
            Me.AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Discards the edit by returning to browse mode, blanking the form and forcing a reload, which
    ''' binds the freshly loaded list again from its first row.
    ''' </summary>
    Private Sub Cancelar()
        Me.HabilitarBotones()
        cmdModificar.Focus()
        Me.CargarDatos = True
        Me.Limpiar()
        Me.VerificarDatos()
    End Sub

    ''' <summary>
    ''' Needs a loaded order that has no closing date and a chosen technician, and then a Yes
    ''' confirmation, before EliminarManoObra is called. Focus returns to cmdModificar on every path
    ''' except the closed-order exit.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.Tag) <> 0 Then
            Dim Res As frmMensaje
            Dim Cartel As WinPopup.WinPopup
            If Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
                Principal.Mensaje("Este registro no puede ser eliminado por que está cerrado", Cartel)
                Exit Sub
            End If
            Buscar_Tabla("OTTECNICO", "DESTECNICO", "CODTECNICO", "NUMTECNICO", "Buscar Técnico", "RECEPCION = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
                Res = New frmMensaje
                Res.lblMensaje.Text = "¿Está seguro de eliminar todos los registros?"
                Res.ShowDialog()

                If Res.DialogResult = 6 Then
                    If sentOrdenTrabajo.EliminarManoObra(CLng(Val(Me.Tag)), CLng(Campo_clave_tablas), Label16.Text, CLng(Val(TextBox2.Tag)), dtDetalleSolucion, Fecha1.FechaCadena, Fecha2.FechaCadena, CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo) = True Then
                        ' On success the form is cleared and the order list reloaded, since the
                        ' deleted detail changes what the list shows.
                        Me.Limpiar()
                        Me.CargarDatos = True
                        Me.VerificarDatos()
                        Principal.Mensaje("Registros Eliminados", Cartel)
                    Else
                        Principal.Mensaje("Registros no fueron Eliminados", Cartel)
                    End If
                End If
                Res.Dispose()
            Else
                Principal.Mensaje("Debe ingresar un Técnico", Cartel)
            End If
        End If
        cmdModificar.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method calls VerificarDatos first, so a pending reload happens before the
    ''' position moves, and then rebinds the controls to the new row.
    ''' </summary>
    Private Sub Primero()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Me.VerificarDatos()
        ' The position manager clamps out-of-range positions: at row 0, Anterior asks for -1 and
        ' stays at 0; with 5 rows at row 4, Siguiente asks for 5 and stays at 4.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1 'Posiciono el puntero al final
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Searches order headers joined with comprobante type, branch, client and technician for this
    ''' company. Each entry reads like "15 / A ESN = " when an order has no ESN, with the movement
    ''' date as dd/mm/yyyy and extra branch, client and technician columns.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("OTCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                     "INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
                     "INNER JOIN CLIENTES CL ON OT.CODCLIENTE = CL.CODCLIENTE " & _
                     "INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOT AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO +' ESN = ' + ISNULL(OT.ESN, '')", "CODOT", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Orden de Trabajo", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "RTRIM(CL.APELLIDO)+' '+RTRIM(CL.NOMBRE)", "Cliente", "T.DESTECNICO", "Técnico", "", "", "")
        ' A chosen order sets Me.Tag and loads its header through AsignarDataBindsBuscar; the
        ' browse position in dtCodigo is not moved.
        If CDbl(Campo_clave_tablas) <> 0 Then
            Me.Tag = Campo_clave_tablas
            'CARGAR ENCABEZADO
            AsignarDataBindsBuscar()
        End If
    End Sub

    ''' <summary>
    ''' Removes the data bindings of the header controls so they can be bound to another row; adding
    ''' a second binding to the same property of a control throws. The technician chosen for an edit
    ''' (TextBox5 and Label23) is cleared as well, since it belongs to the previous edit and is not
    ''' bound.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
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
        Fecha1.Refresh()
        Fecha2.Refresh()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label23.Text = ""
    End Sub

End Class

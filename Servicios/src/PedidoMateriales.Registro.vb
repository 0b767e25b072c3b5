' Manages material-order vouchers, each a header (branch, voucher type, technician, work order,
' currency and two exchange rates) plus detail lines edited in a grid. _Load wires events, creates
' the tables, clears the fields, applies the saved window state and gradient colours from
' ElriVo.xml, puts the buttons in browse mode and loads the code list used for navigation. Nuevo
' and Modificar switch to edit mode, Grabar validates and saves through sentPedidoMateriales, and
' Cancelar leaves edit mode. The caption of cmdGrabar tells Grabar and Cancelar whether the edit
' is an insert ("&Grabar") or a modification ("&Grabar Mod."), and CargarDatos marks the code list
' as needing a reload. Closing writes the window state and colours back to the file.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Partial Public Class PedidoMateriales
    Inherits System.Windows.Forms.Form
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Either colour picker lands here, and the refresh makes OnPaintBackground repaint the
        ' whole client area with the new pair.
        Me.Refresh()
        ' Colours are kept by name so that _Closing can write them and Configuraciones can rebuild
        ' them with ColorDesdeNombre, which also reads the hex name of a custom colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Pincel starts as Nothing so that Finally can tell whether the brush was ever created
        ' before disposing it.
        Dim Pincel As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as a
            ' minimized client area can. The empty Catch swallows that, so painting never raises,
            ' and the background is simply left unpainted.
            Pincel = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Pincel, Me.ClientRectangle)
        Catch
        Finally
            If Not Pincel Is Nothing Then
                Pincel.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Errors from MakeStyleDetalle are swallowed so that a resize never stops the form.
            ' The Refresh below then stretches the gradient over the new client size.
            MakeStyleDetalle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Under configuration/Usuario, the "add" entry keyed
    ''' by the form name gives "1" for maximized, and the keys name &amp; "Color1" and name &amp;
    ''' "Color2" give the gradient colours. A missing file or section makes this throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim appAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim FilePath As String = appAsm.Location
        FilePath = System.IO.Path.GetDirectoryName(FilePath)
        Dim Config As New System.IO.FileInfo(FilePath + "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        ' With no resolver, external DTDs and entities named in the file are not fetched while it
        ' loads.
        Doc.XmlResolver = Nothing
        Doc.Load(Config.FullName)
        Dim xNode As Xml.XmlNode
        For Each xNode In Doc("configuration")("Usuario")
            If xNode.Name = "add" Then
                ' Every "add" entry must carry both key and value attributes, because GetNamedItem
                ' returns Nothing for a missing one and reading .Value then throws. For a form
                ' named X, the keys matched are "X", "XColor1" and "XColor2". Any value other than
                ' "1", including "0", leaves the window Normal.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads the same file, overwrites the values of the matching entries and saves it. Only
    ''' entries that already exist are updated and none are added, so a key absent from the file
    ''' stays absent. There is no Try, so a missing or unreadable file raises out of the closing
    ''' handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim appAsm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim FilePath As String = appAsm.Location
        FilePath = System.IO.Path.GetDirectoryName(FilePath)
        Dim Config As New System.IO.FileInfo(FilePath + "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        Doc.XmlResolver = Nothing
        Doc.Load(Config.FullName)
        Dim xNode As Xml.XmlNode
        For Each xNode In Doc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only a maximized window is stored as "1". Minimized and normal both store
                    ' "0", which Configuraciones turns back into Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last stored as colour names.
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Doc.Save(Config.FullName)
    End Sub
    ''' <summary>
    ''' Attached to KeyPress in Texto. Character code 27 is Escape, and closing this way still runs
    ''' _Closing and its save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Valor As Short
        Valor = Asc(e.KeyChar)
        If Valor = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are enabled, save and cancel are
    ''' disabled, and the detail add and remove buttons (Volcar, Borrar) are hidden.
    ''' DeshabilitarBotones sets exactly the opposite state.
    ''' </summary>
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

        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub
    ''' <summary>
    ''' Edit mode, the inverse of HabilitarBotones: only save, cancel and the detail buttons can be
    ''' used.
    ''' </summary>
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

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    Private Sub VerificarDatos()

        ' The list is fetched only when CargarDatos is set, and the flag is cleared afterwards.
        ' Later navigation then reuses the cached table until a save, cancel or delete sets the
        ' flag again.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            ' This replaces the table object itself, so BindingContext(dtCodigo) afterwards refers
            ' to a manager for the new table.
            dtCodigo = sentPedidoMateriales.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    Private Sub Limpiar()
        'Aqui se debe limpiar todos los Textbox
        actualizaDetalle = True
        ' Me.Tag holds the code of the record on screen. 0 means none, which Eliminar checks
        ' before doing anything, and Modificar, Grabar and Eliminar pass Val(Me.Tag) as the record
        ' code.
        Me.Tag = 0


        ' The Tag of each lookup box holds the code behind the text it shows, and Grabar sends
        ' Val(Tag) rather than the text.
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
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Tag = 0
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' TxtMoneda7 is hidden rather than cleared.
        TxtMoneda7.Visible = False
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        Label2.Text = ""
        Label7.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Fecha1.ResetText()

        dtDetalle.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        linea = 0
        estadoDetalle = 0

        ' The grid has just lost its data source and may have no valid current row, so any failure
        ' to unselect is ignored.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Texto()
        'Aqui asignamos los titulos de los Label

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        MakeTableDetalle()


        ' Labels marked with an asterisk correspond to fields that Grabar refuses to save empty.
        Label1.Text = "Sucursal*"
        Label3.Text = "Tipo de Comprobante*"
        Label4.Text = "Número"
        Label5.Text = "Fecha de Movimiento"
        Label8.Text = "Técnico*"
        Label17.Text = "Orden Nº*"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización 1"
        Label10.Text = "Cotización 2"
        Label11.Text = "Precio"
        Label12.Text = "Cantidad"
        Label14.Text = "Material*"
        Label18.Text = "Total del Pedido"

        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.ForeColor = Color.IndianRed
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        ' These two inputs take their number of decimals from CANDECIMALESCANTIDAD instead of the
        ' control's own setting.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TxtMoneda4.Visible = False
        TxtMoneda5.Visible = False
        TxtMoneda6.Visible = False


        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto creates the tables before Limpiar clears them, Configuraciones
        ' applies the saved window after the fields are reset, and VerificarDatos binds the first
        ' record once the buttons are in browse mode.
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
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

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub Nuevo()
        ' Limpiar runs after switching to edit mode, so the new voucher starts from empty fields
        ' and an empty detail grid.
        DeshabilitarBotones()
        Limpiar()

        ' Defaults the branch to the session's SucCodigo, with its number shown in TextBox1 and
        ' its description in Label13.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Fecha1.Text = Now.ToShortDateString

        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        ' Finds the work order linked to this voucher and reads its closing date as dd/mm/yyyy
        ' (style 103), with ISNULL turning a null into "". Any non-empty result means the order is
        ' closed and the voucher is locked.
        Dim CodOt As Long = funcion.Validar_Tabla("CODOT", "OTPEDIDOCABECERA", "CODOTPEDIDO", CStr(Val(Me.Tag)), CStr(EmpCodigo))
        Dim FECHACIERRE As String = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", CStr(CodOt), EmpCodigo)
        If FECHACIERRE <> "" Then
            Mensaje("Este registro no puede ser modificado por que la Orden a la cual hace referencia está cerrada")
            Exit Sub
        End If
        Dim frmMsg As New frmMensaje
        frmMsg.lblMensaje.Text = "Desea modificar el Comprobante"
        frmMsg.ShowDialog()
        If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            ' The new caption is what later makes Grabar call Modificar instead of Insertar, and
            ' makes Cancelar keep the record on screen.
            cmdGrabar.Text = "&Grabar Mod."
            ' Once detail lines exist, branch and voucher type become read-only. Grabar and
            ' Cancelar make them editable again.
            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End If
        frmMsg.Dispose()
        Fecha1.Focus()
    End Sub

    Private Sub Grabar()

        ' Checks run in order, and the first failure shows its message, focuses that field and
        ' stops. For a rate of "abc" the message is "Ingrese una Cotización"; for "0" it is "La
        ' cotización no puede ser 0". IsNumeric is tested before CDec so that CDec never gets
        ' non-numeric text.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox2.Focus()
        ElseIf Label16.Text = "" Then
            Mensaje("Este comprobante no tiene un rango asignado")
            TextBox2.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una fecha de Movimiento")
            Fecha1.Focus()
        ElseIf TextBox7.Text = "" Then
            Mensaje("Ingrese un Técnico")
            TextBox7.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese una Orden")
            TextBox4.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox3.Focus()
        ElseIf Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda1.Focus()
        ElseIf CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotización no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf Not IsNumeric(TxtMoneda2.Text) Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda2.Focus()
        ElseIf CDec(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotización no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf dtDetalle.Rows.Count = 0 Then
            Mensaje("Ingrese el detalle de Pedido")
            ' With no detail rows, the user is sent straight to adding a detail line instead of
            ' saving.
            AgregarNuevoDetalle()

        Else

            If cmdGrabar.Text = "&Grabar" Then
                If sentPedidoMateriales.Insertar(Fecha1.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag), TextBox3.Tag, TxtMoneda1.TxtMonedaBase, _
                                                TxtMoneda2.TxtMonedaBase, dtDetalle, _
                                                IpMaquina, Val(TextBox1.Tag), Val(TextBox2.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    ' A failed save exits while still in edit mode, so the user can correct the
                    ' data and try again.
                    Exit Sub
                End If
            Else
                If sentPedidoMateriales.Modificar(Val(Me.Tag), Label16.Text, Val(TextBox2.Tag), Fecha1.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag), TextBox3.Tag, _
                                                 TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtDetalle, _
                                                 Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If

            ' These steps run only after a successful save. Setting CargarDatos makes the next
            ' navigation reload the code list.
            ImprimirComprobante()
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            TextBox1.ReadOnly = False
            TextBox2.ReadOnly = False
            ' The caption still reflects the mode used for this save. After a modification the
            ' record stays on screen; after an insert the form clears, reloads the list and moves
            ' to its last entry.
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
    End Sub

    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        ' Cancelling a modification leaves the record displayed and only resets the caption and
        ' detail state. Cancelling a new voucher clears the form and reloads the list.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
            Try
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Catch ex As Exception
            End Try
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Nothing is done when no record is loaded (Me.Tag is 0), apart from moving focus.
        If Val(Me.Tag) <> 0 Then

            ' This is the same closed-order check as in Modificar: a voucher whose work order has
            ' a closing date cannot be deleted.
            Dim CodOt As Long = funcion.Validar_Tabla("CODOT", "OTPEDIDOCABECERA", "CODOTPEDIDO", CStr(Val(Me.Tag)), CStr(EmpCodigo))
            Dim FECHACIERRE As String = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", CStr(CodOt), EmpCodigo)
            If FECHACIERRE <> "" Then
                Mensaje("Este registro no puede ser eliminado por que la Orden a la cual hace referencia está cerrada")
                Exit Sub
            End If

            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMsg.ShowDialog()
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The header values and the detail table are sent together to
                ' sentPedidoMateriales.Eliminar. Only on success is the form cleared and the code
                ' list reloaded.
                If sentPedidoMateriales.Eliminar(Val(Me.Tag), Label16.Text, Val(TextBox2.Tag), Fecha1.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag), dtDetalle, _
                                                Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmMsg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        ' Any pending reload runs first, so position 0 refers to the fresh list before
        ' AsignarDataBinds shows that record.
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

End Class

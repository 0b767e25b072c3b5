' A Windows form for one voucher record, with header fields and a detail grid, and browsing
' through a table of record codes. On load it wires events, sets captions, clears the fields and
' reads window state and gradient colours from an XML file beside the assembly. It then enters
' browse mode and loads the codes if the CargarDatos flag asks for it. HabilitarBotones and
' DeshabilitarBotones switch between browse and edit mode, and the cmdGrabar caption ("&Grabar" or
' "&Grabar Mod.") tells Grabar and Cancelar whether an insert or a modification is in progress. On
' closing, the same XML entries are rewritten with the current window state and Color1/Color2.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Reflection
Imports System.Xml
Partial Public Class DevolucionMateriales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Color1 and Color2 keep the colour names
    ''' that _Closing later writes back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. Errors are swallowed; for example, LinearGradientBrush
    ''' throws when the client rectangle has zero width or height, as when the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing when the constructor threw, so this check keeps Dispose from
            ' being called on Nothing.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Any error from MakeStyleDetalle is ignored, so a resize never fails. The refresh then
    ''' repaints the gradient at the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' No exception is handled here: a missing file, a missing configuration/Usuario element or an
    ''' "add" node without a "key" attribute makes the caller fail.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Archivo As Assembly = Assembly.GetExecutingAssembly()
        Dim miDir As String = Archivo.Location
        miDir = Path.GetDirectoryName(miDir)
        Dim FilXml As New IO.FileInfo(miDir & "\ElriVo.xml")
        Dim Docxml As New XmlDocument()
        ' With no resolver, Load fetches no external DTDs or entities.
        Docxml.XmlResolver = Nothing
        Docxml.Load(FilXml.FullName)
        Dim Xlis As XmlNode
        ' Walks the child nodes of configuration/Usuario; the name check below skips anything that
        ' is not an "add" entry, such as XML comments.
        For Each Xlis In Docxml("configuration")("Usuario")
            If Xlis.Name = "add" Then
                ' Keys are matched against the form's Name. For a form named F, key "F" with value
                ' "1" maximizes the window and any other value restores it. Keys "FColor1" and
                ' "FColor2" set the two gradient colours.
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Xlis.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Me.TopLeftColor.Color = ColorDesdeNombre(Xlis.Attributes.GetNamedItem("value").Value.ToString)
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Me.BottomRightColor.Color = ColorDesdeNombre(Xlis.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Updates only entries already present in the file: no "add" element is created, so a key
    ''' missing from the file is never saved. Within this class, Color1 and Color2 are assigned only
    ''' in ColorChanged, and they are written as they stand.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Archivo As Assembly = Assembly.GetExecutingAssembly()
        Dim miDir As String = Archivo.Location
        miDir = Path.GetDirectoryName(miDir)
        Dim FilXml As New IO.FileInfo(miDir & "\ElriVo.xml")
        Dim Docxml As New XmlDocument()
        Docxml.XmlResolver = Nothing
        Docxml.Load(FilXml.FullName)
        Dim Xlis As XmlNode
        For Each Xlis In Docxml("configuration")("Usuario")
            If Xlis.Name = "add" Then
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Xlis.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Xlis.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Xlis.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Xlis.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Xlis.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the same file that was loaded.
        Docxml.Save(FilXml.FullName)
    End Sub
    ''' <summary>
    ''' Registered in Texto. Keys.Escape has the value 27, the character code of Esc, so comparing
    ''' the character code with it detects the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: record and navigation buttons are on, save and cancel are off, and the detail
    ''' add/remove buttons are hidden.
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
    ''' Edit mode, the mirror of HabilitarBotones: only save and cancel are usable, and the detail
    ''' add/remove buttons are shown.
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
    ''' <summary>
    ''' Reloads the code table only when CargarDatos is set, then rebinds and clears the flag. Save,
    ''' delete and cancel set the flag so the next navigation sees fresh data. dtCodigo must already
    ''' exist (Texto creates it), or Rows.Clear fails.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentDevolucionMateriales.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Tag values of 0 mean "no code selected". The form's own Tag holds the current record id,
    ''' which Eliminar and Grabar read.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        Tag = 0
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Tag = 0
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        Label2.Text = ""
        Label7.Text = ""
        Label13.Text = ""
        Label16.Text = ""
        Fecha1.ResetText()
        dtDetalle.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()

        linea = 0
        estadoDetalle = 0
        Try
            ' With no data source, CurrentRowIndex may not be a valid row, so a failure here is
            ' ignored.
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates the code and description tables before anything clears or fills them, which is why
    ''' _Load calls it before Limpiar and VerificarDatos. A "*" in a caption marks a field that
    ''' Grabar refuses to leave empty.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableDetalle()
        Label1.Text = "Sucursal" & "*"
        Label3.Text = "Tipo de Comprobante" & "*"
        Label4.Text = "Número"
        Label5.Text = "Fecha de Movimiento"
        Label17.Text = "Pedido Nº" & "*"
        Label6.Text = "Moneda" & "*"
        Label9.Text = "Cotización 1"
        Label10.Text = "Cotización 2"

        Label12.Text = "Cantidad"
        Label14.Text = "Material" & "*"
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label16.ForeColor = System.Drawing.Color.IndianRed
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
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

        ' Texto runs only once, from _Load. Calling it again would attach Salir a second time.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' The order matters: tables and captions first, then the cleared state, saved settings, browse
    ''' mode, and finally the code load.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Enters edit mode with the caption still "&amp;Grabar", so Grabar inserts. The branch code
    ''' comes from SucCodigo: its number goes in TextBox1 and its name in Label13. Today's date and
    ''' the default currency are filled in.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    Private Sub Modificar()
        ' Finds the order linked to TextBox4.Tag. ISNULL with CONVERT style 103 yields '' when
        ' FECHACIERRE is null, so any non-empty result means the order has a closing date and the
        ' record is locked.
        Dim CodigoOT As Long = funcion.Validar_Tabla("CODOT", "OTPEDIDOCABECERA", "CODOTPEDIDO", TextBox4.Tag, EmpCodigo)
        If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", CStr(CodigoOT), EmpCodigo) <> "" Then
            Mensaje("Este registro no puede ser modificado por que la Orden a la cual hace referencia está cerrada")
            Exit Sub
        End If
        Dim dlgMensaje As New frmMensaje
        dlgMensaje.lblMensaje.Text = "Desea modificar el Comprobante"
        dlgMensaje.ShowDialog()
        If dlgMensaje.DialogResult = DialogResult.Yes Then
            DeshabilitarBotones()
            ' This caption switches Grabar to the Modificar call and makes Cancelar restore the
            ' displayed record instead of clearing it.
            cmdGrabar.Text = "&Grabar Mod."
            ' While detail rows exist, branch and voucher type cannot be edited. Grabar and
            ' Cancelar make them editable again.
            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End If
        dlgMensaje.Dispose()
        Fecha1.Focus()
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, putting focus on the offending field.
    ''' Label16 holds the voucher number, so an empty Label16 is reported as a voucher type with no
    ''' range.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox2.Focus()
            Exit Sub
        End If
        If Label16.Text = "" Then
            Mensaje("Este comprobante no tiene un rango asignado")
            TextBox2.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una fecha de Movimiento")
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese una Orden")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox3.Focus()
            Exit Sub
        End If
        ' IsNumeric is tested first so CDec never sees non-numeric text. For example, "abc" gives
        ' "Ingrese una Cotización", while "0" passes IsNumeric and then gives "La cotización no
        ' puede ser 0".
        If Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotización no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda2.Text) Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotización no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' An empty detail table starts a new detail line instead of saving.
        If dtDetalle.Rows.Count = 0 Then
            Mensaje("Ingrese el detalle de Pedido")
            AgregarNuevoDetalle()
            Exit Sub
        End If
        ' The caption selects the operation. An insert sends IpMaquina and no record id; a
        ' modification sends the record id from Tag and the number from Label16. Val turns an
        ' empty Tag into 0 before CLng.
        If cmdGrabar.Text = "&Grabar" Then
            If sentDevolucionMateriales.Insertar(Fecha1.FechaCadena, CLng(Val(TextBox4.Tag)), CLng(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtDetalle, IpMaquina, CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), UsuCodigo, EmpCodigo, "") Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If sentDevolucionMateriales.Modificar(CLng(Val(Tag)), Label16.Text, CLng(Val(TextBox2.Tag)), Fecha1.FechaCadena, CLng(Val(TextBox4.Tag)), CLng(TextBox3.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtDetalle, CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo, "") Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' Reached only after a successful save. CargarDatos forces the next VerificarDatos to
        ' reload the codes.
        ImprimirComprobante()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        ' After a modification the form keeps showing the same record and only the caption is
        ' reset. After an insert the form is cleared, the codes are reloaded (actualizaDetalle is
        ' off only during that reload), and the position moves to the last code.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            actualizaDetalle = False
            VerificarDatos()
            actualizaDetalle = True
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Cancelling a modification resets the detail counters and rebinds through
    ''' AsignarDataBindsBuscar to restore the shown record. Cancelling a new record clears the form
    ''' and reloads the codes.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
            AsignarDataBindsBuscar()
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
        ' Nothing happens when no record is loaded (Tag is 0). The closed-order check matches the
        ' one in Modificar.
        If Val(Tag) <> 0 Then
            Dim CodigoOT As Long = funcion.Validar_Tabla("CODOT", "OTPEDIDOCABECERA", "CODOTPEDIDO", TextBox4.Tag, EmpCodigo)
            If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", CStr(CodigoOT), EmpCodigo) <> "" Then
                Mensaje("Este registro no puede ser eliminado por que la Orden a la cual hace referencia está cerrada")
                Exit Sub
            End If
            Dim dlgMensaje As New frmMensaje
            dlgMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            dlgMensaje.ShowDialog()
            If dlgMensaje.DialogResult = DialogResult.Yes Then
                ' On success the form is cleared and the codes are reloaded at once, because
                ' CargarDatos is set just before VerificarDatos.
                If sentDevolucionMateriales.Eliminar(CLng(Val(Tag)), Label16.Text, CLng(Val(TextBox2.Tag)), Fecha1.FechaCadena, CLng(Val(TextBox4.Tag)), dtDetalle, CLng(Val(TextBox1.Tag)), UsuCodigo, EmpCodigo, "") Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            dlgMensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step first reloads the codes if flagged, then moves the binding position of
    ''' dtCodigo and rebinds. The CurrencyManager clamps Position to the valid range, so Anterior on
    ''' the first row or Siguiente on the last leaves the position unchanged.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub


End Class

' A Windows Forms screen for maintaining service types. It shows one record at a time (code,
' description and unit cost) and lets the user create, edit, delete, browse, search and print
' records. It also keeps the window state and background gradient colours in an ElriVo.xml file
' next to the executable. Browsing moves a binding position over dtCodigo, a list of keys, and
' AsignarDataBinds then fetches that key's detail row into dtDescripcion and copies its fields
' into the text boxes. The CargarDatos flag decides when the key list is reloaded. Grabar and
' Cancelar tell an insert from an update by the caption of cmdGrabar.
Imports System.IO
Imports System.Xml
Public Class TipoServicio
    ''' <summary>
    ''' Data access object used for every list, read, insert, update and delete on this screen.
    ''' </summary>
    Dim senttiposervicios As New SentTipoServicios.SentTipoServicios
    ''' <summary>
    ''' True means dtCodigo must be reloaded before the next browse. It starts True so the first
    ''' VerificarDatos loads the list, and save, cancel and delete set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the key list whose CODSERVICIO column drives navigation, and dtDescripcion
    ''' holds the fields of the record being shown. Texto creates both, and the later code replaces
    ''' them with tables returned by the data layer.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed as a Byte to informe.infTipoServicio. It starts at 1, and a right-click
    ''' on cmdReporte changes it.
    ''' </summary>
    Dim tipo As Integer = 1

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Colour names captured in ColorChanged and written back to the XML file in _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Repaints so the gradient uses the new colour, then records both names. Color.Name gives a
    ''' known colour name or a hex ARGB string for custom colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. A zero-sized client area, as when the form is
    ''' minimized, makes the brush constructor throw, and the empty Catch then just skips painting.
    ''' Finally releases the brush in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradient As Brush
        Try
            gradient = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(gradient, Me.ClientRectangle)
        Catch

        Finally
            If Not gradient Is Nothing Then gradient.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from the whole ClientRectangle, so a resize must repaint the full
    ''' surface and not only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Entries under configuration/Usuario are
    ''' matched by the form's Name: Name holds "1" for maximized, and Name+"Color1"/"Color2" hold
    ''' colour names.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim MyFileInfo As System.IO.FileInfo = New System.IO.FileInfo(String.Concat(Path.GetDirectoryName(MyAssembly.Location), "\ElriVo.xml"))

        Dim Doc As XmlDocument
        Doc = New XmlDocument
        Doc.Load(MyFileInfo.FullName)
        Dim NodoTipo As XmlNode

        ' The indexer chain returns the first configuration element and its first Usuario child.
        ' Only add elements are examined, so comments or other nodes inside Usuario are skipped.
        For Each NodoTipo In Doc("configuration")("Usuario")
            If NodoTipo.Name = "add" Then
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A value of exactly "1" maximizes the form, and any other value restores it
                    ' to normal.
                    If NodoTipo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form's Name plus a suffix; for example, a form named
                ' TipoServicio reads TipoServicioColor1 and TipoServicioColor2.
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(NodoTipo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(NodoTipo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reverses Configuraciones when the form closes. It reloads the file, overwrites the values of
    ''' the add entries whose keys match, and saves. Keys absent from the file are not created, so
    ''' those settings are not stored. Color1 and Color2 are only filled once a ColorChanged event
    ''' has fired during this session.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim MyFileInfo As System.IO.FileInfo = New System.IO.FileInfo(String.Concat(Path.GetDirectoryName(MyAssembly.Location), "\ElriVo.xml"))

        Dim Doc As XmlDocument
        Doc = New XmlDocument
        Doc.Load(MyFileInfo.FullName)
        Dim NodoTipo As XmlNode

        For Each NodoTipo In Doc("configuration")("Usuario")
            If NodoTipo.Name = "add" Then
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        NodoTipo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoTipo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    NodoTipo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoTipo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    NodoTipo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole document to the same path it was read from.
        Doc.Save(MyFileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto; character 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: only Grabar and Cancelar are off. DeshabilitarBotones sets the exact inverse
    ''' for edit mode, so a new button must be added to both.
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
    ''' <summary>
    ''' Reloads the key list only when CargarDatos is set, binds the current row, then clears the
    ''' flag. dtCodigo must already exist, which Texto ensures, because its rows are cleared before
    ''' the new table from DsRecorrerCodigo replaces it.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = senttiposervicios.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 marks that no stored record is loaded; Eliminar refuses to act while it is 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
    End Sub
    ''' <summary>
    ''' Must run before VerificarDatos because it creates both tables. The "&amp;Grabar" caption set
    ''' here is the exact text that Grabar and Cancelar compare against to choose between insert and
    ''' update, so renaming it changes that logic.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Costo Unitario"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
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
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables and VerificarDatos then fills them, after
    ''' Configuraciones has applied the saved size and colours.
    ''' </summary>
    Private Sub TipoServicio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Call AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
    ''' <summary>
    ''' Limpiar resets Tag to 0 and the caption is still "&amp;Grabar", so the next Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked, and the changed caption sends Grabar and Cancelar down their update
    ''' paths. The record key stays in TextBox1.Tag from the last binding.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Checks the three fields in screen order and focuses the first empty one. If a save fails it
    ''' returns while still in edit mode, so the user can correct the data and retry.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Call Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Call Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text.Trim = "" Then
            Call Mensaje("Ingrese un Costo")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            If senttiposervicios.Insertar(TextBox1.Text, TextBox2.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) = True Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' An update is identified by the internal key in Tag, not by the visible code, so the
            ' code text itself could also change.
            If senttiposervicios.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) = True Then
                Call Mensaje("Registro Modificado")
            Else
                Call Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        ' After an update the caption is restored and the record stays on screen. After an insert
        ' the list is reloaded, and the last row of the reloaded list is selected and displayed.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving and marks the list for reload. After a cancelled insert it
    ''' reloads at once and shows the record at the current position; after a cancelled edit only
    ''' the caption is restored.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' Acts only when a stored record is loaded (Tag not 0). The user must confirm in the modal
    ''' frmMensaje. On success the screen is cleared and the list reloaded; the dialog is disposed
    ''' either way.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim frmMens As New frmMensaje()
            frmMens.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frmMens.ShowDialog()
            If frmMens.DialogResult = DialogResult.Yes Then
                If senttiposervicios.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmMens.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        Call VerificarDatos()
        ' The binding manager clamps Position to the range of existing rows; with 5 rows at
        ' position 0, subtracting 1 leaves it at 0, and at position 4 adding 1 in Siguiente leaves
        ' it at 4.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla returns its choice in Campo_clave_tablas. Only a non-zero key is loaded, and
    ''' dtCodigo's position is left where it was, so later browsing continues from the previous row.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("TIPOSERVICIOS", "DESSERVICIO", "CODSERVICIO", "NUMSERVICIO", "Buscar Tipo Servicio", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Detaches the controls so that new bindings can be added without clashing with old ones.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Works in two steps. First, binding Tag to dtCodigo copies the current row's CODSERVICIO into
    ''' it. Then that key fetches the detail row, whose fields are bound into the boxes. All
    ''' bindings are finally removed, so the boxes keep plain copies and edits never flow back into
    ''' either table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODSERVICIO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = senttiposervicios.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSERVICIO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSERVICIO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COSTOUNITARIO"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Call LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from the search instead of dtCodigo's current
    ''' row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = senttiposervicios.DsRecorrerDescripcion(Val(parametro))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSERVICIO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSERVICIO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COSTOUNITARIO"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Call LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' StringCadena is the set of accepted characters, and anything outside it is swallowed through
    ''' e.Handled. Enter moves on only if character 13 is itself in StringCadena, because the ElseIf
    ''' is reached only after the membership test passes. The other two KeyPress handlers follow the
    ''' same pattern.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys cycle focus through the three fields. Here both arrows go to TextBox2, and in
    ''' TxtMoneda1 Down wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Passes the save button, both boxes, the table and column names and the company code to
    ''' funcion.crear_validated_codigo, then shows whatever text it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODSERVICIO", "TIPOSERVICIOS", "NUMSERVICIO", EmpCodigo))
    End Sub
#Region "REPORTES"
    ''' <summary>
    ''' Each call builds a new viewer and report, fills it from informe.infTipoServicio in the order
    ''' held by tipo, and shows it maximized without blocking this form.
    ''' </summary>
    Private Sub infTipoServicio()
        Ver = New VerInformes
        reporte = New Reportes.infTipoServicio
        reporte.SetDataSource(informe.infTipoServicio(CByte(tipo)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region
    ''' <summary>
    ''' A right-click chooses the order before a normal click prints. An answer of "2" sets tipo to
    ''' 1, and anything else, including an empty answer from Cancel, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim R As String = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If R = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTipoServicio()
    End Sub
End Class

' A Windows Forms maintenance form for rows of the MECANICO table. A SentMecanico object loads the
' list of record keys into dtCodigo, and the form's BindingContext position over that table picks
' the current key. AsignarDataBinds then fetches that record's detail into dtDescripcion and
' copies its columns into the text boxes. Grabar, Cancelar and Eliminar set CargarDatos so that
' VerificarDatos reloads the key list on the next navigation. Window state and the two gradient
' colours are read from ElriVo.xml beside the assembly on load and written back on close.
Imports SentMecanico

Public Class Mecanico
    ''' <summary>
    ''' Data-access object for every query, insert, update and delete this form runs.
    ''' </summary>
    Private SentMecanico As New SentMecanico.SentMecanico
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo. It starts True so the first
    ''' navigation loads the list, and it is set again after each successful save, cancel or delete.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per record key (CODMECANICO). Only its BindingContext position is used for
    ''' navigation; its rows are never shown directly.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail columns of the single record being shown, refetched by key on every move or search.
    ''' </summary>
    Private dtDescripcion As DataTable

    ''' <summary>
    ''' Report order passed to informe.infmecanico: 1 when the user answers "2" at the right-click
    ''' prompt, otherwise 0, which is also the default.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Colour names captured on each colour change so that _Closing can write them to the XML file.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so the gradient picks up the new colour, then stores both Color.Name values. Name
    ''' is the known-colour name, or a hex ARGB string for custom colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour, in place of a plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            ' An exception from building the brush or filling the rectangle is swallowed by the
            ' empty Catch, so a failed paint leaves the background unpainted instead of raising.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing if the constructor threw, so only a created brush is disposed.
            If Not (brush Is Nothing) Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A resize changes ClientRectangle, so a full repaint is forced to stretch the gradient over
    ''' the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' ElriVo.xml must exist next to the running assembly and hold configuration/Usuario. Every add
    ''' child needs key and value attributes, because GetNamedItem returns Nothing for a missing
    ''' one.
    ''' </summary>
    Private Sub Configuraciones()
        Dim m_Assembly As Reflection.Assembly
        m_Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim m_Direccion As String = m_Assembly.Location
        Dim m_Dir As String = m_Direccion
        m_Dir = System.IO.Path.GetDirectoryName(m_Direccion)

        Dim m_Archivo As System.IO.FileInfo
        m_Archivo = New System.IO.FileInfo(m_Dir & "\ElriVo.xml")

        Dim m_XmlDoc As New Xml.XmlDocument
        Dim m_XmlNodes As Xml.XmlNode
        m_XmlDoc.Load(m_Archivo.FullName)

        ' Keys are matched against the form's Name: for a form named Mecanico, key "Mecanico" with
        ' value "1" maximizes it, any other value gives Normal, and "MecanicoColor1" and
        ' "MecanicoColor2" hold the two colour names.
        For Each m_XmlNodes In m_XmlDoc("configuration")("Usuario")

            If m_XmlNodes.Name = "add" Then
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If m_XmlNodes.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(m_XmlNodes.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(m_XmlNodes.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It only overwrites values of add nodes whose keys already exist;
    ''' missing keys are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim m_Assembly As Reflection.Assembly
        m_Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim m_Direccion As String = m_Assembly.Location
        Dim m_Dir As String = m_Direccion
        m_Dir = System.IO.Path.GetDirectoryName(m_Direccion)

        Dim m_Archivo As System.IO.FileInfo
        m_Archivo = New System.IO.FileInfo(m_Dir & "\ElriVo.xml")

        Dim m_XmlDoc As New Xml.XmlDocument
        Dim m_XmlNodes As Xml.XmlNode
        m_XmlDoc.Load(m_Archivo.FullName)

        For Each m_XmlNodes In m_XmlDoc("configuration")("Usuario")

            If m_XmlNodes.Name = "add" Then
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Writes "1" for a maximized window and "0" otherwise, the same encoding
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        m_XmlNodes.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        m_XmlNodes.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    m_XmlNodes.Attributes.GetNamedItem("value").Value = Color1
                End If
                If m_XmlNodes.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    m_XmlNodes.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is saved back to the same path, so other forms' entries are preserved
        ' as loaded.
        m_XmlDoc.Save(m_Archivo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto: Escape (27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, new, edit, delete and report are enabled, while save and
    ''' cancel are disabled.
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

    ''' <summary>
    ''' Edit mode is the exact inverse of browse mode. Only save and cancel stay usable, so the
    ''' current position cannot move while a record is being typed.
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
        cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the key list only when flagged. The old table's rows are cleared, then the reference
    ''' is replaced, which gives BindingContext a fresh position of 0 for the new object. dtCodigo
    ''' must already exist, which Texto guarantees.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = Me.SentMecanico.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks that no stored record is loaded; Eliminar refuses to act on it.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Besides captions and tooltips, this creates the two empty tables that VerificarDatos and
    ''' AsignarDataBinds clear before replacing, so it must run before either.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Nombres"
        Label3.Text = "Telefonos"
        Label4.Text = "Cargo"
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

        ' Wires Escape-to-close at runtime, since Salir has no Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables before VerificarDatos touches them, and the colours
    ''' and window state are applied before the first record is shown.
    ''' </summary>
    Private Sub Mecanico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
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

    ''' <summary>
    ''' Enters edit mode with empty fields. TextBox4 is unlocked because Modificar locks it.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
        TextBox4.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Locks the code and position fields, and relabels the save button. Grabar and Cancelar test
    ''' that exact label to tell an update from an insert.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        TextBox4.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Requires code, position and name to be non-blank, in that order, focusing the first empty
    ''' one. Any failure, validation or database, returns while still in edit mode.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Return
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un Cargo")
            TextBox4.Focus()
            Return
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Nombre")
            TextBox2.Focus()
            Return
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' An insert sends the typed code, the position key held in TextBox4.Tag, name and
            ' phones.
            If Me.SentMecanico.Insertar(TextBox1.Text, TextBox4.Tag, TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' An update identifies the row by the key in TextBox1.Tag, loaded by navigation or
            ' search. It sends no position because TextBox4 was locked.
            If Me.SentMecanico.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Flags a reload so the next navigation sees the changed data.
        CargarDatos = True
        ' After an update the edited values stay on screen. After an insert the list is reloaded
        ' at once and the last row is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub

    ''' <summary>
    ''' Leaves edit mode and discards what was typed.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' When cancelling an edit, the stored record is re-read by its key to undo the changes.
        ' When cancelling a new record, the fields stay blank and only the key list is reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            TextBox4.ReadOnly = False
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when a stored record is loaded (Tag not 0) and the user answers Yes in frmMensaje.
    ''' On success the fields are cleared and the key list is reloaded from row 0.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If Me.SentMecanico.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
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

    ''' <summary>
    ''' Each navigation method first makes sure the key list is current, then moves the position and
    ''' shows that record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps position to the row range, so Anterior on row 0 stays on row
        ' 0, and Siguiente on the last row stays there.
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

    ''' <summary>
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, and 0 means nothing was chosen.
    ''' The list position is not moved, so later navigation continues from the previous row.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("MECANICO", "NOMBRE", "CODMECANICO", "NUMMECANICO", "Buscar Mecanico", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Clearing bindings after each fill turns the bound controls into plain copies, so typing in
    ''' them never writes into dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The binding to Tag pushes the current dtCodigo row's CODMECANICO into TextBox1.Tag at once.
    ''' That key then fetches the detail row, and each new binding copies one column into its
    ''' control. The final clear detaches them all, leaving only the copied values.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMECANICO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = Me.SentMecanico.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMECANICO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONOS"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCARGO"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCARGO"))
        Label5.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESCARGO"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same copy-by-binding as AsignarDataBinds, but the key comes from the caller rather than the
    ''' list position. TextBox1.Tag is left as the caller set it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = Me.SentMecanico.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMECANICO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONOS"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCARGO"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCARGO"))
        Label5.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESCARGO"))
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed. Enter, if allowed there, moves on to the
    ''' position field.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox4.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Besides filtering, Enter moves to the name field, and "*" (42) opens the position lookup. A
    ''' chosen row fills key, number and description, and both keys are consumed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
                keyascii = 0
            End If
            If keyascii = 42 Then
                MdBuscador.Buscar_Tabla("CARGO", "DESCARGO", "CODCARGO", "NUMCARGO", "Buscar Cargo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then cmdGrabar.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus in the order TextBox1, TextBox4, TextBox2, TextBox3 and back to
    ''' TextBox1; the other KeyDown handlers follow the same ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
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
    ''' The text returned by the code check is passed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODMECANICO", "MECANICO", "NUMMECANICO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Checks the typed position number against the CARGO table, passing Label5 to the helper
        ' along with the field.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label5, "CODCARGO", "CARGO", "DESCARGO", "NUMCARGO", EmpCodigo))
    End Sub

#Region " Informe Mecanico "
    ''' <summary>
    ''' Builds the report from informe.infmecanico using the current tipo and shows it maximized in
    ''' a new viewer window.
    ''' </summary>
    Private Sub infmecanico()
        Ver = New VerInformes
        reporte = New Reportes.infmecanico
        reporte.SetDataSource(informe.infmecanico(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

    ''' <summary>
    ''' A right click only sets the order; the click that follows opens the report. Entering "2"
    ''' selects tipo 1, and anything else, including cancel, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            If InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico") = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Me.infmecanico()
    End Sub
End Class

' Maintains the records of the MONEDA table, which have a code, a description, a symbol, a
' priority flag and a decimals flag. A key list for the current company is loaded into dtCodigo
' and walked with the form's binding manager. Each move reads the key at the current position,
' fetches that record's detail row into dtDescripcion, and copies it into the controls. Insert,
' modify and delete go through sentmoneda. The Grabar button's caption marks whether a save
' inserts or modifies, and CargarDatos marks when the key list must be fetched again. Window state
' and the two gradient colors are read from an XML file on load and written back on close.
Imports System.IO
Imports System.Xml
Imports vbWindowsUI
Public Class Monedas
    ''' <summary>
    ''' Every insert, modify, delete and record lookup in this form goes through this object, always
    ''' scoped by EmpCodigo or a record key.
    ''' </summary>
    Dim sentmoneda As New sentMonedas.Monedas
    ''' <summary>
    ''' True means dtCodigo must be fetched again before the next navigation. It starts True so that
    ''' the first VerificarDatos call in _Load fills the list, and saves, cancels and deletes set it
    ''' again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the key column CODMONEDA of every record. The binding manager's Position over this
    ''' table is the form's notion of the current record.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the detail row of the record being shown, and is replaced on every lookup.
    ''' </summary>
    Private dtDescripcion As DataTable
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Only 0 or 1 is ever stored here; it is set by a right click on cmdReporte and passed to
    ''' informe.infMoneda. It stays 0 until the user chooses otherwise.
    ''' </summary>
    Dim tipo As Integer 'orden del reporte

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints the form so that OnPaintBackground draws the gradient with the new colors at
        ' once.
        Me.Refresh()
        ' The names are kept for _Closing and read back through ColorDesdeNombre in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' If creating the brush throws, as it can for a zero-sized client rectangle, the error is
    ''' swallowed and the background stays unpainted. The Finally block disposes the brush only if
    ''' it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

#Region " Mis Funciones "

    ''' <summary>
    ''' The gradient depends on the client size, so every resize forces a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, an "add"
    ''' key equal to the form Name holds "1" for maximized and anything else for normal. Keys Name
    ''' &amp; "Color1" and Name &amp; "Color2" hold color names. Renaming the form orphans these
    ''' entries. Load throws if the file is missing.
    ''' </summary>
    Private Sub Configuraciones()
        Dim NavAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dir As String
        dir = Path.GetDirectoryName(NavAssembly.Location)
        Dim fi As FileInfo = New FileInfo(dir + "\ElriVo.xml")
        Dim doc As XmlDocument
        Dim node As XmlNode
        doc = New XmlDocument
        doc.Load(fi.FullName)
        ' Each child of Usuario is tested against all three keys independently. If a key appears
        ' more than once, the last matching node wins.
        For Each node In doc("configuration")("Usuario")
            If (node.Name = "add") Then
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (node.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file but writes instead of reads. It changes only the
    ''' value of existing add nodes, so a key absent from the file is never created and that setting
    ''' is not kept. Any error from Load or Save escapes the Closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim NavAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim dir As String
        dir = Path.GetDirectoryName(NavAssembly.Location)
        Dim fi As FileInfo = New FileInfo(dir + "\ElriVo.xml")
        Dim doc As XmlDocument
        Dim node As XmlNode
        doc = New XmlDocument
        doc.Load(fi.FullName)
        For Each node In doc("configuration")("Usuario")
            If (node.Name = "add") Then
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Every state other than Maximized, minimized included, is written as "0".
                    ' Configuraciones reads that back as Normal, so a form closed while minimized
                    ' reopens normal.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Attached to KeyPress in Texto rather than by Handles; closes the form when the character is
    ''' Escape (27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode: every command is available except Grabar and Cancelar. DeshabilitarBotones sets
    ''' exactly the opposite state for editing.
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
    ''' The key list is fetched again only when CargarDatos is set. AsignarDataBinds then shows
    ''' whatever row the binding manager's position points at. dtCodigo must already exist, which is
    ''' why _Load calls Texto first.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentmoneda.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' A Tag of 0 means no stored record is shown. Eliminar skips deletion and Cancelar skips
    ''' reloading when they see it.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        RadioButton2.Checked = True
        FlatCheckBox1.Checked = False
    End Sub
    ''' <summary>
    ''' Besides setting captions and tooltips, this creates the empty dtCodigo and dtDescripcion
    ''' tables that VerificarDatos and AsignarDataBinds clear before replacing. It must run before
    ''' either of them and only once, since each call adds Salir to KeyPress again.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripcion"
        Label3.Text = "Simbolo"
        GroupBox1.Text = "Prioridad"
        RadioButton1.Text = "Si"
        RadioButton2.Text = "No"
        FlatCheckBox1.Text = "Decimales"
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
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region " Codigo Propio "

    ''' <summary>
    ''' Order matters here. Texto creates the tables before VerificarDatos uses them, and
    ''' Configuraciones restores size and colors before the first record is shown. Because
    ''' CargarDatos starts True, VerificarDatos loads the list and shows the row at position 0.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        VerificarDatos()
    End Sub

#End Region

#Region " Botones de comando "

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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infMoneda()
    End Sub


#End Region

#Region " Procesos "

    ''' <summary>
    ''' The Grabar caption is left as "&amp;Grabar", so the next save takes the insert path. Limpiar
    ''' sets the Tag to 0.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The code box is locked, and the caption "&amp;Grabar Mod." is the marker Grabar and Cancelar
    ''' test to choose the modify path.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Only an empty code is rejected here. A selected RadioButton1 becomes priority 1, and
    ''' anything else becomes 0.
    ''' </summary>
    Private Sub Grabar()
        Dim prioridad As Integer
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If RadioButton1.Checked = True Then
            prioridad = 1
        Else
            prioridad = 0
        End If
        ' The caption alone selects insert or modify. Modify passes the Tag as the key, so after
        ' Buscar sets Tag to 5, record 5 is updated.
        If cmdGrabar.Text = "&Grabar" Then
            If sentmoneda.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, prioridad, FlatCheckBox1.Checked, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' On failure the form returns while still in edit mode, so the user can correct
                ' the fields and save again.
                Exit Sub
            End If
        Else
            If sentmoneda.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, TextBox3.Text, prioridad, FlatCheckBox1.Checked, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Set before the branch so the list is fetched again on the next navigation, including the
        ' record just inserted.
        CargarDatos = True
        ' After a modify, only the caption is restored and the fields keep the edited values.
        ' After an insert, the list is reloaded and the last position is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' In modify mode, a nonzero Tag is used to read the stored record back, which discards the
    ''' edits; otherwise the fields are cleared. In insert mode, the fields are cleared and the list
    ''' is reloaded, showing the row at the current position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            If Val(TextBox1.Tag) <> 0 Then
                AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
            Else
                Limpiar()
            End If
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    ''' <summary>
    ''' With Tag 0 nothing is deleted and only the focus moves. Otherwise the delete needs a Yes
    ''' from frmMensaje, and a successful delete reloads the list and shows whatever row the
    ''' position now points at.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) = 0 Then
        Else
            Dim FrmM As New frmMensaje
            FrmM.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            FrmM.ShowDialog()
            If FrmM.DialogResult = DialogResult.Yes Then
                If sentmoneda.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            FrmM.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step calls VerificarDatos first, so a pending reload happens before the
    ''' position changes. The binding manager clamps Position to the valid range: with 3 rows at
    ''' position 2, Siguiente asks for 3 and stays on 2, and Anterior at 0 stays on 0.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' After Buscar_Tabla returns, a nonzero Campo_clave_tablas is taken as the chosen key, stored
    ''' in the Tag and displayed. Zero leaves the form unchanged, and the list position does not
    ''' move.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "SIMBOLO", "Simbolo", "", "", "", "", "", "", "")
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub
    ''' <summary>
    ''' Removing every binding leaves the controls holding plain values, no longer tied to tables
    ''' that are later cleared or replaced.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        GroupBox1.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' A temporary binding of the Tag to CODMONEDA reads the key at the current position. For
    ''' example, position 2 holding key 7 sets the Tag to 7 and fetches the detail row for 7. The
    ''' detail fields are then copied through bindings, and a PRIORIDAD or DECIMALES value of 0
    ''' becomes No or unchecked, while any other value becomes Si or checked.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMONEDA"))
        dtDescripcion.Rows.Clear()
        Me.dtDescripcion = Me.sentmoneda.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "SIMBOLO"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        FlatCheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DECIMALES"))
        If FlatCheckBox1.Tag = 0 Then
            FlatCheckBox1.Checked = False
        Else
            FlatCheckBox1.Checked = True
        End If
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        ' Unbinding at the end keeps the shown values as copies, so editing them never writes back
        ' into dtCodigo or dtDescripcion.
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Works like AsignarDataBinds, but takes the key as a parameter instead of reading it from
    ''' dtCodigo. The list position is left untouched and the Tag is not rebound, so the caller's
    ''' Tag stays as the key.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        Me.dtDescripcion = Me.sentmoneda.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "SIMBOLO"))
        GroupBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "PRIORIDAD"))
        FlatCheckBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "DECIMALES"))
        If FlatCheckBox1.Tag = 0 Then
            FlatCheckBox1.Checked = False
        Else
            FlatCheckBox1.Checked = True
        End If
        If GroupBox1.Tag = 0 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is discarded by setting Handled. Enter moves the
    ''' focus on only if character 13 is in StringCadena. The three handlers chain TextBox1,
    ''' TextBox2, TextBox3 and then cmdGrabar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle the focus through the three text boxes with wraparound: Up from TextBox1
    ''' goes to TextBox3, and Down from TextBox3 returns to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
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
    ''' Runs each time TextBox1 passes validation and loses focus, in browse mode as well as
    ''' editing; the text returned by funcion.crear_validated_codigo is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODMONEDA", "MONEDA", "NUMMONEDA", EmpCodigo))

    End Sub
#End Region

#Region "reportes"
    ''' <summary>
    ''' Each click builds a new viewer and report, filled with the data from informe.infMoneda for
    ''' the current order in tipo. The viewer is shown maximized and modeless, with its group tree
    ''' hidden.
    ''' </summary>
    Private Sub infMoneda()
        ver = New VerInformes
        reporte = New Reportes.infMoneda
        reporte.SetDataSource(informe.infMoneda(tipo))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

#End Region

    ''' <summary>
    ''' A right click only chooses the report order. An answer of "2" sets tipo to 1, and any other
    ''' answer, including the empty string InputBox returns on cancel, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim respuesta As String
            respuesta = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If respuesta = "2" Then
                tipo = 1 'codigo
            Else
                tipo = 0 'alfabetico
            End If
        End If
    End Sub
End Class

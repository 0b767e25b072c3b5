' Maintains voucher-type records for the current company: each has a code, a description, a ledger
' account and eight option flags, and every read and write goes through SentComprobante. To
' browse, a list of keys is loaded into dtCodigo, and its BindingContext position marks the
' current record. For each record the full row is fetched into dtDescripcion and shown through
' bindings that are added and then removed again. Browse and edit modes are set by the button
' states and by the cmdGrabar caption, and CargarDatos forces the key list to reload after
' changes. Window state and gradient colours are read from and saved to ElriVo.xml next to the
' assembly.
Option Explicit On 
Imports System.Drawing.Drawing2D
Imports SentTipoComprobante
Public Class TipoComprobante
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Single data-access object used by every load, insert, update and delete on this form.
    ''' </summary>
    Private SentComprobante As New SentTipoComprobante.TipoComprobante()
    ''' <summary>
    ''' True means dtCodigo must be refetched on the next VerificarDatos call. It starts True so the
    ''' first call loads the list.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record keys (CODCOMPROBANTE) used only for navigation. It is replaced by a new table
    ''' on each reload.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail of the record being shown, fetched by key. It is replaced every time a record is
    ''' displayed.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to the report query. It stays 0 until a right click on cmdReporte sets
    ''' it to 1 for the numeric order.
    ''' </summary>
    Dim tipo As Integer
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region


    ''' <summary>
    ''' Colour names, set only in ColorChanged. _Closing writes them back to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Dim Compras, Ventas, Cobros, Pagos, Inventario, Conventas, Concompras, Ncredito, Ndebito, Otros As Integer
    ''' <summary>
    ''' Repaints at once so the gradient shows the new colour, then keeps the names for saving on
    ''' close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Colours are stored by name so Configuraciones can rebuild them with ColorDesdeNombre.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub ' ColorChanged
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour, stretched over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground _
    (ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim Brush As Brush

        Try

            ' A zero-size client area, as when minimised, makes the gradient brush constructor
            ' throw. The empty Catch then skips painting for that pass.
            Brush = New LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)

            ' Exit Sub inside Try still runs the Finally block, so the brush is disposed on every
            ' path.
            Exit Sub

        Catch
        Finally

            ' Brush stays Nothing when the constructor threw, so it is disposed only if it was
            ' created.
            If Brush IsNot Nothing Then

                Brush.Dispose()

            End If

        End Try

    End Sub ' OnPaintBackground
    ''' <summary>
    ''' Repaints on every resize so the gradient is recomputed for the new client rectangle rather
    ''' than left from the old size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim unAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim unArchivoInfo As System.IO.FileInfo = _
 New System.IO.FileInfo( _
 System.IO.Path.GetDirectoryName _
 (unAssembly.Location) + _
 "\ElriVo.xml")
        ' ahora el Dom 
        Dim unDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' during Load.
        unDoc.XmlResolver = Nothing
        unDoc.Load(unArchivoInfo.FullName)

        ' elementos 
        Dim elemento As System.Xml.XmlNode
        ' ElriVo.xml must exist next to the assembly and contain configuration/Usuario, or this
        ' line throws. Keys used are the form name (value "1" means maximized), the form name plus
        ' "Color1", and the form name plus "Color2".
        For Each elemento In unDoc("configuration")("Usuario")
            ' Only "add" elements are checked. Each one needs a "key" attribute, or GetNamedItem
            ' returns Nothing and reading Value throws.
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", restores the normal window state.
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state and both colour names back into ElriVo.xml, mirroring
    ''' Configuraciones. Only keys already in the file are updated, and none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim unAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim unArchivoInfo As System.IO.FileInfo = _
        New System.IO.FileInfo( _
        System.IO.Path.GetDirectoryName _
        (unAssembly.Location) + _
        "\ElriVo.xml")

        ' ahora el Dom 
        Dim unDoc As System.Xml.XmlDocument = _
        New System.Xml.XmlDocument
        unDoc.XmlResolver = Nothing
        unDoc.Load(unArchivoInfo.FullName)

        ' elementos 
        Dim elemento As System.Xml.XmlNode
        For Each elemento In unDoc("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Example: closing while maximised stores "1", which Configuraciones turns
                    ' back into a maximised window on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else : elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' guardamos el XML
        unDoc.Save(unArchivoInfo.FullName)

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim codigo As Short
        codigo = Asc(e.KeyChar)
        ' 27 is the Escape key. This handler is attached to the form's KeyPress in Texto.
        If codigo = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, delete and report are enabled, while Grabar and Cancelar
    ''' stay disabled until an edit starts. DeshabilitarBotones sets the exact opposite states.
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
    ''' Metodo de desactivar botones
    ''' </summary>
    ''' <remarks></remarks>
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
    ''' Lazy reload guard. The key list is fetched only when CargarDatos is set, and the first
    ''' record is shown right after.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            ' A new table object gets a new CurrencyManager in BindingContext, so navigation
            ' restarts at position 0 after every reload.
            dtCodigo = SentComprobante.DsRecorrerCodigo(CType(Principal.EmpCodigo, Long))
            Me.AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' Tag 0 means no stored record is selected. Grabar and Eliminar read the record key from
        ' this Tag.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtConta1.Reset = True
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False
        Label4.Text = ""
    End Sub
    ''' <summary>
    ''' Must run before VerificarDatos, because it creates the two tables that VerificarDatos and
    ''' AsignarDataBinds clear. It also sets captions and tooltips and hooks Escape to close the
    ''' form.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Cuenta Contable*"

        ' Agrupación
        Me.GroupBox1.Text = "Opciones"

        Me.CheckBox1.Text = "Compras"
        Me.CheckBox2.Text = "Ventas"
        Me.CheckBox3.Text = "Cobros"
        Me.CheckBox4.Text = "Pagos"
        Me.CheckBox5.Text = "Inventario"
        Me.CheckBox6.Text = "Nota de Credito"
        Me.CheckBox7.Text = "Nota de Debito"
        Me.CheckBox8.Text = "Otros"

        ' Botones
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"

        ' Tooltip - Ayuda
        ' Botones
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

        ' Eventos
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables and Configuraciones restores the layout before
    ''' VerificarDatos loads and shows the first record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()

        Principal.AsignarEventos(Me)
        Me.Texto()
        Configuraciones()
        Me.HabilitarBotones()
        Me.VerificarDatos()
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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTipoComprobante()
    End Sub
    Private Sub Nuevo()
        ' Entering new-record mode leaves the Grabar caption as "&Grabar", which is what makes
        ' Grabar insert.
        Me.DeshabilitarBotones()
        Me.Limpiar()
        Me.TextBox1.Focus()
    End Sub
    Private Sub Modificar()
        ' The code is locked while editing so the update keeps the same code for the key in
        ' TextBox1.Tag.
        TextBox1.ReadOnly = True
        Me.DeshabilitarBotones()
        ' The caption doubles as the mode flag: Grabar and Cancelar compare it to "&Grabar" and
        ' "&Grabar Mod.", so changing these captions changes their behaviour.
        Me.cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    Private Sub Grabar()
        ' Blank or whitespace-only code or description stops the save and moves focus to the
        ' missing field.
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Principal.Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                ' Each check box state is converted with Val and then to a String. Two fixed "0"
                ' values sit between the Inventario flag and the Nota de Credito flag, and the
                ' account key is taken from TxtConta1.Tag.
                If SentComprobante.Insertar(Me.TextBox1.Text, Me.TextBox2.Text, CType(Val(Me.CheckBox1.Checked), String), CType(Val(Me.CheckBox2.Checked), String), CType(Val(Me.CheckBox3.Checked), String), CType(Val(Me.CheckBox4.Checked), String), CType(Val(Me.CheckBox5.Checked), String), CType(0, String), CType(0, String), CType(Val(Me.CheckBox6.Checked), String), CType(Val(Me.CheckBox7.Checked), String), CType(Val(Me.CheckBox8.Checked), String), Me.TxtConta1.Tag, Principal.UsuCodigo, CType(Principal.EmpCodigo, Long)) Then
                    Principal.Mensaje("Registro guardado correctamente")
                Else
                    Principal.Mensaje("El registro no se ha guardado")
                    ' Leaving here on failure keeps edit mode and the entered values, so the user
                    ' can retry or cancel.
                    Exit Sub
                End If
            Else
                ' The update identifies the record by the key in TextBox1.Tag, set when the record
                ' was shown or found by Buscar.
                If SentComprobante.Modificar(CType(Val(TextBox1.Tag), Long), Me.TextBox1.Text, Me.TextBox2.Text, CType(Val(Me.CheckBox1.Checked), String), CType(Val(Me.CheckBox2.Checked), String), CType(Val(Me.CheckBox3.Checked), String), CType(Val(Me.CheckBox4.Checked), String), CType(Val(Me.CheckBox5.Checked), String), CType(0, String), CType(0, String), CType(Val(Me.CheckBox6.Checked), String), CType(Val(Me.CheckBox7.Checked), String), CType(Val(Me.CheckBox8.Checked), String), Me.TxtConta1.Tag, Principal.UsuCodigo, CType(Principal.EmpCodigo, Long)) Then
                    Principal.Mensaje("Registro Modificado")
                Else
                    Principal.Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            Me.TextBox1.ReadOnly = False
            Me.HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Marks the key list as stale so the next navigation or VerificarDatos call refetches
            ' it with the saved change.
            CargarDatos = True
            ' After an update the edited values stay on screen. After an insert the list is
            ' reloaded and the last row is shown.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Me.Limpiar()
                Me.VerificarDatos()
                ' VerificarDatos already displayed row 0 of the new list; this moves to the last
                ' row (Count - 1) and displays it again.
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                Me.AsignarDataBinds()
            End If
        End If
    End Sub
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' Cancelling an update only restores the caption. Cancelling a new record clears the form
        ' and reloads, which shows the first record.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Me.Limpiar()
            Me.VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' An empty code means no record is displayed, so nothing is offered for deletion.
        If Me.TextBox1.Text <> "" Then
            Dim M As New frmMensaje
            M.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            M.ShowDialog()
            If M.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The delete call gets the key from TextBox1.Tag together with the visible code
                ' and description, the user code and the company code.
                If SentComprobante.Eliminar(CType(Val(Me.TextBox1.Tag()), Long), Me.TextBox1.Text, Me.TextBox2.Text, Principal.UsuCodigo, CType(Principal.EmpCodigo, Long)) = True Then
                    Me.Limpiar()
                    Me.CargarDatos = True
                    Me.VerificarDatos()
                    Principal.Mensaje("Registro Eliminado")
                Else
                    Principal.Mensaje("Registro no fue Eliminado")
                End If
            End If
            M.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        Me.VerificarDatos()
        ' These four navigators rely on the CurrencyManager clamping Position to the range 0 to
        ' Count - 1. For example, Anterior on row 0 stays on row 0.
        Me.BindingContext(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
        ' A key of 0 means the search was closed without a choice, so the current display is kept.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            ' The search does not move the dtCodigo position, so Siguiente and Anterior afterwards
            ' continue from the record shown before the search.
            Me.AsignarDataBindsBuscar(CType(MdBuscador.Campo_clave_tablas, String))
        End If
    End Sub
    ' Activamos o desactivamos todos los objetos necesarios
    Private Sub LimpiarDatabinds()
        ' Removes every binding the two display routines add, leaving the controls detached from
        ' both tables.
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TxtConta1.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.CheckBox2.DataBindings.Clear()
        Me.CheckBox3.DataBindings.Clear()
        Me.CheckBox4.DataBindings.Clear()
        Me.CheckBox5.DataBindings.Clear()
        Me.CheckBox6.DataBindings.Clear()
        Me.CheckBox7.DataBindings.Clear()
        Me.CheckBox8.DataBindings.Clear()
        Me.Label4.DataBindings.Clear()
    End Sub
    ' Asignar propiedades a los objetos 
    Private Sub AsignarDataBinds()
        ' Displays the record at the current dtCodigo position in two steps: it binds TextBox1.Tag
        ' to read the key, then fetches that key's detail and binds each control to it.
        LimpiarDatabinds()
        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOMPROBANTE"))
        dtDescripcion.Rows.Clear()
        ' Reads the key just placed in the Tag. Val turns an empty or missing value into 0.
        dtDescripcion = SentComprobante.DsRecorrerDescripcion(CType(Val(Me.TextBox1.Tag), Long))

        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Me.TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPLANCUENTA"))
        Me.TxtConta1.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMPLANCUENTA"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTA"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "COMPRAS"))
        Me.CheckBox2.DataBindings.Add(New Binding("Checked", dtDescripcion, "VENTAS"))
        Me.CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "COBROS"))
        Me.CheckBox4.DataBindings.Add(New Binding("Checked", dtDescripcion, "PAGOS"))
        Me.CheckBox5.DataBindings.Add(New Binding("Checked", dtDescripcion, "INVENTARIO"))
        Me.CheckBox6.DataBindings.Add(New Binding("Checked", dtDescripcion, "NCREDITO"))
        Me.CheckBox7.DataBindings.Add(New Binding("Checked", dtDescripcion, "NDEBITO"))
        Me.CheckBox8.DataBindings.Add(New Binding("Checked", dtDescripcion, "OTROS"))

        ' Tag 0 means the record has no ledger account, so the account box is reset. Otherwise the
        ' bound number is passed back through SetText.
        If Me.TxtConta1.Tag = 0 Then
            Me.TxtConta1.Reset = True
        Else
            Me.TxtConta1.SetText(Me.TxtConta1.Text)
        End If
        ' The bindings are removed once the values are shown, so later typing is never written
        ' back into the tables.
        Me.LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same display as AsignarDataBinds, but for a key chosen in Buscar. It does not bind
    ''' TextBox1.Tag, because the caller has already set it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As String)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentComprobante.DsRecorrerDescripcion(CType(parametro, Long))
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Me.TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPLANCUENTA"))
        Me.TxtConta1.DataBindings.Add(New Binding("TEXT", dtDescripcion, "NUMPLANCUENTA"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPLANCUENTA"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "COMPRAS"))
        Me.CheckBox2.DataBindings.Add(New Binding("Checked", dtDescripcion, "VENTAS"))
        Me.CheckBox3.DataBindings.Add(New Binding("Checked", dtDescripcion, "COBROS"))
        Me.CheckBox4.DataBindings.Add(New Binding("Checked", dtDescripcion, "PAGOS"))
        Me.CheckBox5.DataBindings.Add(New Binding("Checked", dtDescripcion, "INVENTARIO"))
        Me.CheckBox6.DataBindings.Add(New Binding("Checked", dtDescripcion, "NCREDITO"))
        Me.CheckBox7.DataBindings.Add(New Binding("Checked", dtDescripcion, "NDEBITO"))
        Me.CheckBox8.DataBindings.Add(New Binding("Checked", dtDescripcion, "OTROS"))

        If Me.TxtConta1.Tag = 0 Then
            Me.TxtConta1.Reset = True
        Else
            Me.TxtConta1.SetText(Me.TxtConta1.Text)
        End If
        Me.LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim codigo As Short
        codigo = Asc(e.KeyChar)
        ' Any character missing from Principal.StringCadena is swallowed. Enter only advances when
        ' StringCadena contains character 13, since a filtered key never reaches the Enter check.
        If InStr(Principal.StringCadena, CStr(Chr((codigo)))) = 0 Then
            codigo = 0
        Else
            ' Enter moves focus through the fields in order: code, description, account, Grabar.
            If codigo = 13 Then
                TextBox2.Focus()
            End If
        End If
        If codigo = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim codigo As Short
        codigo = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr((codigo)))) = 0 Then
            codigo = 0
        Else
            If codigo = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If codigo = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim codigo As Short
        codigo = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr((codigo)))) = 0 Then
            codigo = 0
        Else
            If codigo = 13 Then
                cmdGrabar.Focus()
            End If
            ' 42 is "*", which opens the account search instead of typing. It only works if
            ' StringCadena contains "*".
            If codigo = 42 Then
                ' Only postable accounts (ASENTABLE = 1) are listed. The trailing "CODEMPRESA ="
                ' is passed unfinished for Buscar_Tabla to complete.
                MdBuscador.Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = MdBuscador.Campo_clave_tablas
                    TxtConta1.SetText(MdBuscador.Campo_numero_tablas)
                    Label4.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Setting codigo to 0 suppresses the "*" so it does not end up in the account
                ' text.
                codigo = 0
            End If
        End If
        If codigo = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down arrows cycle focus through code, description and account, wrapping at both
        ' ends. The other two KeyDown handlers complete the same cycle.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta1.Focus()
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
                Me.TxtConta1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The code, description and save button are passed to a shared routine, and whatever
        ' message it returns is shown.
        Principal.Mensaje(Principal.funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated

        ' A Cuenta of "0" means no account was entered, so the stored account key is cleared to 0.
        If Me.TxtConta1.Cuenta <> "0" Then
            Dim pix As Long
            ' Looks up the account key by number within the company, restricted by the appended
            ' "and asentable = 1" condition.
            pix = Principal.funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", Me.TxtConta1.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            ' A non-zero key counts as found. For example, a result of 57 sets Tag to 57 and shows
            ' that account's description.
            If pix Then
                Me.TxtConta1.Tag = pix
                Me.Label4.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", pix.ToString, Principal.EmpCodigo)
            Else
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                Me.TxtConta1.Text = ""
                ' Assigning the mask to itself reapplies it after the text is cleared, so the box
                ' shows an empty masked entry again.
                Me.TxtConta1.Mask = Me.TxtConta1.Mask
                Me.TxtConta1.Focus()
            End If
        Else : TxtConta1.Tag = 0
        End If


    End Sub
    Private Sub infTipoComprobante()
        ' A new viewer and report are created on Principal each time, so every click opens a
        ' separate report window.
        Principal.Ver = New Servicios.VerInformes
        Principal.reporte = New Reportes.infTipoComprobante

        ' The sort order in tipo comes from the right-click prompt and is 0 until that prompt sets
        ' it.
        Principal.reporte.SetDataSource(Principal.informe.infTipoComprobante(tipo)) '  - Pasar el Valor del Data set 
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte

        Principal.Ver.WindowState = FormWindowState.Maximized ' En ventana Maximizada
        Principal.Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        ' A right click only chooses the order, and the report itself opens from cmdReporte_Click.
        ' Typing "2" selects the numeric order (tipo = 1), while any other answer, including an
        ' empty one from Cancel, selects alphabetical (tipo = 0).
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim res As String
            res = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If res = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class

' Windows form for entering, browsing, editing, deleting and printing work orders, each made of a
' header plus numbered lines of free-text description. Browsing runs over dtCodigo, a table of
' CODOT keys whose binding position picks the current order. AsignarDataBinds then loads that
' order into dtDescripcion, copies its fields into the controls through short-lived bindings and,
' through CargarDetalle, rebuilds the line table dtDetalle shown in dgDetalle. cmdGrabar.Enabled
' doubles as the edit-mode flag read by the key, grid and validation handlers, and cmdGrabar.Text
' tells Grabar whether to insert or modify. Window state and gradient colours are read from
' ElriVo.xml on Load and written back on Closing.
Option Strict Off
Option Explicit On
Imports Reportes
Imports System.Drawing.Drawing2D

Partial Public Class OrdenTrabajo
    ''' <summary>
    ''' Data-access object behind every read and write of orders: the code list, one header, its
    ''' lines, insert, modify and delete.
    ''' </summary>
    Dim datosOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    ''' <summary>
    ''' CargarDatos starts True so the first VerificarDatos loads the code list, and Grabar,
    ''' Cancelar and Eliminar set it back to True so the next navigation reloads. dtCodigo holds the
    ''' CODOT keys that navigation moves over, dtDescripcion the single header row of the shown
    ''' order, and dtDetalle the lines bound to dgDetalle.
    ''' </summary>
    Dim CargarDatos As Boolean = True, _
        dtCodigo, dtDescripcion, dtDetalle As DataTable
    ''' <summary>
    ''' Color1 and Color2 hold the colour names _Closing saves. estadoDetalle is 2 while a grid line
    ''' picked with the mouse is being edited and 0 otherwise, and linea is that line's row index.
    ''' newRow1 and i are scratch values of MakeDatasetDetalle.
    ''' </summary>
    Dim Color1 As String, Color2 As String, _
        estadoDetalle As Integer, linea As Integer, _
        newRow1 As DataRow, i As Integer, _
        canDecimales As Integer, dias, importe, porcentaje As Decimal
    ''' <summary>
    ''' When False, AsignarDataBinds fills the header but skips reloading the lines. Limpiar sets it
    ''' True, and Grabar turns it off only around the reload that follows an insert.
    ''' </summary>
    Dim actualizaDetalle As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Each change of either colour picker repaints the gradient background at once and records the
    ''' new colour name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        ' Colour names are kept as strings, which _Closing writes back and Configuraciones reads
        ' with ColorDesdeNombre.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a vertical gradient from TopLeftColor at the top to
    ''' BottomRightColor at the bottom; any painting error is swallowed and the brush is disposed in
    ''' every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgbrush As Brush

        Try
            lgbrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(lgbrush, Me.ClientRectangle)
        Catch : Finally
            ' lgbrush is still Nothing when the brush constructor threw, which is why it is
            ' checked before Dispose.
            If Not lgbrush Is Nothing Then lgbrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style so the description column width follows the form width; errors
    ''' raised while doing so during a resize are ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the window state and colours that _Closing saved. It is called from _Load after
    ''' Texto and Limpiar, and only "add" elements are read.
    ''' </summary>
    Private Sub Configuraciones()
        ' ElriVo.xml next to the assembly holds "add" entries under configuration/Usuario. The
        ' form name maps to "1" for maximised or another value for normal, and name & "Color1" and
        ' name & "Color2" hold colour names.
        Dim xmlFile As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument

        doc.Load(xmlFile.FullName)

        ' For a form whose Name is N, the keys matched are N, NColor1 and NColor2; every other key
        ' is skipped.
        For Each de As Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If de.Name = "add" Then
                If de.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If de.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If de.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(de.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If de.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(de.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes back the same three entries Configuraciones reads: "1" when closing maximised and "0"
    ''' otherwise, then the colour names kept in Color1 and Color2. Only existing entries are
    ''' updated; no entry is added when a key is missing, and the whole file is saved at the end.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim xmlFile As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        Dim Node As Xml.XmlNode

        doc.Load(xmlFile.FullName)
        For Each Node In doc.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(xmlFile.FullName)
    End Sub

    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto. The Escape character code equals Keys.Escape, so
    ''' pressing Escape closes the form, which in turn runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse mode: the record buttons and navigation are enabled, Grabar and Cancelar are
    ''' disabled, and the four line add/delete images are hidden. Because cmdGrabar.Enabled is False
    ''' here, the key, grid and validation handlers treat the form as read-only.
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
    ''' Edit mode, the exact reverse of HabilitarBotones: only Grabar and Cancelar work among the
    ''' buttons, and the line images appear so lines can be added and removed.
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
    ''' Reloads the order codes for EmpCodigo only when CargarDatos is set, then shows the record at
    ''' the current binding position. dtCodigo must already exist, which Texto ensures before _Load
    ''' calls this.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' A new table replaces the old one, so BindingContext(dtCodigo) returns a fresh
            ' binding manager whose position starts at the first row; after an insert, Grabar then
            ' moves it to the last row.
            dtCodigo = datosOrdenTrabajo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty state. A Tag of 0 on the form and on the lookup boxes means no
    ''' order and no code chosen, which Modificar, Eliminar and TextBox2_Validated test for. It also
    ''' empties the lines, detaches the grid and resets the line-edit state, so dtDetalle must
    ''' already exist from Texto.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        Me.Tag = 0
        TextBox1.Tag = 0 : TextBox1.Text = ""
        TextBox2.Tag = 0 : TextBox2.Text = ""
        TextBox4.Tag = 0 : TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Tag = 0 : TextBox7.Text = ""
        TextBox3.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Label2.Text = ""
        Label11.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        CheckBox1.Checked = False
        Fecha1.ResetText()
        Fecha2.ResetText()
        dtDetalle.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        linea = 0
        estadoDetalle = 0
        ' Any error from UnSelect on a grid with no current row is ignored.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates the three tables (dtDetalle with its two columns, through MakeTableDetalle), sets
    ''' captions, fonts and tooltips, and hooks Salir to the form's KeyPress. It must run before
    ''' Limpiar and VerificarDatos, which use those tables.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableDetalle()
        Label1.Text = "Sucursal*"
        Label3.Text = "Tipo de Comprobante*"
        Label4.Text = "Número"
        Label5.Text = "Fecha de Movimiento"
        Label7.Text = "Fecha de Proceso"
        Label8.Text = "Recepción*"
        Label12.Text = "Observación"
        Label14.Text = "Descripción"
        Label17.Text = "Cliente*"
        Label6.Text = "Marca*"
        Label9.Text = "Modelo"
        Label10.Text = "ESN"
        CheckBox1.Text = "Garantía"
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.ForeColor = System.Drawing.Color.IndianRed
        Label11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label11.ForeColor = System.Drawing.Color.IndianRed
        cmdGrabar.Text = "&Grabar"
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, New KeyPressEventHandler(AddressOf Salir)
    End Sub

    ''' <summary>
    ''' The startup order matters: AsignarEventos first, then Texto builds the tables, Limpiar
    ''' empties the form, Configuraciones restores the layout, HabilitarBotones enters browse mode,
    ''' and VerificarDatos loads the codes and shows the first order.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

    ''' <summary>
    ''' Only Volcar2 and Borrar2 take clicks; they are shown in place of Volcar1 and Borrar1 while
    ''' the mouse is over them.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Enters edit mode with an empty form, pre-fills the branch from SucCodigo with its number and
    ''' description, and sets both dates to today. cmdGrabar.Text is left at "&amp;Grabar", so
    ''' Grabar will insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        ' The branch code goes into Tag and its number into Text, the same split the lookups and
        ' Grabar use.
        TextBox1.Tag = SucCodigo : TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Needs a shown order (form Tag not 0). An order with an authorisation date or a closing date
    ''' is refused: the SQL turns each date into text and maps NULL to '', so any non-empty result
    ''' means the date is set.
    ''' </summary>
    Private Sub Modificar()
        If Val(Me.Tag) = 0 Then Exit Sub
        If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHAAUTORI, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
            Mensaje("Este registro no puede ser modificado por que está autorizado")
            Exit Sub
        End If
        If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
            Mensaje("Este registro no puede ser modificado por que está cerrado")
            Exit Sub
        End If
        Dim mens As New frmMensaje
        Dim r As Integer

        mens.lblMensaje.Text = "Desea modificar el Comprobante"
        mens.ShowDialog()
        r = mens.DialogResult
        ' Once confirmed, the button text becomes "&Grabar Mod.", which Grabar and Cancelar read
        ' to tell a modification from an insert.
        If r = DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."

            ' When the order already has lines, branch and voucher type are locked so the
            ' numbering they select cannot change; with no lines the grid is simply detached.
            If (dtDetalle.Rows.Count > 0) Then
                TextBox1.ReadOnly = True
                TextBox2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End If
        mens.Dispose()
        ' Focus moves to Fecha1 whether or not the change was confirmed.
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' Checks the header in a fixed order, stopping at the first failure and moving focus there.
    ''' Label16 must hold a number produced by TextBox2_Validated. It then inserts or modifies
    ''' depending on cmdGrabar.Text, offers to print, and returns to browse mode.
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
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese una fecha de Proceso")
            Fecha2.Focus()
            Exit Sub
        End If
        If TextBox7.Text = "" Then
            Mensaje("Ingrese un encargado de la recepción")
            TextBox7.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox4.Focus()
            Exit Sub
        End If
        ' With no lines the save is refused and focus goes to the description box through
        ' AgregarNuevoDetalle.
        If dtDetalle.Rows.Count = 0 Then
            Mensaje("Ingrese el detalle de Orden de Trabajo")
            AgregarNuevoDetalle()
            Exit Sub
        End If


        ' The button caption is the only mode marker: "&Grabar" inserts with the branch and type
        ' codes, any other caption modifies the order in the form's Tag with its current number in
        ' Label16.
        If cmdGrabar.Text = "&Grabar" Then
            If datosOrdenTrabajo.Insertar(Fecha1.FechaCadena, Fecha2.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag) _
            , TextBox3.Text, TextBox8.Text, TextBox9.Text, Val(CheckBox1.Checked), TextBox5.Text, dtDetalle, IpMaquina _
            , Val(TextBox1.Tag), Val(TextBox2.Tag), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                ' A failed insert or modification returns while still in edit mode, so the user
                ' can correct the data and retry.
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            'Modif
            If datosOrdenTrabajo.Modificar(Val(Me.Tag), Label16.Text, Val(TextBox2.Tag), Fecha1.FechaCadena _
                , Fecha2.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag), TextBox3.Text _
                , TextBox8.Text, TextBox9.Text, Val(CheckBox1.Checked), TextBox5.Text _
                , dtDetalle, Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        ' Printing is offered only after a successful save.
        ImprimirComprobante()
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload the code list, so a new order appears in
        ' navigation.
        CargarDatos = True
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        ' After a modification the shown order stays and only the edit state is reset. After an
        ' insert the form is cleared and reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            'Modificacion
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
        Else 'Alta
            Limpiar()
            ' actualizaDetalle is False during this VerificarDatos, so the record at the fresh
            ' first position is shown without its lines. The next lines then jump to the last code
            ' of the reloaded list and show it with its lines.
            actualizaDetalle = False
            VerificarDatos()
            actualizaDetalle = True
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. A cancelled modification keeps the edited values on screen
    ''' until the next navigation; a cancelled insert clears the form and shows the first record of
    ''' the reloaded list.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            'Modificacion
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

    ''' <summary>
    ''' Acts only on a shown order, with the same authorised and closed guards as Modificar plus a
    ''' confirmation. The current header values and lines are passed to the delete call, and on
    ''' success the form is cleared and the code list reloaded.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.Tag) <> 0 Then
            If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHAAUTORI, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
                Mensaje("Este registro no puede ser eliminado por que está autorizado")
                Exit Sub
            End If
            If funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10), FECHACIERRE, 103), '')", "OTCABECERA", "CODOT", Val(Me.Tag), EmpCodigo) <> "" Then
                Mensaje("Este registro no puede ser eliminado por que está cerrado")
                Exit Sub
            End If
            Dim mens As New frmMensaje
            Dim r As Integer

            mens.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            mens.ShowDialog()
            r = mens.DialogResult
            If r = DialogResult.Yes Then
                If datosOrdenTrabajo.Eliminar(Val(Me.Tag), Label16.Text, Val(TextBox2.Tag), Fecha1.FechaCadena _
                , Fecha2.FechaCadena, Val(TextBox7.Tag), Val(TextBox4.Tag), dtDetalle, Val(TextBox1.Tag), UsuCodigo, EmpCodigo) Then

                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no eliminado")
                End If
            End If
            mens.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method first reloads the codes when needed, then moves the binding position
    ''' and redisplays the record there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps the position inside the list, so Anterior on the first order,
        ' or Siguiente on the last, leaves the position where it was.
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
    ''' Opens the shared search over orders joined with voucher type, branch, client and reception
    ''' technician, limited to the company. A chosen order is shown through AsignarDataBindsBuscar,
    ''' which keeps the found key. The dtCodigo position does not move, so the next navigation
    ''' continues from the order browsed before.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("OTCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN CLIENTES CL ON OT.CODCLIENTE = CL.CODCLIENTE INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOT AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO +' ESN = ' + ISNULL(OT.ESN, '')", "CODOT", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Orden de Trabajo", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "RTRIM(CL.APELLIDO)+' '+RTRIM(CL.NOMBRE)", "Cliente", "T.DESTECNICO", "Recepción", "", "", "")
        If Campo_clave_tablas <> 0 Then
            Me.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar()
        End If
    End Sub

    ''' <summary>
    ''' Removes every binding the display methods add. The controls keep the values last pushed into
    ''' them, and Fecha1 and Fecha2 are redrawn to show them.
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
        Fecha1.Refresh()
        Fecha2.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the order at the current position of dtCodigo. Binding the form's Tag to CODOT reads
    ''' the key, DsRecorrerDescripcion fetches that header, each field is copied into its control by
    ''' a short-lived binding, and LimpiarDatabinds at the end detaches everything so later edits
    ''' never write into the tables. With a key of 0 only the bindings are cleared.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODOT"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = datosOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))
        ' The key is used as a condition, so any non-zero code counts as a loaded order.
        If Val(Me.Tag) Then
            'Cabecera
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            ' The printer name is looked up by branch, voucher type and this machine's IpMaquina,
            ' using the codes just copied into the Tag properties; ImprimirComprobante later
            ' prints to it.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPROCESO"))
            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MARCA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "ESN"))
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "GARANTIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
            Dim strAut As String = "Autorizado: "
            Dim strCierre As String = "Cerrado: "
            ' Label11's Tag serves as a scratch property: it is bound to one date column, read,
            ' unbound, and then bound to the other, so both dates end up in its text, e.g.
            ' "Autorizado: <date>      -----      Cerrado: " when the order is authorised but not
            ' closed.
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            strAut &= Label11.Tag
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHACIERRE"))
            strCierre &= Label11.Tag
            Label11.DataBindings.Clear()
            Label11.Text = strAut + "      -----      " + strCierre

            ' Skipped only during the reload that follows an insert in Grabar.
            If actualizaDetalle Then
                'Detalle
                CargarDetalle()
            End If
        End If
        LimpiarDatabinds()
    End Sub


    ''' <summary>
    ''' Same header copy as AsignarDataBinds, but for the key Buscar put into the form's Tag: the
    ''' Tag is not rebound to dtCodigo, and the lines are always loaded. A change to the field list
    ''' must be made in both methods.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = datosOrdenTrabajo.DsRecorrerDescripcion(Val(Me.Tag))
        If Val(Me.Tag) Then
            'Cabecera
            TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOCOMPROBANTE"))

            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

            Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMERO"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAMOVIMIENTO"))
            Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPROCESO"))
            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
            Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
            TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Label18.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MARCA"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "ESN"))
            CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "GARANTIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
            Dim strAut As String = "Autorizado: "
            Dim strCierre As String = "Cerrado: "
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAAUTORIZACION"))
            strAut &= Label11.Tag
            Label11.DataBindings.Clear()
            Label11.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHACIERRE"))
            strCierre &= Label11.Tag
            Label11.DataBindings.Clear()
            Label11.Text = strAut + "      -----      " + strCierre

            'Detalle
            CargarDetalle()
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Asks whether to print, loops until a valid printer name is found or the user cancels, then
    ''' prints one copy of the report for the form's current key.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim mens As New frmMensaje
        Dim r As Integer

        mens.lblMensaje.Text = "Desea imprimir este Comprobante"
        mens.ShowDialog()
        r = mens.DialogResult

        If r = DialogResult.Yes Then
            ' Each OK re-reads the configured printer for this branch, voucher type and machine
            ' and checks it with PrinterSettings.IsValid. An invalid name is cleared so the loop
            ' asks again, and Cancel leaves it empty so nothing is printed.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")

                Dim strMensaje As String = "Ingrese un nombre de impresora... Seleccione OK para imprimir"
                If MsgBox(strMensaje, MsgBoxStyle.OKCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Dim printDocument As New System.Drawing.Printing.PrintDocument
                    printDocument.PrinterSettings.PrinterName = nomImpresora

                    If printDocument.PrinterSettings.IsValid Then
                    Else
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If

                    printDocument.Dispose()
                Else
                    Exit Do
                End If

            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")

                ' A new report object is filled from informe.ImpOrdenTrabajo for the order key,
                ' sent straight to nomImpresora, then closed and disposed. The VerInformes object
                ' is created and disposed here without being shown.
                Ver = New VerInformes
                reporte = New impOrdenTrabajo

                reporte.SetDataSource(informe.ImpOrdenTrabajo(Val(Me.Tag)))

                reporte.PrintOptions.PrinterName = nomImpresora
                ' One copy, not collated.
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
                Ver.Dispose()
            End If
        Else
            Mensaje("Comprobante no impreso")
        End If
        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed. Enter (code 13) moves to the voucher
    ''' type. An asterisk (code 42) opens the branch lookup unless the box is locked, and a chosen
    ''' branch fills its code into Tag, its number into Text and its description into Label13; the
    ''' asterisk itself is never typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 And Not TextBox1.ReadOnly Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the voucher type: Enter moves to Fecha1, and an asterisk opens the voucher
    ''' type lookup unless Modificar locked the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 And Not TextBox2.ReadOnly Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on, and an asterisk shows the date control's own message instead of being typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Fecha2.Focus()
            Case 42
                Mensaje(Fecha1.Mensaje)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the reception box; an asterisk shows Fecha2's message.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox7.Focus()
            Case 42
                Mensaje(Fecha2.Mensaje)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter is consumed after moving to the client box. An asterisk looks up technicians
    ''' restricted to RECEPCION = 1 for the company.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("OTTECNICO", "DESTECNICO", "CODTECNICO", "NUMTECNICO", "Buscar Recepción", "RECEPCION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label15.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An asterisk opens the client lookup and fills the code, the number and a name built from the
    ''' trimmed surname plus first name. A plus sign (code 43) opens ClienteRapido for the current
    ''' branch while this form is disabled; OK copies the new client's number and name text, and any
    ''' other result clears the client.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label18.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) +' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 43 Then
                Dim odc As New ClienteRapido
                Me.Enabled = False
                odc.codSucursal = TextBox1.Tag
                If odc.ShowDialog = DialogResult.OK Then
                    TextBox4.Text = odc.TextBox1.Text
                    Label18.Text = odc.TextBox3.Text + " " + odc.TextBox2.Text
                Else
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label18.Text = ""
                End If
                odc.Dispose()
                Me.Enabled = True
                TextBox4.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Brand box: an asterisk picks from RUBRO, and only the description text is kept, because the
    ''' brand is saved as text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Free-text box: Enter moves on and is consumed, and characters outside StringCadena are
    ''' dropped.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the observation box moves to the line description box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty description ends line entry, moving to Grabar in edit mode or to Nuevo
    ''' otherwise. On a non-empty description it adds or updates the line through AgregarDetalle.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox6.Text = "" Then
                    If cmdGrabar.Enabled Then
                        cmdGrabar.Focus()
                    Else
                        cmdNuevo.Focus()
                    End If
                Else
                    AgregarDetalle()
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through the fields in a ring: TextBox1, TextBox2, Fecha1, Fecha2, TextBox7,
    ''' TextBox4, TextBox3, TextBox8, TextBox9, TextBox5, TextBox6 and back to TextBox1. Each
    ''' KeyDown handler below holds its two neighbours.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed branch number against SUCURSAL for the company. The helper receives
    ''' cmdGrabar, the box and Label13, and any text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Besides validating, in edit mode and with the box unlocked this proposes the next voucher
    ''' number and checks the machine's printer. A type code of 0 clears both.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If cmdGrabar.Enabled Then
            If Not TextBox2.ReadOnly Then
                If TextBox2.Tag <> 0 Then
                    nomImpresora = ""
                    Try
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                        ' Example: an ULTIMO of 150 with a RANGO2 of 200 gives Label16 151. An
                        ' ULTIMO of 200 gives 201, beyond the range, so Label16 is emptied and the
                        ' Finally block rejects the type.
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Label16.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            Label16.Text = ""
                        End If
                        If Label16.Text <> "" Then
                            Label16.Text = Val(Label16.Text) + 1
                            If Val(Label16.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox2.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                Label16.Text = ""
                            End If
                        End If
                    Catch
                        ' Any lookup error clears the type and number. Finally then also reports
                        ' the missing range, because Label16 is now empty.
                        Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                        nomImpresora = ""
                        TextBox2.Tag = 0 : TextBox2.Text = "" : Label2.Text = "" : Label16.Text = ""
                    Finally
                        ' Runs after success and after errors. An empty number always resets the
                        ' type and sends focus back; otherwise the printer name is checked, where
                        ' "" and "0" both mean none is configured.
                        If Label16.Text = "" Then
                            Mensaje("Este comprobante no tiene un rango de número asignado")
                            nomImpresora = ""
                            TextBox2.Tag = 0 : TextBox2.Text = "" : Label2.Text = "" : Label16.Text = ""
                            TextBox2.Focus()
                        Else
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida")
                            Else
                                Dim printDocument As New System.Drawing.Printing.PrintDocument
                                printDocument.PrinterSettings.PrinterName = nomImpresora
                                ' A printer name not valid on this machine is reported and
                                ' cleared, so ImprimirComprobante will ask for one again.
                                If printDocument.PrinterSettings.IsValid Then
                                Else
                                    Mensaje("La impresora especificada no es válida")
                                    nomImpresora = ""
                                End If

                                printDocument.Dispose()
                            End If
                        End If
                    End Try
                Else
                    nomImpresora = ""
                    Label16.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The date controls supply their own message, which is shown as is.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The RECEPCION = 1 prefix on the number column restricts the check to reception technicians,
    ''' matching the asterisk lookup.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label15, "CODTECNICO", "OTTECNICO", "DESTECNICO", "RECEPCION = 1 AND NUMTECNICO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The client check fills Label18 with the trimmed surname and first name, as the asterisk
    ''' lookup does.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label18, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from the stored lines of the order in the form's Tag by feeding each
    ''' DESCRIPCION through TextBox6 into MakeDatasetDetalle, so rows get LIN 1, 2, 3 in load order.
    ''' Lines are appended only while estadoDetalle is not 2. Errors are shown in full, and in every
    ''' case the grid is bound or detached and the box cleared.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim dtDetalles As New DataTable
        Dim i As Integer
        dtDetalles = datosOrdenTrabajo.DsRecorrerDetalle(Val(Me.Tag))
        AgregarNuevoDetalle()
        dtDetalle.Rows.Clear()
        Try
            For i = 0 To dtDetalles.Rows.Count - 1
                TextBox6.Text = dtDetalles.Rows(i).Item("DESCRIPCION")
                MakeDatasetDetalle()


                AgregarNuevoDetalle()

            Next i

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dtDetalles.Dispose()
            MakeStyleDetalle()
            ' The row count acts as a Boolean: with any rows the grid is bound and its current
            ' cell set to the last line, and with none it is detached.
            If dtDetalle.Rows.Count Then
                dgDetalle.DataSource = dtDetalle
                Dim r As New Windows.Forms.DataGridCell(dtDetalle.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = r
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            AgregarNuevoDetalle()
        End Try
    End Sub

    ''' <summary>
    ''' The table name "dtDetalle" must equal the MappingName set in MakeStyleDetalle, or the grid
    ''' will not apply that style.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        Dim tcLinea As New DataColumn("LIN", GetType(System.Int64))
        Dim tcDescripcion As New DataColumn("DESCRIPCION", GetType(String))
        dtDetalle.Clear()
        dtDetalle.Columns.Add(tcLinea)
        dtDetalle.Columns.Add(tcDescripcion)
    End Sub

    ''' <summary>
    ''' With estadoDetalle at 2 the description of row linea is overwritten and the line edit ends;
    ''' in any other state a row numbered after the last is appended. Example: with 3 rows the new
    ''' row gets LIN 4 at index 3.
    ''' </summary>
    Private Sub MakeDatasetDetalle()
        If estadoDetalle = 2 Then
            dtDetalle.Rows(linea)("DESCRIPCION") = TextBox6.Text
            linea = 0
            estadoDetalle = 0
        Else
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow()
            newRow1("LIN") = i
            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1)("DESCRIPCION") = TextBox6.Text

        End If
    End Sub

    ''' <summary>
    ''' The style is rebuilt from scratch on each call. The description column width is the form
    ''' width minus 200, e.g. 700 for a form 900 wide, which is why _Resize calls this.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim dg As New DataGridTableStyle
        dg.MappingName = "dtDetalle"
        dg.AlternatingBackColor = Color.LightGray
        dg.AllowSorting = False
        dg.ReadOnly = True
        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "LIN"
        tcLinea.HeaderText = "Nº"
        tcLinea.Width = 40
        dg.GridColumnStyles.Add(tcLinea)
        Dim tcDescripcion As New DataGridTextMultiColumn
        tcDescripcion.MappingName = "DESCRIPCION"
        tcDescripcion.HeaderText = "Descripción"
        tcDescripcion.Width = Me.Width - 200
        dg.GridColumnStyles.Add(tcDescripcion)
        dg.SelectionBackColor = Color.PaleGreen
        ' Rows 40 pixels high leave room for more than one line of description.
        dg.PreferredRowHeight = 40
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dg)
    End Sub

    ''' <summary>
    ''' Adds a line from TextBox6 or, when a line was picked in the grid, updates it; an empty box
    ''' is refused. Afterwards the grid is rebound with the last line current and the box is cleared
    ''' for the next entry.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox6.Focus()
            Exit Sub
        End If
        MakeDatasetDetalle()
        MakeStyleDetalle()
        If dtDetalle.Rows.Count Then
            dgDetalle.DataSource = dtDetalle
            Dim r As New Windows.Forms.DataGridCell(dtDetalle.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = r
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Resets the hover images, empties the description box, and moves focus there in edit mode or
    ''' to Nuevo otherwise.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        Volcar1.BringToFront() : Volcar2.SendToBack()
        Borrar1.BringToFront() : Borrar2.SendToBack()
        TextBox6.Text = ""
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Throws when linea is outside dtDetalle, which dgDetalle_MouseUp catches.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        TextBox6.Text = dtDetalle.Rows(linea)("DESCRIPCION")
    End Sub

    Private Sub EliminarDetalle()
        ' An empty description box or no clicked line means no line is picked, so the grid
        ' selection is simply dropped.
        If linea >= 0 Then
            If TextBox6.Text = "" OrElse estadoDetalle <> 2 Then
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                Finally
                    TextBox1.Focus()
                End Try
                Exit Sub
            End If
            Dim mens As New frmMensaje
            Dim r As Integer
            Dim i, Tmp As Integer
            Dim dsDelete As DataSet

            mens.lblMensaje.Text = "Desea eliminar este detalle?"
            mens.ShowDialog()
            r = mens.DialogResult
            If r = DialogResult.Yes Then
                dsDelete = New DataSet

                ' Tmp keeps the index because linea is reset first; a failed delete only shows a
                ' message.
                Tmp = linea
                linea = 0
                Try
                    dtDetalle.Rows(Tmp).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try
                ' Renumbering from 1 keeps LIN continuous, so the next appended line in
                ' MakeDatasetDetalle gets Count + 1.
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i)("Lin") = i + 1
                Next
                estadoDetalle = 0
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                estadoDetalle = 0
            End If

            mens.Dispose()
        End If

        ' Same grid rebinding as AgregarDetalle, followed by clearing the box.
        If dtDetalle.Rows.Count Then
            dgDetalle.DataSource = dtDetalle
            Dim r As New Windows.Forms.DataGridCell(dtDetalle.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = r
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' In edit mode a click picks the grid row under the pointer: linea takes its index,
    ''' estadoDetalle becomes 2 and the description moves into TextBox6, so the next add overwrites
    ''' it and Borrar2 can delete it. Outside edit mode focus goes to Nuevo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim lineaAnterior As Integer
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo

            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            lineaAnterior = linea
            linea = myHitTestInfo.Row
            dgDetalle.Select(myHitTestInfo.Row)
            estadoDetalle = 2
            CargarLineaDetalle()
        Catch ex As Exception
            ' A click outside the rows fails inside the Try, and linea goes back to its previous
            ' value.
            linea = lineaAnterior
        Finally
            TextBox6.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling returns focus to the description box in edit mode, and to Nuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Hover swap: moving over the plain image shows the active one, and leaving the active one
    ''' shows the plain one again.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False : Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True : Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False : Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True : Borrar2.Visible = False
    End Sub

    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub
End Class

' Maintains the exchange rates of each currency: the form walks a list of currencies, shows the
' stored rates of the current one in a read-only grid, and lets the user add, change or delete a
' rate for a date. The currency list is fetched once into dtCodigo, and navigation moves its
' binding position; AsignarDataBinds then pulls the current row into the header controls and
' CargarCotizacion rebuilds dtCotizacion from the rates store. The date and the two amount inputs
' are both the edit area and a staging area while the grid is rebuilt. estadoDetalle decides
' whether saving inserts (0) or modifies (2), and clicking a grid row sets it to 2. Window state
' and gradient colours are read from ElriVo.xml on load and written back on close.
Option Strict Off
Option Explicit On 

Imports sentCotizaciones

Partial Public Class Cotizacion

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Data gateway for the currency list, the rates of a currency, and inserting, modifying and
    ''' deleting a rate.
    ''' </summary>
    Private sentCotizacion As New Cotizaciones()
    ''' <summary>
    ''' True until the currency list has been fetched. VerificarDatos clears it after loading, and
    ''' FlatCheckBox2_CheckedChanged sets it again to force a fresh fetch.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Currency rows with CODMONEDA, NUMMONEDA and DESMONEDA columns; navigation walks this table
    ''' through BindingContext.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Rows shown in dgCotizacion, built by MakeTableCotizacion; the date and both factors are
    ''' stored as the display text of the input controls.
    ''' </summary>
    Private dtCotizacion As DataTable
    ''' <summary>
    ''' Colour names that _Closing writes back to ElriVo.xml; they are set in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' 0 means the next save inserts a rate. 2, set when a grid row is clicked, means it modifies
    ''' the stored rate of the entered date. MakeDatasetCotizacion resets it to 0 for each row it
    ''' adds.
    ''' </summary>
    Private estadoDetalle As Integer
    ''' <summary>
    ''' Index of the grid row last clicked; CargarLineaCotizacion reads that row of dtCotizacion.
    ''' </summary>
    Private linea As Integer
    ''' <summary>
    ''' Scratch row and count used by MakeDatasetCotizacion while appending a grid row.
    ''' </summary>
    Private newRow1 As DataRow
    Private i As Integer
    Private tipo As Integer
    Private adicional As Integer
    ''' <summary>
    ''' Decimal places shown by both amount inputs, chosen in Texto.
    ''' </summary>
    Private canDecimales As Integer

#Region "****** FORMULARY ******"

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Colours, named or not,
    ''' round-trip through Color.Name and ColorDesdeNombre.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Names are kept so that _Closing can store them under the form name plus "Color1" and
        ' "Color2".
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the standard background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area; the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush

        ' LinearGradientBrush throws for a client rectangle with zero width or height, as when the
        ' form is minimized; the empty Catch skips painting then, and br stays Nothing.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)

            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles MyBase.Resize
        ' A repaint on every resize stretches the gradient over the new client area.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the settings file ElriVo.xml next to the executing assembly. Under
    ''' configuration/Usuario, an add entry whose key is the form name restores the window state:
    ''' "1" means maximized, anything else means normal. The keys name + "Color1" and name +
    ''' "Color2" restore the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim AppInfo As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly

        Dim MyString As String = AppInfo.Location
        Dim Dir As String = MyString

        Dir = System.IO.Path.GetDirectoryName(MyString)

        Dim fi As New System.IO.FileInfo(Dir + "\" + "ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, loading does not fetch external resources referenced by the file.
        doc.XmlResolver = Nothing

        doc.Load(fi.FullName)

        ' The file must contain configuration/Usuario, and each add entry must carry key and value
        ' attributes; otherwise loading or the lookups throw. Child nodes that are not named add,
        ' such as comments, are skipped.
        For Each Nodo As System.Xml.XmlNode In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then

                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString Then

                    If Nodo.Attributes.GetNamedItem("value").Value = _
                    "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString & "Color1" Then

                    Me.TopLeftColor.Color = _
                    ColorDesdeNombre _
                    (Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString & "Color2" Then

                    Me.BottomRightColor.Color = _
                    ColorDesdeNombre _
                    (Nodo.Attributes.GetNamedItem("value").Value.ToString)


                End If
            End If
        Next

    End Sub

    Private Sub _Closing( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing
        Dim AppInfo As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly

        Dim MyString As String = AppInfo.Location
        Dim Dir As String = MyString

        Dir = System.IO.Path.GetDirectoryName(MyString)

        Dim fi As New System.IO.FileInfo(Dir + "\" + "ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing

        doc.Load(fi.FullName)

        ' Only entries already in the file are updated; a missing key for this form is not
        ' created, so that setting is simply not saved.
        For Each Nodo As System.Xml.XmlNode In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString Then

                    ' Mirrors Configuraciones: "1" for maximized, "0" for any other state, so a
                    ' minimized form restores as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = _
                        "1"

                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = _
                        "0"


                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString & "Color1" Then

                    Nodo.Attributes.GetNamedItem("value").Value = _
                    Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = _
                Me.Name.ToString & "Color2" Then

                    Nodo.Attributes.GetNamedItem("value").Value = _
                    Color2
                End If

            End If
        Next
        ' The whole document is written back, so other forms' entries are kept as they were
        ' loaded.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached in Texto with AddHandler; Esc (code 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
        Return
    End Sub

#End Region

#Region "****** PROCEDURES ******"

    ''' <summary>
    ''' Fetches the currency list only while CargarDatos is True, so navigation calls it cheaply
    ''' each time. After the fetch the first row is bound and its rates are loaded.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then

            dtCodigo.Rows.Clear()
            dtCodigo = sentCotizacion.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()

            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Clears the header, the inputs and the grid; dtCotizacion must already exist, which Texto
    ''' ensures.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label2.Text = ""
        Fecha1.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        dtCotizacion.Rows.Clear()
        dgCotizacion.DataSource = Nothing
        dgCotizacion.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Creates the empty currency table and the grid table before anything else uses them. It also
    ''' sets captions and tooltips and picks the amount precision.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")

        MakeTableCotizacion()

        Label1.Text = "Moneda"
        Label3.Text = "Fecha"
        Label4.Text = "Compra"
        Label5.Text = "Venta"

        ' If the main currency (Principal.MONEDA1) has 0 in DECIMALES, amounts are entered without
        ' decimals; otherwise the global import precision applies.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Principal.MONEDA1, Principal.EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales

        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")
        Tool1.SetToolTip(Me.cmdReporte, "Haga clik derecho para seleccionar el tipo de informe")

        ' Salir has no Handles clause, so the form's KeyPress must be wired here.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles MyBase.Load
        ' Order matters. Texto creates dtCodigo and dtCotizacion, which Limpiar and VerificarDatos
        ' clear. Configuraciones restores window state and colours before VerificarDatos loads the
        ' first currency and its rates.
        Call AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        VerificarDatos()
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

    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarCotizacion()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        EliminarCotizacion()
    End Sub

    ''' <summary>
    ''' Deletes through the gateway using the current currency and the inputs' date and amounts,
    ''' after a confirmation that speaks of all records. With no rates shown it only moves focus;
    ''' with no currency (Tag 0) it skips straight to clearing the inputs.
    ''' </summary>
    Private Sub Eliminar()
        If dtCotizacion.Rows.Count = 0 Then
            cmdEliminar.Focus()
            Exit Sub
        End If
        If Val(TextBox1.Tag) <> 0 Then
            Dim dlgMensaje As New frmMensaje
            dlgMensaje.lblMensaje.Text = "¿Está seguro de eliminar todos los registros?"
            dlgMensaje.ShowDialog()
            ' frmMensaje reports its answer through DialogResult, compared here with the Yes
            ' value.
            If dlgMensaje.DialogResult = MsgBoxResult.Yes Then
                If sentCotizacion.Eliminar(Val(TextBox1.Tag), _
                                         TextBox1.Text, _
                                         Fecha1.FechaCadena, _
                                         TxtMoneda1.TxtMonedaBase, _
                                         TxtMoneda2.TxtMonedaBase, _
                                         Principal.UsuCodigo, Principal.EmpCodigo) Then

                    Principal.Mensaje("Registros Eliminados")
                    CargarCotizacion()

                Else
                    Principal.Mensaje("Registro no fue Eliminado")
                End If

            End If
            dlgMensaje.Dispose()

        End If

        ' Runs whether or not anything was deleted, so the inputs are always cleared afterwards.
        AgregarNuevaCotizacion()

    End Sub

    ''' <summary>
    ''' Each navigation step loads the list if needed, moves the CurrencyManager position, and
    ''' rebinds to refresh the header and grid.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager keeps the position within range: Anterior on the first row stays at 0,
        ' and Siguiente on the last row stays there.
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
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, with 0 when nothing was picked.
    ''' The navigation position in dtCodigo is not moved, so Siguiente continues from where it was
    ''' before the search.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "SIMBOLO", "Simbolo", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar()
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The bindings push the current dtCodigo row into TextBox1.Tag, TextBox1.Text and Label2 once.
    ''' They are removed right after loading the rates, so later edits of these controls do not
    ''' write back into dtCodigo. Clearing first avoids adding a second binding to the same
    ''' property, which throws.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMONEDA"))
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMMONEDA"))
        Label2.DataBindings.Add(New Binding("Text", dtCodigo, "DESMONEDA"))

        CargarCotizacion()

        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Search counterpart of AsignarDataBinds: the number and description are read by code from the
    ''' MONEDA table instead of from dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()

        TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox1.Tag), Principal.EmpCodigo)
        Label2.Text = Principal.funcion.Descripcion_Tabla("LTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", Val(TextBox1.Tag), Principal.EmpCodigo)

        CargarCotizacion()

        LimpiarDatabinds()
    End Sub

#End Region

#Region "****** EVENTS ******"

    ''' <summary>
    ''' Keys missing from StringCadena are suppressed. Enter (13) and '*' (42) act only if
    ''' StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If

            ' '*' opens the code lookup. It is configured through the shared CodigoBus,
            ' DescripcionBus, NumCodigoBus and NombretablaBus values, which must be set before
            ' ShowDialog. On OK the chosen currency and its rates are loaded.
            If KeyAscii = 42 Then
                Dim buscador As New BuscarCodigo
                CodigoBus = "CODMONEDA"
                DescripcionBus = "DESMONEDA"
                NumCodigoBus = "NUMMONEDA"
                NombretablaBus = "MONEDA"
                buscador.ShowDialog()

                If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim loaditem As parametros = buscador.ResultadoBusqueda
                    TextBox1.Tag = loaditem.CodBuscar
                    TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", loaditem.CodBuscar, Principal.EmpCodigo)
                    Label2.Text = Principal.funcion.Descripcion_Tabla("LTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", loaditem.CodBuscar, Principal.EmpCodigo)

                    CargarCotizacion()

                End If
                buscador.Dispose()
                ' The '*' itself is never typed into the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' shows the date control's message and suppresses the key.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves on to the first amount.
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter on the second amount saves the rate; AgregarCotizacion checks all inputs
                ' first.
                AgregarCotizacion()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' Up and Down arrows cycle the three inputs: date, first amount, second amount, then back
        ' to date.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The shared validator checks the typed currency number against MONEDA and fills Label2;
        ' its returned text is shown as the message.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODMONEDA", "MONEDA", "LTRIM(DESMONEDA)", "NUMMONEDA", Principal.EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Rebuilds dtCotizacion from the stored rates of the currency in TextBox1.Tag. Each stored row
    ''' is first written into the date and amount inputs, so they format it with their precision,
    ''' and then copied into the grid by MakeDatasetCotizacion. For example, 3 stored rates give
    ''' grid rows with LIN 1, 2 and 3, and the cursor ends on LIN 3.
    ''' </summary>
    Private Sub CargarCotizacion()
        Dim dtDescripcion As New DataTable
        dtDescripcion = sentCotizacion.DsRecorrerDescripcion(Val(TextBox1.Tag))

        AgregarNuevaCotizacion()
        dtCotizacion.Rows.Clear()

        Dim fila As Integer
        Try
            For fila = 0 To dtDescripcion.Rows.Count - 1

                Fecha1.Text = dtDescripcion.Rows(fila)("FECHAMOVIMIENTO")
                TxtMoneda1.TextoSQL(CDec(dtDescripcion.Rows(fila)("VENTA")))
                TxtMoneda2.TextoSQL(CDec(dtDescripcion.Rows(fila)("COBRO")))

                MakeDatasetCotizacion()
                AgregarNuevaCotizacion()

            Next
        Catch ex As Exception
            ' An error stops the loop, but Finally still shows the rows added so far.
            MsgBox(ex.ToString)
        Finally
            dtDescripcion.Dispose()
            MakeStyleCotizacion()
            ' With no rows the grid is unbound and its style removed, so no empty table is
            ' displayed.
            If dtCotizacion.Rows.Count <> 0 Then
                dgCotizacion.DataSource = dtCotizacion
                Dim i As Integer = dtCotizacion.Rows.Count - 1
                Dim dc As New DataGridCell(i, 0)
                dgCotizacion.CurrentCell = dc
            Else
                dgCotizacion.TableStyles.Clear()
                dgCotizacion.DataSource = Nothing
            End If
            ' The inputs held the last staged row; they are cleared so the user starts a new
            ' entry.
            AgregarNuevaCotizacion()
        End Try
    End Sub

    Private Sub MakeTableCotizacion()
        dtCotizacion = New DataTable("dtCotizacion")
        dtCotizacion.Clear()

        Dim cLinea As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim cfecha As DataColumn = New DataColumn("FECHAMOVIMIENTO", GetType(String))
        Dim cFactorVenta As DataColumn = New DataColumn("FACTORVENTA", GetType(String))
        Dim cFactorCompra As DataColumn = New DataColumn("FACTORCOBRO", GetType(String))

        dtCotizacion.Columns.Add(cLinea)
        dtCotizacion.Columns.Add(cfecha)
        dtCotizacion.Columns.Add(cFactorVenta)
        dtCotizacion.Columns.Add(cFactorCompra)

    End Sub

    ''' <summary>
    ''' Appends one grid row from the current input values. LIN is the row count plus 1, so it is
    ''' 1-based, and index i - 1 is the new row: with 2 rows present, LIN 3 goes to index 2.
    ''' Resetting linea and estadoDetalle here makes the next save an insert.
    ''' </summary>
    Private Sub MakeDatasetCotizacion()
        linea = 0
        estadoDetalle = 0
        i = dtCotizacion.Rows.Count + 1
        newRow1 = dtCotizacion.NewRow()
        newRow1("LIN") = i
        dtCotizacion.Rows.Add(newRow1)
        dtCotizacion.Rows(i - 1)("FECHAMOVIMIENTO") = Fecha1.FechaCadena
        dtCotizacion.Rows(i - 1)("FACTORVENTA") = TxtMoneda1.Text
        dtCotizacion.Rows(i - 1)("FACTORCOBRO") = TxtMoneda2.Text
    End Sub

    ''' <summary>
    ''' The style is matched to dtCotizacion through its table name "dtCotizacion", so the two names
    ''' must stay equal. It shows the date, FACTORCOBRO as Compra and FACTORVENTA as Venta,
    ''' read-only and unsorted.
    ''' </summary>
    Private Sub MakeStyleCotizacion()
        Dim Ts1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        Ts1.MappingName = "dtCotizacion"
        Ts1.AlternatingBackColor = Color.LightGray
        Ts1.AllowSorting = False
        Ts1.ReadOnly = True

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAMOVIMIENTO"
        TextCol.HeaderText = "Fecha"
        TextCol.Width = 100
        Ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FACTORCOBRO"
        TextCol.HeaderText = "Compra"
        TextCol.Width = 150
        Ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FACTORVENTA"
        TextCol.HeaderText = "Venta"
        TextCol.Width = 150
        Ts1.GridColumnStyles.Add(TextCol)

        Ts1.SelectionBackColor = Color.PaleGreen

        dgCotizacion.ReadOnly = True

        dgCotizacion.TableStyles.Clear()
        dgCotizacion.TableStyles.Add(Ts1)
    End Sub


    ''' <summary>
    ''' Saves the rate in the inputs for the current currency. Validation stops at the first failing
    ''' field and focuses it: currency, date, then each amount, which must be numeric and not 0.
    ''' </summary>
    Private Sub AgregarCotizacion()
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese una Moneda")
            TextBox1.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Principal.Mensaje("Ingrese una Fecha de Movimiento")
            Fecha1.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda1.Text) Then
            Principal.Mensaje("Ingrese un factor")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("El factor debe ser mayor a 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda2.Text) Then
            Principal.Mensaje("Ingrese un factor")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("El factor debe ser mayor a 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' For the main currency a factor above 1 needs confirmation; Cancel keeps the inputs and
        ' returns to the date. For example, 1.5 asks, while 1 or 0.8 does not.
        If TextBox1.Text = Principal.MONEDA1 Then
            If CDec(TxtMoneda1.Text) > 1 Or CDec(TxtMoneda2.Text) > 1 Then
                If MsgBox("El factor ingresado pertenece a la moneda principal, " _
                     & vbCrLf & "se recomienda que este factor se ingrese con valor 1. " _
                     & vbCrLf & "¿Desea ingresar el factor de todos modos?", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation, "ElriVo®") = MsgBoxResult.Cancel Then
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' A currency may hold only one rate per date. The condition is built as "CODMONEDA = <tag>
        ' AND FECHAMOVIMIENTO" and compared with the entered date. This check guards the insert;
        ' a modify (estadoDetalle 2) rewrites the stored rate of its own date.
        If estadoDetalle <> 2 AndAlso Principal.funcion.Validar_Tabla("CODMONEDA", "COTIZACION", "CODMONEDA = " & Val(TextBox1.Tag) & " AND FECHAMOVIMIENTO", Fecha1.FechaCadena, Principal.EmpCodigo) > 0 Then
            Principal.Mensaje("Ya existe una cotización en esta fecha")
            Fecha1.Focus()
            Exit Sub

        Else

            If estadoDetalle <> 2 Then

                ' Val turns the Tag into a number; TxtMonedaBase supplies each amount in the form
                ' the gateway stores.
                If sentCotizacion.Insertar(Val(TextBox1.Tag), _
                                         TextBox1.Text, _
                                         Fecha1.FechaCadena, _
                                         TxtMoneda1.TxtMonedaBase, _
                                         TxtMoneda2.TxtMonedaBase, _
                                         Principal.UsuCodigo, Principal.EmpCodigo) Then

                    Principal.Mensaje("Registro guardado correctamente")
                Else
                    Principal.Mensaje("El registro no se ha guardado")
                    ' On failure the inputs are kept, so the user can correct them and retry.
                    Exit Sub
                End If

            Else

                If sentCotizacion.Modificar(TextBox1.Tag, _
                                        TextBox1.Text, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        Principal.UsuCodigo, _
                                        Principal.EmpCodigo) Then

                    Principal.Mensaje("Registro Modificado")

                Else
                    Principal.Mensaje("Registro No se Modifico")
                    Exit Sub
                End If


            End If

            ' After a successful save the inputs are cleared and the grid reloaded. Reloading
            ' resets estadoDetalle through MakeDatasetCotizacion for each row it adds.
            AgregarNuevaCotizacion()

            CargarCotizacion()
        End If
    End Sub
   
    Private Sub AgregarNuevaCotizacion()
        Fecha1.Tag = 0
        Fecha1.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' Loads the clicked grid row into the inputs, where saving with estadoDetalle 2 rewrites the
    ''' stored rate of that date.
    ''' </summary>
    Private Sub CargarLineaCotizacion()
        Fecha1.Text = dtCotizacion.Rows(linea)("FECHAMOVIMIENTO")
        TxtMoneda1.TextoSQL(CDec(dtCotizacion.Rows(linea)("FACTORCOBRO")))
        TxtMoneda2.TextoSQL(CDec(dtCotizacion.Rows(linea)("FACTORVENTA")))

    End Sub

    ''' <summary>
    ''' Deletes the rate identified by the currency and the date and amounts in the inputs, so a row
    ''' must first be loaded by clicking it in the grid. With no date entered it only clears the
    ''' grid selection.
    ''' </summary>
    Private Sub EliminarCotizacion()

        If linea < 0 Then
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Try
                dgCotizacion.UnSelect(dgCotizacion.CurrentRowIndex)

            Catch ex As Exception

            Finally
                Fecha1.Focus()
            End Try
            Exit Sub
        End If

        Dim dlgMensaje As New frmMensaje
        dlgMensaje.lblMensaje.Text = "Desea eliminar este detalle?"

        dlgMensaje.ShowDialog()

        If dlgMensaje.DialogResult = MsgBoxResult.Yes Then

            Try
                If sentCotizacion.Eliminar(Val(TextBox1.Tag), _
                                         TextBox1.Text, _
                                         Fecha1.FechaCadena, _
                                         TxtMoneda1.TxtMonedaBase, _
                                         TxtMoneda2.TxtMonedaBase, _
                                         Principal.UsuCodigo, Principal.EmpCodigo) Then

                    AgregarNuevaCotizacion()
                    CargarCotizacion()

                    Principal.Mensaje("Registro Eliminado")

                Else
                    Principal.Mensaje("Registro no fue Eliminado")
                End If

            Catch ex As Exception
                ' Any exception from the delete call is reported as no line selected.
                Principal.Mensaje("Seleccione una Linea!")

            End Try

            ' Back to insert mode whether or not the delete succeeded.
            estadoDetalle = 0

        Else
            dgCotizacion.UnSelect(dgCotizacion.CurrentRowIndex)

        End If

        dlgMensaje.Dispose()

    End Sub

    ''' <summary>
    ''' Hit-tests the click, selects that row, switches to modify mode and loads the row into the
    ''' inputs. If the click is not on a data row, a call in the Try throws and the Catch restores
    ''' the previous linea.
    ''' </summary>
    Private Sub dgCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCotizacion.MouseUp
        Dim actual As Integer

        Try
            Dim myDg As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = myDg.HitTest(e.X, e.Y)
            actual = linea
            linea = ht.Row
            dgCotizacion.Select(ht.Row)
            estadoDetalle = 2
            CargarLineaCotizacion()
        Catch ex As Exception
            linea = actual
        Finally
            Fecha1.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 swap on hover. Only Volcar2 has a click handler, so a save by mouse
    ''' happens only while the pointer is over it; Borrar1 and Borrar2 work the same way for delete.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove

        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when attached, it clears the form and forces the currency list to be
    ''' fetched again.
    ''' </summary>
    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
        CargarDatos = True
        VerificarDatos()
    End Sub

#End Region

End Class

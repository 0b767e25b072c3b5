' Runs a work order authorization form. Loading builds an empty detail table, clears the inputs,
' and then applies the saved window state and gradient colours from the XML file beside the
' executable. Cargar Ordenes replaces that table with the pending orders and binds it to the grid.
' Clicking a row toggles its AUTORIZADO flag between 0 and 1 and keeps the grid selection in step
' with the flags. Procesar sends the whole table after a confirmation dialog, and closing the form
' writes the window state and colour names back to the same file.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

''' <summary>
''' Work order authorization screen. Pending orders are loaded into dtDetalle, the user ticks rows
''' in the grid, and Procesar sends the whole table. Window state and gradient colours are stored
''' per form Name in ElriVo.xml.
''' </summary>
Public Class AutorizacionOrdenTrabajo
    ''' <summary>
    ''' Supplies both the pending orders (DsRecorrerAutorizacion) and the authorization call
    ''' (Autorizacion) used by this form.
    ''' </summary>
    Private objOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    ''' <summary>
    ''' Created empty by MakeTableDetalle and later replaced by the table returned in CargarDetalle.
    ''' Its TableName must be "AUTORIZADO" for the grid style to apply.
    ''' </summary>
    Private dtDetalle As DataTable

    ''' <summary>
    ''' Loop counter shared as a field, used only by the row-selection loop in dgDetalle_MouseUp.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Colour names captured in ColorChanged and written back to the XML file by _Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' The repaint runs OnPaintBackground, which builds the gradient from the new colours.
        Me.Refresh()
        ' Color.Name gives a named colour's name, or its hex ARGB text for a custom colour; that
        ' string is what _Closing saves.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        Try
            ' ForwardDiagonal runs the gradient from TopLeftColor at the top-left corner to
            ' BottomRightColor at the bottom-right corner of the client area.
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' If creating the brush throws, for example on a zero-size client area while
            ' minimized, the empty Catch skips the fill.
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            If Not pincel Is Nothing Then pincel.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Rebuilds the grid style so the CHOFER column width tracks the new form width.
            Me.MakeStyleDetalle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly ' Obtenemos el assembly
        Dim nodo As Xml.XmlNode
        Dim archivo As System.IO.FileInfo = New FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml") ' Intentamos obtener la ubicacion del archivo de configuracion
        Dim documento As Xml.XmlDocument = New XmlDocument ' Creamos el objeto de tipo 'XmlDocument'
        ' With no resolver, the load does not fetch any external entities or DTDs referenced by
        ' the file.
        documento.XmlResolver = Nothing
        ' Throws if the file is missing. The exception is not caught here, so it reaches _Load.
        documento.Load(archivo.FullName)
        ' Only existing "add" entries are read. The keys are the form Name (value "1" means
        ' maximized, any other value means normal) and Name + "Color1" / "Color2" (a colour name
        ' for ColorDesdeNombre). Every "add" element must have both key and value attributes.
        For Each nodo In documento("configuration")("Usuario") ' Recorremos los nodos del archivo para obtener los valores
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Updates only the entries that already exist in the file; keys that are absent are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim nodo As Xml.XmlNode
        Dim archivo As System.IO.FileInfo = New FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml")
        Dim documento As Xml.XmlDocument = New XmlDocument
        documento.XmlResolver = Nothing
        documento.Load(archivo.FullName)
        For Each nodo In documento("configuration")("Usuario") ' Recorremos los nodos del archivo para obtener los valores
            If nodo.Name = "add" Then ' Comparamos el tipos de elemento ('add','clear','remove') lo cual está en la propiedad 'n.Name'
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Writes "1" for maximized and "0" otherwise, the same encoding that
                    ' Configuraciones reads on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        documento.Save(archivo.FullName) 'guardamos el archivo con las nuevas modificaciones.
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Code 27 is the Escape key, so Escape closes the form.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub Limpiar()
        ' Procesar later sends this Tag as the order code through Val and CLng, so after a clear
        ' it sends 0.
        Me.TextBox4.Tag = 0
        Me.TextBox4.Text = ""
        Me.Label18.Text = ""
        ' Needs dtDetalle to exist already, which is why _Load calls Texto (and so
        ' MakeTableDetalle) before Limpiar.
        Me.dtDetalle.Rows.Clear()
        Me.dgDetalle.DataSource = Nothing
        Me.dgDetalle.TableStyles.Clear()
        Try
            ' When no row is current, UnSelect can throw; the empty Catch ignores that case.
            Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try
        Me.TextBox4.Focus()
    End Sub
    Private Sub Texto()
        MakeTableDetalle()
        Me.Label17.Text = ""
        Me.cmdProcesar.Text = "&Procesar"
        Me.cmdBuscar.Text = "&Cargar Ordenes"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdSalir.Text = "&Salir"
        Me.Tool1.SetToolTip(Me.cmdProcesar, "Procesa la autorización")
        Me.Tool1.SetToolTip(Me.cmdBuscar, "Buscar Orden de Trabajo")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia los criterios")
        Me.Tool1.SetToolTip(Me.cmdSalir, "Sale del Proceso")
        ' Attached here instead of with Handles; Salir closes the form on Escape.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: events and texts come first, then Limpiar on the new table, and last
        ' the saved window state and colours.
        Call AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub
    Private Sub Buscar()
        CargarDetalle()
    End Sub

    Sub Procesar()
        ' The text only has to be non-empty; clicking a grid row fills it from that row's first
        ' displayed column.
        If Me.TextBox4.Text = "" Then
            Mensaje("Ingrese un Nro de Orden Pendiente ", Nothing)
            Exit Sub
        End If
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Está seguro de realizar este proceso?"
        frmMen.ShowDialog()
        If frmMen.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' Sends every row, ticked or not, with the current user and company codes. The True or
            ' False result only chooses the message.
            If objOrdenTrabajo.Autorizacion(Me.dtDetalle, CLng(Val(Me.TextBox4.Tag)), UsuCodigo, EmpCodigo) Then
                Mensaje("Proceso realizado correctamente", Nothing)
            Else
                Mensaje("El proceso no se ha realizado", Nothing)
            End If
            ' Clears the form after success and after failure alike; only a "No" answer leaves the
            ' data in place.
            Call Limpiar()
        Else
            Me.cmdProcesar.Focus()
        End If
        frmMen.Dispose()
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.cmdSalir.Focus()
                e.Handled = True
            Case Keys.Down
                Me.cmdProcesar.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
    End Sub
    Private Sub CargarDetalle()
        ' Clears the old rows first, so if the fetch throws, dtDetalle is still the old table but
        ' empty, and the Else branch runs.
        Me.dtDetalle.Rows.Clear()
        Try
            Me.dtDetalle = objOrdenTrabajo.DsRecorrerAutorizacion
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()
            ' A non-zero row count converts to True. With 5 rows, the current cell becomes row 4,
            ' column 0, which is the last order.
            If Me.dtDetalle.Rows.Count Then
                dgDetalle.DataSource = dtDetalle
                Dim oCell As DataGridCell
                oCell = New DataGridCell(dtDetalle.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = oCell
                Me.cmdProcesar.Focus()
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
                Mensaje("Este chofer no posee Orden de Trabajo pendiente", Nothing)
                Me.Limpiar()
            End If
        End Try
    End Sub

    Private Sub MakeTableDetalle()
        ' The table name "AUTORIZADO" is what MakeStyleDetalle's MappingName matches.
        Me.dtDetalle = New DataTable("AUTORIZADO")
        Me.dtDetalle.Clear()
        Dim dtCol As DataColumn = New DataColumn("CODORDENTALLER", Type.GetType("System.Int64"))
        Dim dtCol1 As DataColumn = New DataColumn("NUMORDENTALLER", Type.GetType("System.String"))
        Dim dtCol2 As DataColumn = New DataColumn("FECHAENTRADA", Type.GetType("System.String"))
        Dim dtCol5 As DataColumn = New DataColumn("NUMCHOFER", Type.GetType("System.String"))
        ' Holds the 0 or 1 flag that dgDetalle_MouseUp toggles and that the check column displays.
        Dim dtCol4 As DataColumn = New DataColumn("AUTORIZADO", Type.GetType("System.String"))
        Me.dtDetalle.Columns.Add(dtCol)
        Me.dtDetalle.Columns.Add(dtCol1)
        Me.dtDetalle.Columns.Add(dtCol2)
        Me.dtDetalle.Columns.Add(dtCol5)
        Me.dtDetalle.Columns.Add(dtCol4)
    End Sub
    Private Sub MakeStyleDetalle()
        Dim TextCol As DataGridTextBoxColumn
        Dim checkcol As DataGridBoolColumn
        Dim tsNuevaTabla As New DataGridTableStyle
        tsNuevaTabla.MappingName = "AUTORIZADO"
        tsNuevaTabla.AlternatingBackColor = System.Drawing.Color.LightGray
        tsNuevaTabla.AllowSorting = False

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMORDENTALLER"
        TextCol.HeaderText = "Nro de Orden"
        TextCol.Width = 80
        TextCol.ReadOnly = True
        tsNuevaTabla.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAENTRADA"
        TextCol.HeaderText = "Fecha"
        TextCol.Width = 80
        TextCol.ReadOnly = True
        tsNuevaTabla.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CHOFER"
        TextCol.HeaderText = "CHOFER"
        ' The width follows the form: a 900-pixel-wide form gives 900 - 400 = 500.
        TextCol.Width = Me.Width - 400
        TextCol.ReadOnly = True
        tsNuevaTabla.GridColumnStyles.Add(TextCol)
        checkcol = New DataGridBoolColumn
        checkcol.MappingName = "AUTORIZADO"
        checkcol.HeaderText = "Autorizar"
        checkcol.Width = 100
        checkcol.Alignment = HorizontalAlignment.Center
        ' Maps the stored 0 and 1 to unchecked and checked.
        checkcol.FalseValue = 0
        checkcol.TrueValue = 1
        checkcol.ReadOnly = False
        tsNuevaTabla.GridColumnStyles.Add(checkcol)
        tsNuevaTabla.SelectionBackColor = System.Drawing.Color.PaleGreen
        tsNuevaTabla.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tsNuevaTabla)
        ' With the whole grid read-only, a tick changes only through the MouseUp handler, which
        ' edits dtDetalle directly.
        Me.dgDetalle.ReadOnly = True
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            ' Clicking outside the data rows gives Row = -1, so the indexing below throws; the
            ' Catch ignores it and Finally still moves focus.
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Dim acierta As Integer = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            Me.TextBox4.Text = acierta
            ' The grid row number is used directly as the table row index, which holds because
            ' AllowSorting is False in MakeStyleDetalle.
            If Me.dtDetalle.Rows(hti.Row).Item("AUTORIZADO") = 0 Then
                Me.dtDetalle.Rows(hti.Row).Item("AUTORIZADO") = 1
            Else
                Me.dtDetalle.Rows(hti.Row).Item("AUTORIZADO") = 0
            End If
            ' Selects every flagged row and unselects the rest, so the highlighted rows always
            ' match the AUTORIZADO values.
            For i = 0 To Me.dtDetalle.Rows.Count - 1
                If Me.dtDetalle.Rows(i).Item("AUTORIZADO") = 1 Then
                    Me.dgDetalle.Select(i)
                Else
                    Me.dgDetalle.UnSelect(i)
                End If
            Next
        Catch ex As Exception
        Finally
            Me.cmdProcesar.Focus()
        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Moves focus back to Procesar so scrolling does not leave focus inside the grid.
        Me.cmdProcesar.Focus()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Procesar()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
End Class

' Paints the form with a diagonal gradient between two colour controls, and keeps the window state
' and both colours in ElriVo.xml beside the executing assembly. Product detail lines are kept in
' the detOrdenProducto DataTable. The line-entry controls (TextBox12, TextBox13, TxtMoneda1,
' TxtMoneda2) act as a staging area: MakeDataSet copies them into a row, MakeTotales and
' MakeTotalGral recompute the totals, and MakeDataStyle rebinds the grid. MakeTable must build
' detOrdenProducto before any of these run. The shared Linea and EstadoDetalle fields decide
' whether MakeDataSet appends a row or overwrites one.
Imports System.IO
Imports System.Xml

Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repaints, then records the names of both colours in Color1 and Color2, which _Closing later
    ''' writes to the XML file. Color.Name gives the known-colour name, or a hexadecimal ARGB string
    ''' for other colours. The order does not matter for painting, because OnPaintBackground reads
    ''' the colour controls directly.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area from TopLeftColor to BottomRightColor without calling the base
    ''' painting. LinearGradientBrush throws on a zero-width or zero-height rectangle, as when the
    ''' form is minimized. The empty Catch swallows that, so the background is simply not drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try

            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even when its construction or the fill failed, so no GDI brush
            ' is left behind on an exception.
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize forces a full repaint to stretch
    ''' it to the new area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly; a missing or malformed file throws. Only
    ''' "add" entries under configuration/Usuario whose key starts with this form's Name are used.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ass As Reflection.Assembly
        Dim FI As System.IO.FileInfo
        Dim path As String
        Dim exePath As String
        Dim XmlDoc As XmlDocument
        Dim Xn As XmlNode
        ass = Reflection.Assembly.GetExecutingAssembly
        exePath = ass.Location
        path = exePath
        path = System.IO.Path.GetDirectoryName(exePath)
        FI = New System.IO.FileInfo(path & "\ElriVo.xml")
        XmlDoc = New XmlDocument
        ' With no resolver, Load does not fetch any external DTD or entity named in the file.
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(FI.FullName)
        ' A missing configuration or Usuario element makes Item return Nothing and the loop throw.
        ' An "add" node lacking a key or value attribute throws on .Value in the same way.
        For Each Xn In XmlDoc.Item("configuration").Item("Usuario")
            If Xn.Name = "add" Then
                ' The key equal to the form's Name holds the window state: "1" means maximized,
                ' and any other value means normal.
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Keys suffixed Color1 and Color2 hold the two gradient colours, converted from
                ' the stored text by ColorDesdeNombre.
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(Xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(Xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and colours back into ElriVo.xml. Only entries that already exist
    ''' are updated; a key missing from the file is never added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ass As Reflection.Assembly
        Dim FI As System.IO.FileInfo
        Dim path As String
        Dim exePath As String
        Dim XmlDoc As XmlDocument
        Dim Xn As XmlNode
        ass = Reflection.Assembly.GetExecutingAssembly
        exePath = ass.Location
        path = exePath
        path = System.IO.Path.GetDirectoryName(exePath)
        FI = New System.IO.FileInfo(path & "\ElriVo.xml")
        XmlDoc = New XmlDocument
        XmlDoc.XmlResolver = Nothing
        XmlDoc.Load(FI.FullName)
        ' Walks the same nodes as Configuraciones and rewrites only values in place, so the file
        ' keeps the same set of keys.
        For Each Xn In XmlDoc.Item("configuration").Item("Usuario")
            If Xn.Name = "add" Then
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized is stored as "0" too, so the next load reopens the form in the
                    ' normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 hold the strings last captured by ColorChanged, not a fresh
                ' read of the colour controls.
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites the file on every close. A read-only or locked file throws here,
        ' during the Closing event.
        XmlDoc.Save(FI.FullName)
    End Sub

    ''' <summary>
    ''' Registered on the form's KeyPress in Texto. Character code 27 is Escape, which closes the
    ''' form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub


#Region "Funciones y Sub"
    ''' <summary>
    ''' Browse mode: navigation, search, new and delete are on, save and cancel are off, and the
    ''' four detail add and remove buttons are hidden.
    ''' </summary>
    Private Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmd_agregar.Visible = False
        Me.cmd_agregarservi.Visible = False
        Me.cmd_eliminar.Visible = False
        Me.cmd_eliminarservi.Visible = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, the inverse of HabilitarBotones, except that cmdModificar stays enabled in both
    ''' modes.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmd_agregar.Visible = True
        Me.cmd_agregarservi.Visible = True
        Me.cmd_eliminar.Visible = True
        Me.cmd_eliminarservi.Visible = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs only while the CargarDatos flag is set, and clears it afterwards. Repeated calls
    ''' therefore reload the code table and rebind only once per request.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Call Limpiar()
            Me.dtCodigo.Rows.Clear()
            Me.dtCodigo = sentordentrabajotaller.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' TextBox1.Tag is the key CargarDetalleProductos passes to load detail rows, so 0 here
        ' leaves the form pointing at no order.
        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox2.Tag = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox14.Text = ""
        Me.TextBox15.Text = ""
        Me.TextBox15.Tag = 0
        Me.Label25.Text = ""
        Me.Label27.Text = ""
        Me.TextBox15.Text = ""
        Me.TextBox15.Tag = 0
        Me.Textbox8.Checked = True
        Me.Textbox8.Value = "01/01/1900 00:00:00"
        Me.TEXTBOX9.Checked = True
        Me.TEXTBOX9.Value = "01/01/1900 00:00:00"
        Me.textbox22.Checked = True
        Me.textbox22.Value = "01/01/1900 00:00:00"
        Me.TextBox10.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha3.ResetText()
        Me.CheckBox1.Checked = False
        Me.CheckBox2.Checked = False
        Me.TextBox10.Visible = False
        ' Both detail grids lose their rows, binding and table styles, so a later MakeDataStyle
        ' starts from an empty style collection.
        Me.detOrdenProducto.Rows.Clear()
        Me.DgDetalleProducto.DataSource = Nothing
        Me.DgDetalleProducto.TableStyles.Clear()
        Me.detOrdenServicio.Rows.Clear()
        Me.DgDetalleServicio.DataSource = Nothing
        Me.DgDetalleServicio.TableStyles.Clear()
        Me.TextBox20.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda10.Text = ""
        Me.Label19.Text = ""
        Call LimpiarDetalle()

    End Sub
    ''' <summary>
    ''' Empties the line-entry fields that MakeDataSet reads from. Each caller runs this after a
    ''' line is stored so its values are not reused for the next line.
    ''' </summary>
    Private Sub LimpiarDetalle()


        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = ""
        Me.TextBox7.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda10.Text = ""



        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""

    End Sub
    ''' <summary>
    ''' Creates the empty code and description tables and sets the button tooltips. It also attaches
    ''' Salir to KeyPress, so each extra call adds another handler.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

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

        Me.CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Loads the saved product lines of the order keyed by TextBox1.Tag. Each row is pushed through
    ''' the staging controls and MakeDataSet, then cleared. Grid rows and running totals are
    ''' therefore built by the same path as manual entry.
    ''' </summary>
    Public Sub CargarDetalleProductos()


        Dim NotaPedido As String
        Dim CodOrden As Long

        Dim dTable As DataTable

        NotaPedido = TextBox1.Text
        CodOrden = Val(TextBox1.Text)


        detOrdenProducto.Rows.Clear()

        dTable = sentordentrabajotaller.DsRecorrerDetalleProducto(TextBox1.Tag)

        Call LimpiarDetalle()

        Dim i As Integer
        Try
            For i = 0 To dTable.Rows.Count - 1
                TextBox12.Tag = dTable.Rows(i).Item("CODPRODUCTO")
                TextBox12.Text = dTable.Rows(i).Item("CODIGOBARRA")
                TextBox13.Text = dTable.Rows(i).Item("DESPRODUCTO")
                ' CDec throws on a DBNull or non-numeric COSTO or TOTAL. The loop then stops with
                ' the rows added so far, and the Finally still binds the grid.
                Me.TxtMoneda1.Text = CDec(dTable.Rows(i).Item("COSTO"))
                Me.TxtMoneda2.Text = CDec(dTable.Rows(i).Item("TOTAL"))
                Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
                Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
                Call MakeDataSet()

                Call LimpiarDetalle()
            Next
        Finally
            ' Runs whether or not loading failed: binds the table and selects its last row, or
            ' unbinds the grid when nothing was loaded.
            Call MakeDataStyle()

            DgDetalleProducto.DataSource = detOrdenProducto

            If detOrdenProducto.Rows.Count <> 0 Then

                Dim PosFil As Integer
                Dim cellact As System.Windows.Forms.DataGridCell
                PosFil = detOrdenProducto.Rows.Count - 1
                cellact = New DataGridCell(PosFil, 0)
                Me.DgDetalleProducto.CurrentCell = cellact
            Else
                Me.DgDetalleProducto.TableStyles.Clear()
                Me.DgDetalleProducto.DataSource = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Columns are added in a different order from their declaration, with CodProducto placed after
    ''' Cantidad. The money and quantity columns are String typed, so values are stored as text and
    ''' converted back to Decimal in MakeTotales.
    ''' </summary>
    Private Sub MakeTable()


        detOrdenProducto = New DataTable("detOrdenProducto")
        Dim dtcol As New DataColumn("Lin", GetType(Long))
        Dim dtcol1 As New DataColumn("Codigo", GetType(String))
        Dim dtcol2 As New DataColumn("CodProducto", GetType(Long))
        Dim dtcol3 As New DataColumn("Descripcion", GetType(String))
        Dim dtcol4 As New DataColumn("Costo", GetType(String))
        Dim dtcol5 As New DataColumn("Cantidad", GetType(String))
        Dim dtcol6 As New DataColumn("SubTotal", GetType(String))
        Dim dtcol7 As New DataColumn("Total", GetType(String))


        detOrdenProducto.Columns.Add(dtcol)
        detOrdenProducto.Columns.Add(dtcol1)
        detOrdenProducto.Columns.Add(dtcol3)
        detOrdenProducto.Columns.Add(dtcol4)
        detOrdenProducto.Columns.Add(dtcol5)
        detOrdenProducto.Columns.Add(dtcol2)
        detOrdenProducto.Columns.Add(dtcol6)
        detOrdenProducto.Columns.Add(dtcol7)

    End Sub

    ''' <summary>
    ''' Sums each line's cost times quantity, rounded to whole units with Math.Round. For example,
    ''' rows 2.5 x 1 and 1.5 x 1 round to 2 and 2 under banker's rounding, giving 4. The column
    ''' names "COSTO" and "CANTIDAD" match "Costo" and "Cantidad" because DataTable column lookup
    ''' falls back to a case-insensitive match.
    ''' </summary>
    Private Sub MakeTotales()

        Dim i As Integer
        Dim DBCantidad As Decimal
        Dim Precio As Decimal
        Dim Subtotal As Decimal
        Dim Total As Decimal
        For i = 1 To detOrdenProducto.Rows.Count

            Precio = detOrdenProducto.Rows(i - 1).Item("COSTO")
            DBCantidad = detOrdenProducto.Rows(i - 1).Item("CANTIDAD")
            Total = Total + Math.Round(DBCantidad * Precio)
            ' The staging boxes are overwritten on every pass, so after the loop they show the
            ' last line's cost and quantity and the overall total.
            Me.TxtMoneda1.Text = Precio
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.Text = DBCantidad
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TxtMoneda3.Text = Total
            Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Next

        ' TxtMoneda9 carries the product total into MakeTotalGral. With no rows the loop is
        ' skipped and it becomes 0.
        Me.TxtMoneda9.Text = Total
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Call MakeTotalGral()

    End Sub

    ''' <summary>
    ''' Same rounding and summing as MakeTotales, applied to the service lines, with the result left
    ''' in TxtMoneda8.
    ''' </summary>
    Private Sub MakeTotalesServicio()

        Dim i As Integer
        Dim DBCantidad As Decimal
        Dim Precio As Decimal
        Dim Total As Decimal
        For i = 1 To detOrdenServicio.Rows.Count

            Precio = detOrdenServicio.Rows(i - 1).Item("COSTO")
            DBCantidad = detOrdenServicio.Rows(i - 1).Item("CANTIDAD")
            Total = Total + Math.Round(DBCantidad * Precio)

        Next

        Me.TxtMoneda8.Text = Total
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Call MakeTotalGral()

    End Sub
    ''' <summary>
    ''' Adds the product and service totals into TxtMoneda7. A table with no rows counts as 0 even
    ''' if its total box still holds old text. Each total is converted to Long, so for example
    ''' 1234.6 becomes 1235.
    ''' </summary>
    Private Sub MakeTotalGral()

        Dim Totalproducto As Long
        Dim TotalServicio As Long

        If Me.TxtMoneda8.Text = "" Or detOrdenServicio.Rows.Count = 0 Then
            TotalServicio = 0
        Else
            TotalServicio = CDec(Me.TxtMoneda8.Text)
        End If
        If Me.TxtMoneda9.Text = "" Or detOrdenProducto.Rows.Count = 0 Then
            Totalproducto = 0
        Else
            Totalproducto = CDec(Me.TxtMoneda9.Text)
        End If
        Me.TxtMoneda7.Text = CLng(Totalproducto + TotalServicio)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
    End Sub

    ''' <summary>
    ''' Assigning the Double product to a Long rounds it: 2.5 x 3 = 7.5 becomes 8. Both staging
    ''' boxes must hold numbers, because CDbl throws on empty text.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Subtotal As Long = CDbl((Me.TxtMoneda1.Text)) * CDbl((Me.TxtMoneda2.Text))

        ' EstadoDetalle 2 means edit: the row at 1-based position Linea is overwritten in place.
        ' Both fields are then reset to 0 so the next call appends.
        If EstadoDetalle = 2 Then

            detOrdenProducto.Rows(Linea - 1).Item("Codigo") = TextBox12.Text
            detOrdenProducto.Rows(Linea - 1).Item("Descripcion") = TextBox13.Text
            detOrdenProducto.Rows(Linea - 1).Item("Costo") = Me.TxtMoneda1.Text
            detOrdenProducto.Rows(Linea - 1).Item("Cantidad") = Me.TxtMoneda2.Text
            detOrdenProducto.Rows(Linea - 1).Item("CodProducto") = TextBox12.Tag
            detOrdenProducto.Rows(Linea - 1).Item("SubTotal") = Subtotal
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As Integer
            ' A new row gets Lin = current count + 1. This matches its index + 1 only while Lin
            ' stays contiguous, which EliminarDetalleProductos restores after each delete.
            fila = detOrdenProducto.Rows.Count + 1

            Dim dtrow As DataRow
            dtrow = detOrdenProducto.NewRow
            dtrow.Item("Lin") = fila

            detOrdenProducto.Rows.Add(dtrow)
            detOrdenProducto.Rows(fila - 1).Item("Codigo") = TextBox12.Text
            detOrdenProducto.Rows(fila - 1).Item("Descripcion") = TextBox13.Text
            detOrdenProducto.Rows(fila - 1).Item("Costo") = Me.TxtMoneda1.Text
            detOrdenProducto.Rows(fila - 1).Item("Cantidad") = Me.TxtMoneda2.Text
            detOrdenProducto.Rows(fila - 1).Item("CodProducto") = TextBox12.Tag
            detOrdenProducto.Rows(fila - 1).Item("SubTotal") = Subtotal
        End If
        Call MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn

        ' Must equal the TableName given in MakeTable, or the grid ignores this style. CodProducto
        ' and Total have no column style and stay hidden.
        ts1.MappingName = "detOrdenProducto"
        ts1.AlternatingBackColor = Color.LightGray


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 30
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 95
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 210
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Costo" 'Campo del dataset
        TextCol.HeaderText = "Costo Unitario" 'Que pondrá de cabecera del campo
        TextCol.Width = 95
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "SubTotal"
        TextCol.HeaderText = "Sub Total"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        ts1.SelectionBackColor = System.Drawing.Color.PaleGreen

        Me.DgDetalleProducto.ReadOnly = True

        ' Clearing first is required, because adding a second table style with the same
        ' MappingName throws.
        Me.DgDetalleProducto.TableStyles.Clear()
        Me.DgDetalleProducto.TableStyles.Add(ts1)
    End Sub

    Private Sub AgregarDetalle()

        If TextBox12.Text = "" Then
            Principal.Mensaje("Ingrese Producto ", Nothing)
        Else
            Dim Mensaje As String

            ' These checks compare exact text, so only a literal "0" or an empty box is rejected
            ' before MakeDataSet converts the values.
            Select Case Me.TxtMoneda2.Text

                Case "0"
                    Mensaje = "La cantidad  no puede ser cero"
                    Principal.Mensaje(Mensaje, Nothing)
                    Me.TxtMoneda2.Focus()
                    Exit Sub
                Case ""
                    Mensaje = "Ingrese la cantidad"
                    Principal.Mensaje(Mensaje, Nothing)
                    Me.TxtMoneda2.Focus()
                    Exit Sub
            End Select
            Select Case TxtMoneda1.Text
                Case "0"
                    Mensaje = "El producto ingresado no tiene costo"
                    Principal.Mensaje(Mensaje, Nothing)

                    Me.TxtMoneda1.Focus()
                    Exit Sub
                Case ""
                    Mensaje = "El producto ingresado no tiene costo"
                    Principal.Mensaje(Mensaje, Nothing)
                    Me.TxtMoneda1.Focus()
                    Exit Sub
            End Select

            ' Stores or updates the line and its totals, then rebuilds the style and binding and
            ' moves the current cell to the last row.
            Call MakeDataSet()
            Call MakeDataStyle()

            Me.DgDetalleProducto.DataSource = detOrdenProducto
            Dim PosFil As Integer
            Dim cellact As System.Windows.Forms.DataGridCell
            PosFil = detOrdenProducto.Rows.Count - 1
            cellact = New DataGridCell(PosFil, 0)
            Me.DgDetalleProducto.CurrentCell = cellact

            Me.TextBox12.Focus()
        End If
    End Sub

    Private Sub EliminarDetalleProductos()
        ' Linea 0 means no line is selected, so only the grid rebinding below runs.
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Productos") = MsgBoxResult.Yes Then
                Dim I As Integer
                Dim Sm As Long
                Dim dtSet As New DataSet
                I = Linea - 1
                ' Linea is cleared before the delete is attempted, so a failed delete still leaves
                ' no line selected.
                Linea = 0
                Try
                    ' Delete on a row still in the Added state removes it from Rows, so the
                    ' following loop renumbers the remaining rows. For example, deleting Linea 2
                    ' of rows 1, 2, 3 leaves them numbered 1, 2.
                    detOrdenProducto.Rows(I).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!", Nothing)
                End Try

                For I = 0 To detOrdenProducto.Rows.Count - 1
                    detOrdenProducto.Rows(I).Item("Lin") = I + 1
                Next

                ' Resetting EstadoDetalle makes the next MakeDataSet append instead of overwriting
                ' a row whose position has shifted.
                EstadoDetalle = 0
                MakeTotales()

            Else
                Me.DgDetalleProducto.UnSelect(Me.DgDetalleProducto.CurrentRowIndex)
                Me.TextBox12.Focus()
            End If
            ' Runs after MakeTotales, clearing the staging boxes that MakeTotales filled with the
            ' last line's values.
            Call LimpiarDetalle()
        End If
        ' The grid stays bound with the last row current, or is fully unbound once the table is
        ' empty.
        If detOrdenProducto.Rows.Count <> 0 Then

            Me.DgDetalleProducto.DataSource = detOrdenProducto
            Dim PosFil As Integer
            Dim cellact As System.Windows.Forms.DataGridCell
            PosFil = detOrdenProducto.Rows.Count - 1
            cellact = New DataGridCell(PosFil, 0)
            Me.DgDetalleProducto.CurrentCell = cellact
        Else
            Me.DgDetalleProducto.TableStyles.Clear()
            Me.DgDetalleProducto.DataSource = Nothing
        End If
    End Sub

#End Region


End Class

' Runs a form for closing a customer's pending work orders. The user picks a customer, the form
' loads that customer's open orders into the local table dtDetalle, and the user ticks rows in the
' CERRADO column, either by clicking the grid or by picking an order through the search dialog.
' Procesar hands the whole table to objOrdenTrabajo.Cierre. Window state and the two gradient
' colours are read from the add nodes of configuration/Usuario in ElriVo.xml, in the assembly
' folder, on load, and written back on closing. Load order matters: Texto builds dtDetalle before
' Limpiar clears its rows.
Imports System.ComponentModel
Imports System.Xml

Public Class CierreOrdenTrabajo
    Inherits System.Windows.Forms.Form
#Region " Personalizacion del Background "
    ''' <summary>
    ''' Colour names saved to ElriVo.xml on closing; they are only filled here when a colour picker
    ''' raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' Any drawing error is swallowed, and the Nothing check lets the Finally block run even if the
    ''' brush constructor failed before b was assigned.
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
#End Region

#Region " Configuracion de Controles "

    ''' <summary>
    ''' Data object whose DsRecorrerCierre loads the open orders and whose Cierre performs the
    ''' closing.
    ''' </summary>
    Dim objOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' Shared loop counter, used by both Buscar and the grid MouseUp handler.
    ''' </summary>
    Dim i As Integer

    ''' <summary>
    ''' Rebuilds the grid style so the ESN column width follows the new form width; errors such as a
    ''' resize before the grid exists are ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception
        End Try
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Matches each add node's key against the form name: key equal to the name sets the window
    ''' state (value "1" means maximized, anything else normal), and name plus "Color1" or "Color2"
    ''' sets the matching gradient colour.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Fi As IO.FileInfo
        Dim doc As New XmlDocument
        Dim Nodo As XmlNode
        Dim Configuration As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Path As String = Configuration.Location
        Dim strs As String = Path
        Path = IO.Path.GetDirectoryName(Path)
        Fi = New IO.FileInfo(Path & "\ElriVo.xml")

        doc.Load(Fi.FullName)
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: updates the same keys with the current window state ("1" or "0")
    ''' and the stored colour names, then saves the file in place. Only keys already present in the
    ''' file are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Fi As IO.FileInfo
        Dim doc As New XmlDocument
        Dim Nodo As XmlNode
        Dim Configuration As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Path As String = Configuration.Location
        Dim strs As String = Path
        Path = IO.Path.GetDirectoryName(Path)
        Fi = New IO.FileInfo((Path + "\ElriVo.xml"))

        doc.Load(Fi.FullName)
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(Fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Resets the customer (Tag 0, empty text and name), empties dtDetalle and unbinds the grid.
    ''' The UnSelect call may fail with no current row, so its error is ignored.
    ''' </summary>
    Private Sub Limpiar()
        TextBox4.Tag = 0
        TextBox4.Text = ""
        Label18.Text = ""
        dtDetalle.Rows.Clear()
        dgDetalle.DataSource = Nothing
        dgDetalle.TableStyles.Clear()
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try
        TextBox4.Focus()

    End Sub

    ''' <summary>
    ''' Must run before Limpiar, because it creates dtDetalle, which Limpiar clears.
    ''' </summary>
    Private Sub Texto()
        Me.MakeTableDetalle()
        Label17.Text = "Cliente" & "*"
        cmdProcesar.Text = "&Procesar"
        cmdBuscar.Text = "&Buscar"
        cmdLimpiar.Text = "&Limpiar"
        cmdSalir.Text = "&Salir"
        Tool1.SetToolTip(cmdProcesar, "Procesa el Cierre")
        Tool1.SetToolTip(cmdBuscar, "Buscar Orden de Trabajo")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios")
        Tool1.SetToolTip(cmdSalir, "Sale del Proceso")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog on the current customer's open orders (those with FECHACIERRE
    ''' null), using Val of the customer Tag in the filter. A nonzero Campo_clave_tablas afterwards
    ''' is treated as the chosen CODOT. The matching row gets CERRADO = 1, and every row's grid
    ''' selection is then made to match its CERRADO value.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("OTCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOT AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO +' ESN = ' + ISNULL(OT.ESN, '')", "CODOT", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Orden de Trabajo", "OT.CODCLIENTE = " & Val(TextBox4.Tag) & " AND OT.FECHACIERRE IS NULL AND OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "T.DESTECNICO", "Técnico")
        If Campo_clave_tablas <> 0 Then
            For i = 0 To dtDetalle.Rows.Count - 1
                If dtDetalle.Rows(i)("CODOT") = Campo_clave_tablas Then dtDetalle.Rows(i)("CERRADO") = 1
                If dtDetalle.Rows(i)("CERRADO") = 1 Then
                    dgDetalle.Select(i)
                Else
                    dgDetalle.UnSelect(i)
                End If
            Next
        End If
        cmdProcesar.Focus()
    End Sub

    ''' <summary>
    ''' Requires a customer, then asks for confirmation. On Yes it passes the full table, including
    ''' unticked rows, with customer, user and company codes to Cierre, reports success or failure,
    ''' and clears the form either way.
    ''' </summary>
    Sub Procesar()
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Cliente")
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Está seguro de realizar este proceso?"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                If objOrdenTrabajo.Cierre(dtDetalle, Val(TextBox4.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Proceso realizado correctamente")
                Else
                    Mensaje("El proceso no se ha realizado")
                End If
                Limpiar()
            Else
                cmdProcesar.Focus()
            End If
            msg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are dropped. Enter (13) moves focus to Procesar.
    ''' Asterisk (42) opens the customer search, and a nonzero Campo_clave_tablas then fills the
    ''' code Tag, the visible number and the full name. Any key reduced to 0 is marked handled so
    ''' the text box ignores it.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdProcesar.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", , , , "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso")
                If Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label18.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up arrow jumps to Salir and Down arrow to Procesar, so the keyboard can move off the single
    ''' input field.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                cmdSalir.Focus()
                e.Handled = True
            Case Keys.Down
                cmdProcesar.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' The validation helper's return value is shown through Mensaje. The order list is loaded only
    ''' when the customer field is not empty.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox4, Label18, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If TextBox4.Text <> "" Then
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Replaces dtDetalle with the table returned for the customer code. If that call throws, the
    ''' error is shown and the previously cleared table is used. The Finally block binds a non-empty
    ''' table and puts the current cell on the last row; for example, 3 rows give pos 2. An empty
    ''' result unbinds the grid, warns the user and clears the form.
    ''' </summary>
    Private Sub CargarDetalle()
        dtDetalle.Rows.Clear()
        Try
            dtDetalle = objOrdenTrabajo.DsRecorrerCierre(Val(TextBox4.Tag))
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalle
                Dim pos As Integer = dtDetalle.Rows.Count - 1
                Dim Dgc As DataGridCell
                Dgc = New DataGridCell(pos, 0)
                dgDetalle.CurrentCell = Dgc
                cmdProcesar.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                Mensaje("Este cliente no posee Orden de Trabajo pendiente")
                Limpiar()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Defines the CIERRE table. Its name must equal the style's MappingName so the grid applies
    ''' MakeStyleDetalle's columns. CERRADO holds the tick state compared with 0 and 1 elsewhere.
    ''' </summary>
    Private Sub MakeTableDetalle()
        Dim CERRADO As DataColumn
        Dim CODOT As New DataColumn("CODOT", GetType(Long))
        Dim NUMCOMPOROBANTE As New DataColumn("NUMCOMPOROBANTE", GetType(String))
        Dim NUMOT As New DataColumn("NUMOT", GetType(String))
        Dim FECHAMOVIMIENTO As DataColumn
        Dim ESN As DataColumn

        dtDetalle = New DataTable("CIERRE")
        dtDetalle.Clear()
        FECHAMOVIMIENTO = New DataColumn("FECHAMOVIMIENTO", GetType(String))
        ESN = New DataColumn("ESN", GetType(String))
        CERRADO = New DataColumn("CERRADO", GetType(String))
        dtDetalle.Columns.Add(CODOT)
        dtDetalle.Columns.Add(NUMCOMPOROBANTE)
        dtDetalle.Columns.Add(NUMOT)
        dtDetalle.Columns.Add(FECHAMOVIMIENTO)
        dtDetalle.Columns.Add(ESN)
        dtDetalle.Columns.Add(CERRADO)
    End Sub

    ''' <summary>
    ''' Builds the column layout: four read-only text columns and a tick column whose values are 0
    ''' and 1. ESN takes the width left over, Me.Width - 400; an 800-wide form gives 400. The grid
    ''' itself is read-only, so ticking happens only through the MouseUp handler and Buscar.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim tsDetalle As DataGridTableStyle
        Dim boolC As DataGridBoolColumn
        Dim tbColumn As DataGridTextBoxColumn
        tsDetalle = New DataGridTableStyle
        tsDetalle.MappingName = "CIERRE"
        tsDetalle.AlternatingBackColor = Color.LightGray
        tsDetalle.AllowSorting = False

        tbColumn = New DataGridTextBoxColumn
        tbColumn.MappingName = "NUMCOMPROBANTE"
        tbColumn.HeaderText = "Tipo"
        tbColumn.Width = 60
        tbColumn.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(tbColumn)

        tbColumn = New DataGridTextBoxColumn
        tbColumn.MappingName = "NUMOT"
        tbColumn.HeaderText = "Número"
        tbColumn.Width = 80
        tbColumn.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(tbColumn)

        tbColumn = New DataGridTextBoxColumn
        tbColumn.MappingName = "FECHAMOVIMIENTO"
        tbColumn.HeaderText = "Fecha"
        tbColumn.Width = 80
        tbColumn.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(tbColumn)

        tbColumn = New DataGridTextBoxColumn
        tbColumn.MappingName = "ESN"
        tbColumn.HeaderText = "ESN"
        tbColumn.Width = Me.Width - 400
        tbColumn.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(tbColumn)

        boolC = New DataGridBoolColumn
        boolC.MappingName = "CERRADO"
        boolC.HeaderText = "Cerrar"
        boolC.Width = 100
        boolC.Alignment = HorizontalAlignment.Center
        boolC.FalseValue = 0
        boolC.TrueValue = 1
        boolC.ReadOnly = False
        tsDetalle.GridColumnStyles.Add(boolC)

        tsDetalle.SelectionBackColor = Color.PaleGreen
        tsDetalle.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDetalle)
        dgDetalle.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Toggles CERRADO on the clicked row, then selects every row whose CERRADO is 1 and unselects
    ''' the rest. With values 1, 0, 1, rows 0 and 2 end up highlighted. A click outside the rows
    ''' gives a row index the table rejects; the inner Catch swallows that, and the Finally still
    ''' moves focus to Procesar.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Try
                Dim grid As DataGrid = CType(sender, DataGrid)
                Dim HTI As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)

                If dtDetalle.Rows(HTI.Row)("CERRADO") = 0 Then
                    dtDetalle.Rows(HTI.Row)("CERRADO") = 1
                Else
                    dtDetalle.Rows(HTI.Row)("CERRADO") = 0
                End If
                For i = 0 To dtDetalle.Rows.Count - 1
                    If dtDetalle.Rows(i)("CERRADO") = 1 Then
                        dgDetalle.Select(i)
                    Else
                        dgDetalle.UnSelect(i)
                    End If
                Next

            Catch ex As Exception
            End Try
        Finally
            cmdProcesar.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus off the grid on scroll so it never keeps keyboard focus.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        cmdProcesar.Focus()
    End Sub

#End Region

#Region " Botones "
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Call Procesar()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub
#End Region

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

End Class

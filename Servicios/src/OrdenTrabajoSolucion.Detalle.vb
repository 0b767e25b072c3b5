' Manages the problem and solution detail lines of a work order form: two in-memory DataTables,
' one DataGrid that shows either of them, and one set of input boxes (description, currency, IVA,
' price) used both to type new solution lines and to edit a clicked one. Loading from the database
' pushes each stored row through those same input boxes and the same row-building methods that a
' user entry uses, clearing the boxes between rows. The shared fields estadoDetalle and linea tie
' the grid to the inputs: a grid click sets estadoDetalle to 2 and linea to the clicked row, and
' the next save or delete acts on that row and resets both. Each solution save, delete or line
' load recomputes the price total shown in TxtMoneda2 and TxtMoneda3.
Imports System.Data.SqlClient

Partial Public Class OrdenTrabajoSolucion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Up and Down arrows step through the inputs in the order TextBox5, TextBox10, TextBox11,
    ''' TxtMoneda1, TextBox1; setting Handled keeps the box from also acting on the key.
    ''' </summary>
    Private Sub Textbox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The label is created only because the validation call needs one to write into; the returned
    ''' text is passed to Mensaje. Once a currency is present, DecimalMoneda sets how many decimals
    ''' the price box accepts.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim Etiqueta As New System.Windows.Forms.Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox10, Etiqueta, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If TextBox10.Text <> "" Then
            DecimalMoneda()
        End If


    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Etiqueta As New System.Windows.Forms.Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Etiqueta, "CODIVA", "IVA", "DESIVA", "PORCENTAJEIVA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Me.Tag holds the order number; Val turns a non-numeric tag into 0. Each stored row is copied
    ''' into TextBox6 because MakeDatasetDetalleProblema reads its text from there, and
    ''' AgregarNuevoDetalle empties the boxes before the next row and again when loading ends, even
    ''' after an error.
    ''' </summary>
    Private Sub CargarDetalleProblema()
        Dim sentfrmAgregar As New DataTable
        sentfrmAgregar = sentOrdenTrabajo.DsRecorrerDetalle(CLng(Val(Me.Tag)))
        AgregarNuevoDetalle()
        dtDetalleProblema.Rows.Clear()
        Try
            With sentfrmAgregar
                For i As Integer = 0 To .Rows.Count - 1
                    TextBox6.Text = CStr(.Rows(i).Item("DESCRIPCION"))
                    MakeDatasetDetalleProblema()
                    AgregarNuevoDetalle()
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            sentfrmAgregar.Dispose()
            AgregarNuevoDetalle()
        End Try
    End Sub
    ''' <summary>
    ''' The table name "dtDetalle" must match the MappingName set in MakeStyleDetalleProblema, or
    ''' the grid ignores that style.
    ''' </summary>
    Private Sub MakeTableDetalleProblema()
        'Crear tabla para el detalle
        dtDetalleProblema = New DataTable("dtDetalle")
        dtDetalleProblema.Clear()
        Dim dtColumn As DataColumn
        Dim dtColumn1 As DataColumn = New DataColumn("LIN", GetType(Long))
        dtColumn = New DataColumn("DESCRIPCION", GetType(String))

        dtDetalleProblema.Columns.Add(dtColumn1)
        dtDetalleProblema.Columns.Add(dtColumn)
    End Sub
    Private Sub MakeDatasetDetalleProblema()
        ' LIN is 1-based, so the new row sits at index i - 1; with 3 rows, i becomes 4 and the row
        ' is written at index 3. i and newRow1 are form-level fields shared with the solution
        ' methods.
        i = dtDetalleProblema.Rows.Count + 1
        newRow1 = dtDetalleProblema.NewRow()
        newRow1.Item("LIN") = i
        dtDetalleProblema.Rows.Add(newRow1)
        dtDetalleProblema.Rows(i - 1).Item("DESCRIPCION") = CStr(TextBox6.Text)
    End Sub
    Private Sub MakeStyleDetalleProblema()
        Dim estiloTabla As New DataGridTableStyle
        estiloTabla.MappingName = "dtDetalle"
        estiloTabla.AlternatingBackColor = Color.LightGray
        estiloTabla.AllowSorting = False
        estiloTabla.ReadOnly = True
        Dim textcol As DataGridTextBoxColumn
        textcol = New DataGridTextBoxColumn
        textcol.MappingName = "LIN"
        textcol.HeaderText = "Nº"
        textcol.Width = 40
        estiloTabla.GridColumnStyles.Add(textcol)
        Dim tcol As DataGridTextMultiColumn
        tcol = New DataGridTextMultiColumn
        tcol.MappingName = "DESCRIPCION"
        tcol.HeaderText = "Descripción"
        ' The description column takes the form width minus 200 pixels, leaving room for the
        ' 40-pixel number column.
        tcol.Width = Me.Width - 200
        estiloTabla.GridColumnStyles.Add(tcol)
        estiloTabla.SelectionBackColor = Color.PaleGreen
        estiloTabla.PreferredRowHeight = 40
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estiloTabla)
    End Sub


    ''' <summary>
    ''' Same approach as CargarDetalleProblema, but each row fills all four inputs before
    ''' MakeDatasetDetalleSolucion copies them into the solution table and the totals are
    ''' recomputed.
    ''' </summary>
    Private Sub CargarDetalleSolucion()
        Dim sentfrmAgregar As New DataTable
        sentfrmAgregar = sentOrdenTrabajo.DsRecorrerSolucion(CLng(Val(Me.Tag)))
        AgregarNuevoDetalle()
        dtDetalleSolucion.Rows.Clear()
        Dim aux As Decimal

        Try

            With sentfrmAgregar
                For i As Integer = 0 To .Rows.Count - 1
                    TextBox6.Text = CStr(.Rows(i).Item("DESCRIPCION"))
                    TextBox10.Tag = .Rows(i).Item("CODMONEDA")
                    TextBox10.Text = CStr(.Rows(i).Item("MONEDA"))
                    ' The IVA percentage is rounded to CANDECIMALESCANTIDAD decimals before
                    ' display.
                    TextBox11.Text = CStr(Math.Round(CDec(.Rows(i).Item("PORCENTAJEIVA")), CInt(CANDECIMALESCANTIDAD)))
                    aux = CDec(.Rows(i).Item("PRECIO"))

                    ' DecimalMoneda runs before the price is set, so TextoSQL formats the price
                    ' with the decimals of the currency just loaded.
                    DecimalMoneda()
                    TxtMoneda1.TextoSQL(CStr(aux))
                    MakeDatasetDetalleSolucion()
                    AgregarNuevoDetalle()
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            sentfrmAgregar.Dispose()
            AgregarNuevoDetalle()
        End Try
    End Sub
    ''' <summary>
    ''' PORCENTAJEIVA and PRECIO are stored as strings exactly as typed; maketotales converts PRECIO
    ''' back with CDec.
    ''' </summary>
    Private Sub MakeTableDetalleSolucion()
        'Crear tabla para el detalle
        dtDetalleSolucion = New DataTable("dtSolucion")
        dtDetalleSolucion.Clear()
        Dim dtColumn, dtColumn12, dtColumn1 As DataColumn
        Dim dtColumn11 As DataColumn = New DataColumn("LIN", GetType(Long))
        dtColumn1 = New DataColumn("DESCRIPCION", GetType(String))
        dtColumn12 = New DataColumn("CODMONEDA", GetType(Integer))
        Dim dtColumn13 As DataColumn = New DataColumn("MONEDA", GetType(String))
        dtColumn = New DataColumn("CODIVA", GetType(Integer))
        Dim dtColumn2 As DataColumn = New DataColumn("PORCENTAJEIVA", GetType(String))
        Dim dtColumn3 As DataColumn = New DataColumn("PRECIO", GetType(String))


        dtDetalleSolucion.Columns.Add(dtColumn11)
        dtDetalleSolucion.Columns.Add(dtColumn1)
        dtDetalleSolucion.Columns.Add(dtColumn12)
        dtDetalleSolucion.Columns.Add(dtColumn13)
        dtDetalleSolucion.Columns.Add(dtColumn)
        dtDetalleSolucion.Columns.Add(dtColumn2)
        dtDetalleSolucion.Columns.Add(dtColumn3)
    End Sub
    ''' <summary>
    ''' With estadoDetalle = 2 the inputs overwrite the row at index linea, which a grid click
    ''' loaded, and edit mode then ends; any other state appends a new row numbered after the last
    ''' one.
    ''' </summary>
    Private Sub MakeDatasetDetalleSolucion()

        If estadoDetalle = 2 Then
            dtDetalleSolucion.Rows(linea).Item("DESCRIPCION") = CStr(TextBox6.Text)

            dtDetalleSolucion.Rows(linea).Item("CODMONEDA") = TextBox10.Tag
            dtDetalleSolucion.Rows(linea).Item("MONEDA") = CStr(TextBox10.Text)
            dtDetalleSolucion.Rows(linea).Item("CODIVA") = TextBox11.Tag
            dtDetalleSolucion.Rows(linea).Item("PORCENTAJEIVA") = CStr(TextBox11.Text)
            dtDetalleSolucion.Rows(linea).Item("PRECIO") = CStr(TxtMoneda1.Text)

            linea = 0
            estadoDetalle = 0
        Else

            i = dtDetalleSolucion.Rows.Count + 1
            newRow1 = dtDetalleSolucion.NewRow()
            newRow1.Item("LIN") = i
            dtDetalleSolucion.Rows.Add(newRow1)
            dtDetalleSolucion.Rows(i - 1).Item("DESCRIPCION") = CStr(TextBox6.Text)
            dtDetalleSolucion.Rows(i - 1).Item("CODMONEDA") = TextBox10.Tag
            dtDetalleSolucion.Rows(i - 1).Item("MONEDA") = CStr(TextBox10.Text)
            dtDetalleSolucion.Rows(i - 1).Item("CODIVA") = TextBox11.Tag
            dtDetalleSolucion.Rows(i - 1).Item("PORCENTAJEIVA") = CStr(TextBox11.Text)
            dtDetalleSolucion.Rows(i - 1).Item("PRECIO") = CStr(TxtMoneda1.Text)

        End If

        maketotales()
    End Sub

    ''' <summary>
    ''' Sums PRECIO over every row and writes the result to both total boxes; for prices 100 and 50
    ''' both show 150, and an empty table shows 0. A PRECIO text that CDec cannot read throws here.
    ''' </summary>
    Private Sub maketotales()
        Dim aux As Decimal
        Dim aux4 As Decimal
        For i As Integer = 1 To dtDetalleSolucion.Rows.Count
            aux = CDec(dtDetalleSolucion.Rows(i - 1).Item("PRECIO"))
            aux4 = aux4 + aux
        Next

        TxtMoneda3.Text = (CStr(aux4))
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda2.Text = (CStr(aux4))
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
    End Sub

    Private Sub MakeStyleDetalleSolucion()
        Dim estiloTabla As New DataGridTableStyle
        estiloTabla.MappingName = "dtSolucion"
        estiloTabla.AlternatingBackColor = Color.LightGray
        estiloTabla.AllowSorting = False
        estiloTabla.ReadOnly = True
        Dim textcol As DataGridTextBoxColumn
        textcol = New DataGridTextBoxColumn
        textcol.MappingName = "LIN"
        textcol.HeaderText = "Nº"
        textcol.Width = 40
        estiloTabla.GridColumnStyles.Add(textcol)
        Dim tcol As DataGridTextMultiColumn
        tcol = New DataGridTextMultiColumn
        tcol.MappingName = "DESCRIPCION"
        tcol.HeaderText = "Descripción"
        ' Three 80-pixel columns follow the description, so on a 900-pixel form it gets 900 - 200
        ' - 240 = 460 pixels. CODMONEDA and CODIVA get no column style, so the grid does not show
        ' them.
        tcol.Width = Me.Width - 200 - 80 - 80 - 80
        estiloTabla.GridColumnStyles.Add(tcol)


        textcol = New DataGridTextBoxColumn
        textcol.MappingName = "MONEDA"
        textcol.HeaderText = "Moneda"
        textcol.Width = 80
        estiloTabla.GridColumnStyles.Add(textcol)


        textcol = New DataGridTextBoxColumn
        textcol.MappingName = "PORCENTAJEIVA"
        textcol.HeaderText = "IVA"
        textcol.Width = 80
        estiloTabla.GridColumnStyles.Add(textcol)

        textcol = New DataGridTextBoxColumn
        textcol.MappingName = "PRECIO"
        textcol.HeaderText = "Precio"
        textcol.Width = 80
        estiloTabla.GridColumnStyles.Add(textcol)

        estiloTabla.SelectionBackColor = Color.PaleGreen
        estiloTabla.PreferredRowHeight = 40
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estiloTabla)
    End Sub
    ''' <summary>
    ''' Checks the fields in order and stops at the first gap, putting focus there; the price must
    ''' be numeric, not just filled. Only a complete entry is saved, restyled, rebound and cleared.
    ''' </summary>
    Private Sub AgregarDetalle()

        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox6.Focus()
        ElseIf TextBox10.Text = "" Then
            Mensaje("Ingrese una Moneda", Nothing)
            TextBox10.Focus()
        ElseIf TextBox11.Text = "" Then
            Mensaje("Ingrese un porcentaje de IVA", Nothing)
            TextBox11.Focus()
        ElseIf Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese un precio", Nothing)
            TxtMoneda1.Focus()
        Else
            MakeDatasetDetalleSolucion()
            MakeStyleDetalleSolucion()
            MostrarDatagrid()
            AgregarNuevoDetalle()
        End If

    End Sub

    ''' <summary>
    ''' Puts Volcar1 and Borrar1 in front of their hover images, empties every input and resets the
    ''' currency and IVA codes held in Tag to 0. Focus goes to the description only while cmdGrabar
    ''' is enabled, otherwise to cmdModificar.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()


        Me.TextBox6.Text = ""

        TextBox10.Tag = 0
        Me.TextBox10.Text = ""

        TextBox11.Tag = 0
        Me.TextBox11.Text = ""

        Me.TxtMoneda1.Text = ""

        If cmdGrabar.Enabled Then
            Me.TextBox6.Focus()
        Else
            cmdModificar.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Requires linea to be a valid index into dtDetalleSolucion; the codes return to the Tag
    ''' properties so a later save writes them back unchanged.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        Me.TextBox6.Text = CStr(dtDetalleSolucion.Rows(linea).Item("DESCRIPCION"))

        TextBox10.Tag = dtDetalleSolucion.Rows(linea).Item("CODMONEDA")
        Me.TextBox10.Text = CStr(dtDetalleSolucion.Rows(linea).Item("MONEDA"))

        TextBox11.Tag = dtDetalleSolucion.Rows(linea).Item("CODIVA")
        Me.TextBox11.Text = CStr(dtDetalleSolucion.Rows(linea).Item("PORCENTAJEIVA"))

        Me.TxtMoneda1.Text = CStr(dtDetalleSolucion.Rows(linea).Item("PRECIO"))

        maketotales()
    End Sub
    Private Sub EliminarDetalle()
        If linea >= 0 Then
            ' An empty description, or a form not in edit mode, means no line is loaded from the
            ' grid. Only the grid selection is dropped, and the method returns without touching the
            ' table.
            If Me.TextBox6.Text = "" OrElse estadoDetalle <> 2 Then
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                Finally
                    Me.TextBox1.Focus()
                End Try
                Exit Sub
            Else
                ' A loaded line exists here, so the user is asked to confirm before anything is
                ' removed.
                Dim dlgMensaje As New frmMensaje
                dlgMensaje.lblMensaje.Text = "Desea eliminar este detalle?"
                dlgMensaje.ShowDialog()

                If dlgMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' The local copy shadows the field so that Me.linea can be reset at once while
                    ' the deletion still uses the chosen index.
                    Dim linea As Integer
                    Dim DtCayucopi As New DataSet
                    linea = Me.linea
                    Me.linea = 0

                    Try
                        ' A bad index shows a message instead of failing. For a row still in the
                        ' Added state, Delete removes it from Rows, and the loop below then reads
                        ' only the remaining rows.
                        dtDetalleSolucion.Rows(linea).Delete()
                    Catch ex As Exception
                        Mensaje("Seleccione una Linea!", Nothing)
                    End Try

                    ' Renumbers the remaining rows from 1; deleting the second of three rows
                    ' leaves LIN values 1 and 2.
                    For linea = 0 To dtDetalleSolucion.Rows.Count - 1
                        dtDetalleSolucion.Rows(linea).Item("Lin") = linea + 1
                    Next
                    estadoDetalle = 0
                    maketotales()

                Else
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                    estadoDetalle = 0
                End If
                dlgMensaje.Dispose()
            End If
        End If
        ' Rebinds the grid to the solution table and clears the inputs; the first branch returns
        ' early and skips this.
        MostrarDatagrid()
        AgregarNuevoDetalle()

    End Sub
    ''' <summary>
    ''' tipo 0 shows the solution table and any other value the problem table. The style is rebuilt
    ''' each time, an empty table unbinds the grid and drops its styles, and a filled one moves the
    ''' current cell to the last row. Inputs are cleared at the end, so switching views discards a
    ''' half-typed entry.
    ''' </summary>
    Private Sub MostrarDatagrid(Optional ByVal tipo As Byte = 0)
        If tipo = 0 Then
            MakeStyleDetalleSolucion()
            If dtDetalleSolucion.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalleSolucion
                Dim objCell As New DataGridCell(dtDetalleSolucion.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = objCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Me.Label22.Text = "SOLUCIÓN"
        Else

            MakeStyleDetalleProblema()
            If dtDetalleProblema.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalleProblema
                Dim objCell As New DataGridCell(dtDetalleProblema.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = objCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Me.Label22.Text = "PROBLEMA"
        End If
        AgregarNuevoDetalle()
    End Sub
    ''' <summary>
    ''' Only whether the currency's DECIMALES value is zero matters: zero allows whole amounts only,
    ''' and any other value applies CANDECIMALESIMPORTE rather than the looked-up count. The lookup
    ''' matches NUMMONEDA against the typed text, not the code in Tag.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim Decimales As Integer
        Decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox10.Text, EmpCodigo)

        If Decimales = 0 Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' While cmdGrabar is disabled, or while the problem table is shown, a click only moves focus.
    ''' On the solution table it loads the clicked row into the inputs and enters edit mode with
    ''' estadoDetalle = 2.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim atras As Integer

        If Not cmdGrabar.Enabled Then
            cmdModificar.Focus()
        Else

            If dgDetalle.DataSource Is dtDetalleProblema Then

                If cmdModificar.Enabled Then
                    cmdModificar.Focus()
                Else
                    Me.TextBox6.Focus()
                End If
            Else

                Try
                    Dim DGrilla As DataGrid = sender
                    Dim InfoGrilla As DataGrid.HitTestInfo
                    InfoGrilla = DGrilla.HitTest(e.X, e.Y)
                    ' A click outside any row gives a hit row of -1, so the select or the row
                    ' lookup fails, and the catch puts back the previous linea.
                    atras = Me.linea
                    Me.linea = InfoGrilla.Row
                    dgDetalle.Select(InfoGrilla.Row)
                    estadoDetalle = 2
                    CargarLineaDetalle()
                Catch ex As Exception
                    Me.linea = atras
                Finally
                    Me.TextBox6.Focus()
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves focus off the grid after scrolling, to the description while editing is possible and
    ''' to cmdModificar otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Not cmdGrabar.Enabled Then
            cmdModificar.Focus()
        Else
            Me.TextBox6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each button is a pair of overlapping controls: moving over the first shows the second, and
    ''' leaving the second shows the first again.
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
    Private Sub cmdSolucion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSolucion.Click
        MostrarDatagrid()
    End Sub

    Private Sub cmdProblema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProblema.Click
        MostrarDatagrid(1)
    End Sub
    ''' <summary>
    ''' The client type comes from the client code in TextBox4.Tag and is used to pick a suggested
    ''' price. A key of 0 means no product was chosen, and nothing changes.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        tipocliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then

            TextBox6.Text = MdBuscador.Campo_descripcion_tablas
            cargarprecio(tipocliente, MdBuscador.Campo_clave_tablas)
            ' The currency code is read from the product's PRECIO entry and then turned into the
            ' currency number shown; the IVA code and number follow the same two steps from the
            ' product.
            TextBox10.Tag = funcion.Descripcion_Tabla("CODMONEDA", "PRECIO", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox10.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)

            TextBox11.Tag = funcion.Descripcion_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox11.Text = funcion.Descripcion_Tabla("NUMIVA", "IVA", "CODIVA", TextBox11.Tag, EmpCodigo)
            TextBox6.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Reads the suggested price through the form-level reader dr and closes it on each path. A
    ''' zero price keeps the other inputs, while no matching row clears them all; either way the
    ''' caller then fills in currency and IVA.
    ''' </summary>
    Private Sub cargarprecio(ByVal tipodecliente As Long, ByVal codproducto As Long)
        dr = sentOrdenTrabajo.sugerirprecio(tipodecliente, codproducto)
        If dr.HasRows = True Then
            dr.Read()
            If Not dr.Item("PRECIO") = 0 Then
                TxtMoneda1.Text = CStr(dr.Item("PRECIO"))
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            Else
                Mensaje("Este Producto no posee precio", Nothing)
                TextBox6.Focus()
                dr.Close()
                Exit Sub
            End If

            dr.Close()
        Else
            Mensaje("Este Producto no posee precio", Nothing)
            dr.Close()
            AgregarNuevoDetalle()
        End If

    End Sub
End Class

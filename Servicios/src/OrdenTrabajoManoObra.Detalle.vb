' Keeps the detail lines of a work order in two in-memory DataTables and shows one of them at a
' time in dgDetalle. The labor table holds technician, date, hours, amount, description and a
' Si/No flag; the solution table holds description, currency, VAT percent and price. Rows read
' from sentOrdenTrabajo go through the same input controls the user types into, and the
' MakeDataset methods copy those controls into a table row; AgregarNuevoDetalle then clears the
' controls. The shared fields linea (row index) and estadoDetalle (2 means a loaded row is being
' edited) are set by a grid click and read by MakeDatasetDetalleManoObra and EliminarDetalle,
' which reset both to 0. After each labor change, maketotales adds up both tables and, while
' cmdGrabar is enabled, drops labor lines that push the labor total above the solution price
' total.
Partial Public Class OrdenTrabajoManoObra : Inherits System.Windows.Forms.Form


    Private Sub Textbox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        ' Up and Down move focus between the input fields. Setting Handled keeps the arrow key
        ' from also acting inside the text box.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills dtDetalleSolucion from the stored solution lines of the order whose key is in Me.Tag.
    ''' Each stored row is pushed into the input controls and then appended by
    ''' MakeDatasetDetalleSolucion, so loaded rows are stored in the same text form as rows the user
    ''' enters.
    ''' </summary>
    Private Sub CargarDetalleSolucion()
        Dim dtsolucion As New DataTable

        dtsolucion = sentOrdenTrabajo.DsRecorrerSolucion(Val(Me.Tag))

        AgregarNuevoDetalle()
        ' The table is emptied before the loop, so reloading replaces the lines instead of adding
        ' duplicates.
        dtDetalleSolucion.Rows.Clear()
        Try
            Dim i As Integer

            For i = 0 To dtsolucion.Rows.Count - 1
                Me.TextBox6.Text = dtsolucion.Rows(i)("DESCRIPCION")

                Me.TextBox10.Tag = dtsolucion.Rows(i)("CODMONEDA")
                Me.TextBox10.Text = dtsolucion.Rows(i)("MONEDA")

                ' The VAT percent is rounded to CANDECIMALESCANTIDAD decimals before it is shown
                ' and copied, e.g. 21.456 with 2 becomes 21.46.
                Me.TextBox11.Text = Math.Round(CDec(dtsolucion.Rows(i)("PORCENTAJEIVA")), CInt(CANDECIMALESCANTIDAD))
                Dim preciosolucion As Decimal = dtsolucion.Rows(i)("PRECIO")
                Call DecimalMoneda()
                Me.TxtMoneda1.TextoSQL(preciosolucion)
                Call MakeDatasetDetalleSolucion()
                AgregarNuevoDetalle()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so the source table is released and the inputs are left
            ' blank for the next entry.
            dtsolucion.Dispose()
            AgregarNuevoDetalle()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty solution table. Its name "dtSolucion" must equal the MappingName in
    ''' MakeStyleDetalleSolucion, otherwise the grid ignores the style. PORCENTAJEIVA and PRECIO are
    ''' string columns and hold the control text, which maketotales converts back to numbers.
    ''' </summary>
    Private Sub MakeTableDetalleSolucion()

        dtDetalleSolucion = New DataTable("dtSolucion")
        dtDetalleSolucion.Clear()

        Dim col1 As DataColumn = New DataColumn("LIN", GetType(Int64))
        Dim col2 As DataColumn = New DataColumn("DESCRIPCION", GetType(String))
        Dim col3 As DataColumn = New DataColumn("CODMONEDA", GetType(Int32))
        Dim col31 As DataColumn = New DataColumn("MONEDA", GetType(String))
        Dim col4 As DataColumn = New DataColumn("CODIVA", GetType(Int32))
        Dim col41 As DataColumn = New DataColumn("PORCENTAJEIVA", GetType(String))

        Dim col5 As DataColumn = New DataColumn("PRECIO", GetType(String))

        dtDetalleSolucion.Columns.Add(col1)
        dtDetalleSolucion.Columns.Add(col2)
        dtDetalleSolucion.Columns.Add(col3)
        dtDetalleSolucion.Columns.Add(col31)
        dtDetalleSolucion.Columns.Add(col4)
        dtDetalleSolucion.Columns.Add(col41)

        dtDetalleSolucion.Columns.Add(col5)


    End Sub
    Private Sub MakeDatasetDetalleSolucion()

        ' LIN is the next 1-based line number, so with 3 rows the new row gets 4 and is written at
        ' index 3.
        i = dtDetalleSolucion.Rows.Count + 1
        newRow1 = dtDetalleSolucion.NewRow

        newRow1("LIN") = i
        dtDetalleSolucion.Rows.Add(newRow1)

        dtDetalleSolucion.Rows(i - 1)("DESCRIPCION") = Me.TextBox6.Text

        dtDetalleSolucion.Rows(i - 1)("CODMONEDA") = Me.TextBox10.Tag
        dtDetalleSolucion.Rows(i - 1)("MONEDA") = Me.TextBox10.Text

        dtDetalleSolucion.Rows(i - 1)("CODIVA") = Me.TextBox11.Tag
        dtDetalleSolucion.Rows(i - 1)("PORCENTAJEIVA") = Me.TextBox11.Text
        dtDetalleSolucion.Rows(i - 1)("PRECIO") = Me.TxtMoneda1.Text


    End Sub
    ''' <summary>
    ''' Builds a read-only, unsortable grid style for the solution table. The description column
    ''' takes whatever width the other columns leave, e.g. a form 1000 wide gives 1000-440 = 560.
    ''' </summary>
    Private Sub MakeStyleDetalleSolucion()
        Dim stldet As New DataGridTableStyle
        Dim ts As DataGridTextBoxColumn
        stldet.MappingName = "dtSolucion"
        stldet.AlternatingBackColor = Color.LightGray
        stldet.AllowSorting = False
        stldet.ReadOnly = True

        ts = New DataGridTextBoxColumn
        ts.MappingName = "LIN"
        ts.HeaderText = "Nº"
        ts.Width = 40
        stldet.GridColumnStyles.Add(ts)

        Dim tc As New DataGridTextMultiColumn
        tc.MappingName = "DESCRIPCION"
        tc.HeaderText = "Descripción"
        tc.Width = Me.Width - 200 - 80 - 80 - 80

        stldet.GridColumnStyles.Add(tc)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "MONEDA"
        ts.HeaderText = "Moneda"
        ts.Width = 80
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "PORCENTAJEIVA"
        ts.HeaderText = "IVA"
        ts.Width = 80
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "PRECIO"
        ts.HeaderText = "Precio"
        ts.Width = 80
        stldet.GridColumnStyles.Add(ts)

        stldet.SelectionBackColor = Color.PaleGreen
        stldet.PreferredRowHeight = 40
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(stldet)

    End Sub
    ''' <summary>
    ''' Fills dtDetalleManoObra from the stored labor lines of the order in Me.Tag, using the same
    ''' control-then-MakeDatasetDetalleManoObra path as user entry. Because that path calls
    ''' maketotales, the labor-over-solution check also runs for each loaded row.
    ''' </summary>
    Private Sub CargarDetalleManoObra()
        Dim dtManoObra As New DataTable

        dtManoObra = sentOrdenTrabajo.DsRecorrerManoObra(Val(Me.Tag))

        AgregarNuevoDetalle()
        dtDetalleManoObra.Rows.Clear()
        Try
            Dim i As Integer

            For i = 0 To dtManoObra.Rows.Count - 1
                Me.TextBox5.Tag = dtManoObra.Rows(i)("CODTECNICO")
                Me.Label23.Text = dtManoObra.Rows(i)("DESTECNICO")
                Me.Fecha3.Text = dtManoObra.Rows(i)("FECHA")
                Dim horas As Decimal = dtManoObra.Rows(i)("HORA")
                Dim importe As Decimal = dtManoObra.Rows(i)("IMPORTE")
                Me.TextBox6.Text = dtManoObra.Rows(i)("DESCRIPCION")
                ' The stored ESTADO value sets the check box, and MakeDatasetDetalleManoObra turns
                ' it into the text "Si" or "No".
                Me.CheckBox2.Checked = dtManoObra.Rows(i)("ESTADO")

                Me.TxtMoneda1.TextoSQL(importe)
                Me.TxtMoneda2.TextoSQL(horas)

                Call MakeDatasetDetalleManoObra()
                AgregarNuevoDetalle()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dtManoObra.Dispose()
            AgregarNuevoDetalle()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty labor table named "dtManoObra", which must match the MappingName in
    ''' MakeStyleDetalleManoObra. Every column except LIN and CODTECNICO is a string holding control
    ''' text.
    ''' </summary>
    Private Sub MakeTableDetalleManoObra()

        dtDetalleManoObra = New DataTable("dtManoObra")
        dtDetalleManoObra.Clear()

        Dim col1 As DataColumn = New DataColumn("LIN", GetType(Int64))
        Dim col2 As DataColumn = New DataColumn("CODTECNICO", GetType(Int32))
        Dim col21 As DataColumn = New DataColumn("TECNICO", GetType(String))

        Dim col3 As DataColumn = New DataColumn("FECHA", GetType(String))
        Dim col4 As DataColumn = New DataColumn("HORA", GetType(String))
        Dim col6 As DataColumn = New DataColumn("IMPORTE", GetType(String))
        Dim col7 As DataColumn = New DataColumn("DESCRIPCION", GetType(String))

        Dim col8 As DataColumn = New DataColumn("ESTADO", GetType(String))
        dtDetalleManoObra.Columns.Add(col1)
        dtDetalleManoObra.Columns.Add(col2)
        dtDetalleManoObra.Columns.Add(col21)
        dtDetalleManoObra.Columns.Add(col3)
        dtDetalleManoObra.Columns.Add(col4)
        dtDetalleManoObra.Columns.Add(col6)
        dtDetalleManoObra.Columns.Add(col7)
        dtDetalleManoObra.Columns.Add(col8)

    End Sub
    ''' <summary>
    ''' Writes the input controls into the labor table. With estadoDetalle 2 it overwrites the row
    ''' at linea; otherwise it appends a row numbered Count+1.
    ''' </summary>
    Private Sub MakeDatasetDetalleManoObra()
        If estadoDetalle = 2 Then
            dtDetalleManoObra.Rows(linea)("CODTECNICO") = Me.TextBox5.Tag
            dtDetalleManoObra.Rows(linea)("TECNICO") = Me.Label23.Text

            dtDetalleManoObra.Rows(linea)("FECHA") = Me.Fecha3.FechaCadena
            dtDetalleManoObra.Rows(linea)("HORA") = Me.TxtMoneda2.Text
            dtDetalleManoObra.Rows(linea)("IMPORTE") = Me.TxtMoneda1.Text
            dtDetalleManoObra.Rows(linea)("DESCRIPCION") = Me.TextBox6.Text

            If Me.CheckBox2.Checked Then
                dtDetalleManoObra.Rows(linea)("ESTADO") = "Si"
            Else
                dtDetalleManoObra.Rows(linea)("ESTADO") = "No"
            End If

        Else
            i = dtDetalleManoObra.Rows.Count + 1
            newRow1 = dtDetalleManoObra.NewRow

            newRow1("LIN") = i
            dtDetalleManoObra.Rows.Add(newRow1)

            dtDetalleManoObra.Rows(i - 1)("CODTECNICO") = Me.TextBox5.Tag
            dtDetalleManoObra.Rows(i - 1)("TECNICO") = Me.Label23.Text

            dtDetalleManoObra.Rows(i - 1)("FECHA") = Me.Fecha3.FechaCadena
            dtDetalleManoObra.Rows(i - 1)("HORA") = Me.TxtMoneda2.Text
            dtDetalleManoObra.Rows(i - 1)("IMPORTE") = Me.TxtMoneda1.Text
            dtDetalleManoObra.Rows(i - 1)("DESCRIPCION") = Me.TextBox6.Text

            If Me.CheckBox2.Checked Then
                dtDetalleManoObra.Rows(i - 1)("ESTADO") = "Si"
            Else
                dtDetalleManoObra.Rows(i - 1)("ESTADO") = "No"
            End If

        End If
        ' maketotales reads estadoDetalle and linea to pick which row to drop when the limit is
        ' exceeded. That is why both are reset only after it returns.
        maketotales()
        linea = 0
        estadoDetalle = 0
    End Sub
    ''' <summary>
    ''' Totals the IMPORTE values of all labor rows and the PRECIO values of all solution rows. It
    ''' shows them in TxtMoneda3 and TxtMoneda4 and compares them.
    ''' </summary>
    Private Sub maketotales()
        Dim cont1 As Integer = 1
        Dim i As Integer
        Dim precio As Decimal
        Dim tot As Decimal
        Dim toniva As Decimal
        Dim totiva As Decimal

        Dim ivaperc As Decimal
        Dim totprecio As Decimal
        For i = cont1 To dtDetalleManoObra.Rows.Count
            ' IMPORTE is stored as text, so each value is converted to Decimal here. An empty or
            ' non-numeric cell would throw.
            precio = dtDetalleManoObra.Rows(i - 1)("IMPORTE")
            tot += precio
            precio = 0
        Next
        Dim j As Integer
        For j = cont1 To dtDetalleSolucion.Rows.Count
            ' Per solution row, precio*percent/100 is added to totiva, e.g. price 100 at 21
            ' becomes 21.
            precio = dtDetalleSolucion.Rows(j - 1)("PORCENTAJEIVA")
            toniva += precio

            ivaperc = precio
            precio = dtDetalleSolucion.Rows(j - 1)("PRECIO")
            totprecio += precio
            totiva += (precio * (ivaperc / 100))

            precio = 0
        Next

        Me.TxtMoneda3.Text = tot
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)

        Me.TxtMoneda4.Text = totprecio
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)

        If Me.cmdGrabar.Enabled = True Then
            ' Example: solution total 100 and labor rows 60, 30 plus a new 40 give tot 130 > 100.
            ' The message is shown and the line just written is dropped.
            If tot > totprecio Then
                Mensaje("La mano de obra supera a la solucion propuesta")
                ' Only the line just written goes, the one edited (estadoDetalle 2, at linea) or
                ' the last one added, and only while cmdGrabar is enabled; the rest are renumbered
                ' and totalled again.
                Me.dtDetalleManoObra.Rows.RemoveAt(If(estadoDetalle = 2, linea, Me.dtDetalleManoObra.Rows.Count - 1))
                For i = 1 To Me.dtDetalleManoObra.Rows.Count
                    Me.dtDetalleManoObra.Rows(i - 1)("LIN") = i
                Next
                ' The recursive call totals the shortened table again and repeats the check,
                ' removing further lines while labor still exceeds the solution total.
                maketotales()
                Me.Fecha3.Focus()

            End If
        End If


    End Sub
    ''' <summary>
    ''' Builds the labor grid style with every column read-only. The description width is what
    ''' remains of the form, e.g. 1000-570 = 430.
    ''' </summary>
    Private Sub MakeStyleDetalleManoObra()
        Dim stldet As New DataGridTableStyle
        Dim ts As DataGridTextBoxColumn
        stldet.MappingName = "dtManoObra"
        stldet.AlternatingBackColor = Color.LightGray
        stldet.AllowSorting = False

        ts = New DataGridTextBoxColumn
        ts.MappingName = "LIN"
        ts.HeaderText = "Nº"
        ts.Width = 40
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "TECNICO"
        ts.HeaderText = "Técnico"
        ts.Width = 100
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "FECHA"
        ts.HeaderText = "Fecha"
        ts.Width = 80
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "HORA"
        ts.HeaderText = "Horas"
        ts.Width = 60
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "IMPORTE"
        ts.HeaderText = "Importe"
        ts.Width = 80
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        Dim tc As New DataGridTextMultiColumn
        tc.MappingName = "DESCRIPCION"
        tc.HeaderText = "Descripción"
        tc.Width = Me.Width - 300 - 80 - 80 - 80 - 30
        tc.ReadOnly = True

        stldet.GridColumnStyles.Add(tc)


        'garantia
        ts = New System.Windows.Forms.DataGridTextBoxColumn
        ts.MappingName = "ESTADO"
        ts.HeaderText = "Garantía"
        ts.Width = 60
        ts.ReadOnly = True
        stldet.GridColumnStyles.Add(ts)

        stldet.SelectionBackColor = Color.PaleGreen
        stldet.PreferredRowHeight = 40
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(stldet)
        Me.dgDetalle.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Validates the inputs in order: date, numeric hours, numeric amount, description. The first
    ''' failure shows a message, focuses that field and exits, so no row is written. On success the
    ''' row is written, the grid is rebound and the inputs are cleared.
    ''' </summary>
    Private Sub AgregarDetalle()
        If Me.Fecha3.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha")
            Me.Fecha3.Focus()
            Exit Sub

        End If
        If Not IsNumeric(Me.TxtMoneda2.Text) Then
            Mensaje("Ingrese las horas trabajadas")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If
        If Not IsNumeric(Me.TxtMoneda1.Text) Then
            Mensaje("Ingrese un importe")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        If Me.TextBox6.Text = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox6.Focus()
            Exit Sub
        End If
        Call MakeDatasetDetalleManoObra()

        Call MakeStyleDetalleManoObra()

        Call MostrarDatagrid()

        Call AgregarNuevoDetalle()
    End Sub
    ''' <summary>
    ''' Resets the entry area for a new line. It brings the first control of each hover pair to the
    ''' front and clears the inputs. The technician in TextBox5.Tag and Label23 is left as it is, so
    ''' the next line keeps the same technician.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()

        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()
        Me.Borrar1.BringToFront()
        Me.Borrar2.SendToBack()

        Me.Fecha3.ResetText()
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TextBox6.Text = ""
        ' A new line's check box starts with CheckBox1's state.
        Me.CheckBox2.Checked = Me.CheckBox1.Checked

        ' With cmdGrabar disabled the form is not editable, so focus goes to cmdModificar instead
        ' of the date field.
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdModificar.Focus()
        Else
            Me.Fecha3.Focus()
        End If


    End Sub
    Private Sub CargarLineaDetalle()
        'carga la fila en las cajas de texto

        Me.Fecha3.Text = Me.dtDetalleManoObra.Rows(linea)("FECHA")
        ' The values are read back as stored text. ESTADO is compared with "Si" exactly, so any
        ' other value unchecks the box.
        Me.TxtMoneda2.Text = Me.dtDetalleManoObra.Rows(linea)("HORA")
        Me.TxtMoneda1.Text = Me.dtDetalleManoObra.Rows(linea)("IMPORTE")
        Me.TextBox6.Text = Me.dtDetalleManoObra.Rows(linea)("DESCRIPCION")
        If Me.dtDetalleManoObra.Rows(linea)("ESTADO") = "Si" Then
            Me.CheckBox2.Checked = True
        Else
            Me.CheckBox2.Checked = False
        End If

        ' Recomputes the totals shown while the loaded line is edited.
        Call maketotales()

    End Sub
    ''' <summary>
    ''' Deletes the labor row at linea after a Yes in frmMensaje, then renumbers LIN 1..n and
    ''' recomputes the totals. The grid is rebound and the inputs are cleared in every path except
    ''' the early exit.
    ''' </summary>
    Private Sub EliminarDetalle()

        If linea >= 0 Then
            ' An empty description, or a form not in edit mode, means no line is loaded from the
            ' grid, so nothing is deleted. The selection is only cleared.
            If Me.TextBox6.Text = "" OrElse estadoDetalle <> 2 Then
                Try
                    Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)

                Catch ex As Exception
                Finally
                    Me.TextBox1.Focus()

                End Try

                Exit Sub
            End If

            Dim frmm As New frmMensaje
            frmm.lblMensaje.Text = "Desea eliminar este detalle?"

            frmm.ShowDialog()

            Dim i As Integer

            If frmm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim ds1 As New DataSet
                ' linea is copied and reset to 0 before the delete, so an exception here leaves no
                ' stale selection behind.
                i = linea
                linea = 0
                Try

                    Me.dtDetalleManoObra.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try
                'renumerar
                For i = 0 To Me.dtDetalleManoObra.Rows.Count - 1
                    Me.dtDetalleManoObra.Rows(i)("Lin") = i + 1
                Next
                ' estadoDetalle is cleared before maketotales, so any removal there targets the
                ' last row, not the deleted index.
                estadoDetalle = 0
                Call maketotales()


            Else
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                estadoDetalle = 0

            End If
            frmm.Dispose()

        End If

        Call MostrarDatagrid()

        Call AgregarNuevoDetalle()


    End Sub
    ''' <summary>
    ''' With tipo 0 it shows the labor table; any other value shows the solution table. An empty
    ''' table unbinds the grid and clears its styles. Otherwise the current cell moves to the last
    ''' row so the newest line is visible.
    ''' </summary>
    Private Sub MostrarDatagrid(Optional ByVal tipo As Byte = 0)
        'muestra los detalles de las ordenes de trabajo


        If tipo = 0 Then


            Call MakeStyleDetalleManoObra()
            Dim celdaTMP As DataGridCell
            If Me.dtDetalleManoObra.Rows.Count <> 0 Then

                Me.dgDetalle.DataSource = Me.dtDetalleManoObra
                Dim indice As Integer = Me.dtDetalleManoObra.Rows.Count - 1


                celdaTMP = New DataGridCell(indice, 0)


                Me.dgDetalle.CurrentCell = celdaTMP
            Else
                Me.dgDetalle.TableStyles.Clear()

                Me.dgDetalle.DataSource = Nothing
            End If
            Me.Label22.Text = "MANO DE OBRA"
        Else

            Call MakeStyleDetalleSolucion()
            Dim celdaTMP As DataGridCell
            If Me.dtDetalleSolucion.Rows.Count <> 0 Then

                Me.dgDetalle.DataSource = Me.dtDetalleSolucion
                Dim indice As Integer = Me.dtDetalleSolucion.Rows.Count - 1


                celdaTMP = New DataGridCell(indice, 0)


                Me.dgDetalle.CurrentCell = celdaTMP
            Else
                Me.dgDetalle.TableStyles.Clear()

                Me.dgDetalle.DataSource = Nothing
            End If
            Me.Label22.Text = "SOLUCIÓN"
        End If

        Call AgregarNuevoDetalle()


    End Sub
    ''' <summary>
    ''' A click on a labor row, while cmdGrabar is enabled, loads that row for editing, but only
    ''' when its CODTECNICO equals the technician in TextBox5.Tag. Clicks on the solution grid only
    ''' move focus.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        Dim hti As DataGrid.HitTestInfo
        Dim dg As DataGrid
        Dim id As Integer = linea


        If Me.cmdGrabar.Enabled = False Then
            Me.cmdModificar.Focus()

        Else


            If Me.dgDetalle.DataSource Is Me.dtDetalleSolucion Then

                If Me.cmdModificar.Enabled = True Then
                    Me.cmdModificar.Focus()
                Else
                    Me.Fecha3.Focus()
                End If
            Else
                Try
                    dg = CType(sender, DataGrid)
                    hti = dg.HitTest(e.X, e.Y)

                    ' A click outside the data rows gives hti.Row -1, which makes the row lookup
                    ' throw; the Catch then restores linea to its value before the click.
                    If dtDetalleManoObra.Rows(hti.Row)("CODTECNICO") = Val(Me.TextBox5.Tag) Then

                        id = linea
                        linea = hti.Row

                        Me.dgDetalle.Select(hti.Row)
                        ' estadoDetalle 2 makes the next MakeDatasetDetalleManoObra overwrite this
                        ' row instead of appending.
                        estadoDetalle = 2
                        Call CargarLineaDetalle()

                        Me.Fecha3.Focus()

                    Else
                        Mensaje("Este registro pertenece a otro Técnico")
                        AgregarNuevoDetalle()
                    End If
                Catch ex As Exception
                    linea = id
                Finally
                End Try

            End If


        End If
    End Sub

    ''' <summary>
    ''' Focus is sent back to the entry area after scrolling, following the same rule as
    ''' AgregarNuevoDetalle.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdModificar.Focus()

        Else
            Me.Fecha3.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 take each other's place while the mouse is over them; MouseLeave on
    ''' Volcar2 switches back.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 swap on hover in the same way as Volcar1 and Volcar2.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the labor total (TxtMoneda3) and hides the solution total, then shows the labor grid
    ''' through the default tipo 0.
    ''' </summary>
    Private Sub cmdManoObra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdManoObra.Click
        Me.Label24.Visible = True
        Me.TxtMoneda3.Visible = True

        Me.Label25.Visible = False
        Me.TxtMoneda4.Visible = False

        Me.MostrarDatagrid()
    End Sub


End Class

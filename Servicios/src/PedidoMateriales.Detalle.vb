' Manages the detail lines of a materials order on this form: an in-memory DataTable dtDetalle,
' the DataGrid that shows it, and the entry controls used to add, edit or delete one line at a
' time. Lines are loaded from the data layer or typed in, then copied from the controls into
' dtDetalle by MakeDatasetDetalle. After each change, maketotales sums the PRECIO column against a
' limit read from the database (solucion, less manoobra when that is non-zero) and drops a line
' that pushes the sum over it. Shared fields carry state between calls: linea is the grid row
' loaded for editing, estadoDetalle is 2 while that row is edited, and dr is the reader used for
' totals and prices. MakeTableDetalle has to create dtDetalle before the other methods touch it,
' and MakeStyleDetalle relies on the table name it sets.
Imports System.Data.SqlClient
Partial Public Class PedidoMateriales
    Inherits System.Windows.Forms.Form

    Private Sub CargarDetalle()
        Dim dtdatos As New DataTable
        dtdatos = sentPedidoMateriales.DsRecorrerDetalle(Val(Me.Tag))

        ' The limit values are read before any row is rebuilt, because maketotales runs once per
        ' row below and compares against manoobra and solucion.
        dr = sentPedidoMateriales.drtotal(Val(TextBox4.Tag))

        If dr.HasRows Then
            cargartotales()
        Else
            ' With no totals row the reader is still closed, and manoobra and solucion keep
            ' whatever values they already held.
            dr.Close()
        End If
        AgregarNuevoDetalle()
        Dim i As Integer
        ' Rows are cleared so that a reload does not append to lines already in the table.
        dtDetalle.Rows.Clear()
        Try
            ' Each source row goes through the same entry controls a user types into and is
            ' appended by MakeDatasetDetalle, so loaded lines get the same LIN numbering, text
            ' formatting and limit check as new ones.
            For i = 0 To dtdatos.Rows.Count - 1

                TextBox6.Tag = dtdatos.Rows(i).Item("CODPRODUCTO")
                TextBox6.Text = dtdatos.Rows(i).Item("CODIGOBARRA")
                TextBox5.Text = dtdatos.Rows(i).Item("DESCRIPCION")
                TxtMoneda4.Tag = dtdatos.Rows(i).Item("CODMONEDA")
                ' DecimalMonedaProducto runs after this row's currency code is in TxtMoneda4.Tag
                ' and before any amount is written.
                DecimalMonedaProducto()
                TxtMoneda3.TextoSQL(CDec(dtdatos.Rows(i).Item("CANTIDAD")))
                TxtMoneda8.TextoSQL(CDec(dtdatos.Rows(i).Item("PRECIO")))
                TxtMoneda4.TextoSQL(CDec(dtdatos.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda5.TextoSQL(CDec(dtdatos.Rows(i).Item("COSTOPP")))
                TxtMoneda6.TextoSQL(CDec(dtdatos.Rows(i).Item("PORCENTAJEIVA")))

                TextBox5.Tag = dtdatos.Rows(i).Item("ESTADO")

                MakeDatasetDetalle()
                ' Clearing after each row means every row starts from empty controls.
                AgregarNuevoDetalle()

            Next
        Catch ex As Exception
            ' An error ends the loop: rows already appended stay, later rows are skipped, and the
            ' Finally block still binds the grid.
            MsgBox(ex.ToString)
        Finally
            dtdatos.Dispose()
            MakeStyleDetalle()
            ' Rows.Count is used as a Boolean: any non-zero count binds the table and puts the
            ' current cell on the last line, while zero unbinds the grid and drops its styles.
            If dtDetalle.Rows.Count Then
                Me.dgDetalle.DataSource = dtDetalle
                Dim Line As Integer = dtDetalle.Rows.Count - 1
                Dim cell As DataGridCell = New DataGridCell(Line, 0)
                Me.dgDetalle.CurrentCell = cell
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
            AgregarNuevoDetalle()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the empty schema. The table name must stay "dtDetalle" because MakeStyleDetalle maps
    ''' its grid style by that name. Amount columns are String and hold the formatted text of the
    ''' entry controls; maketotales and CargarLineaDetalle turn that text back into Decimal.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        'Eliminar todos los objetos (filas) de la tabla
        dtDetalle.Clear()

        Dim col0 As New DataColumn("LIN", GetType(Long))
        Dim col1 As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim col2 As New DataColumn("CODIGOBARRA", GetType(String))
        Dim col3 As New DataColumn("DESCRIPCION", GetType(String))
        Dim col8precio As New DataColumn("PRECIO", GetType(String))
        Dim col4 As New DataColumn("CODMONEDA", GetType(Long))
        Dim col5 As New DataColumn("COSTOULTIMO", GetType(String))
        Dim col6 As New DataColumn("COSTOPP", GetType(String))
        Dim col7 As New DataColumn("CANTIDAD", GetType(String))
        Dim col9 As New DataColumn("PORCENTAJEIVA", GetType(String))
        Dim col10 As New DataColumn("ESTADO", GetType(String))

        dtDetalle.Columns.Add(col0)
        dtDetalle.Columns.Add(col1)
        dtDetalle.Columns.Add(col2)
        dtDetalle.Columns.Add(col3)
        dtDetalle.Columns.Add(col4)
        dtDetalle.Columns.Add(col5)
        dtDetalle.Columns.Add(col6)
        dtDetalle.Columns.Add(col7)
        dtDetalle.Columns.Add(col9)
        dtDetalle.Columns.Add(col10)
        ' PRECIO is added last, but the grid shows columns through its style, so table order does
        ' not change the display.
        dtDetalle.Columns.Add(col8precio)
    End Sub


    ''' <summary>
    ''' With estadoDetalle = 2 the row at linea is overwritten in place; otherwise a new row is
    ''' appended.
    ''' </summary>
    Private Sub MakeDatasetDetalle()
        If estadoDetalle = 2 Then
            dtDetalle.Rows(linea).Item("CODPRODUCTO") = TextBox6.Tag
            dtDetalle.Rows(linea).Item("CODIGOBARRA") = TextBox6.Text
            dtDetalle.Rows(linea).Item("DESCRIPCION") = TextBox5.Text
            dtDetalle.Rows(linea).Item("CODMONEDA") = TxtMoneda4.Tag
            dtDetalle.Rows(linea).Item("COSTOULTIMO") = TxtMoneda4.Text
            dtDetalle.Rows(linea).Item("COSTOPP") = TxtMoneda5.Text
            dtDetalle.Rows(linea).Item("CANTIDAD") = TxtMoneda3.Text
            dtDetalle.Rows(linea).Item("PORCENTAJEIVA") = TxtMoneda6.Text
            dtDetalle.Rows(linea).Item("ESTADO") = TextBox5.Tag
            dtDetalle.Rows(linea).Item("PRECIO") = TxtMoneda8.Text
        Else

            ' The new LIN is the row count plus one: with 3 rows, i becomes 4, and the row lands
            ' at index 3, which is then filled through Rows(i - 1).
            i = dtDetalle.Rows.Count + 1

            newRow1 = dtDetalle.NewRow()
            newRow1("LIN") = i

            dtDetalle.Rows.Add(newRow1)

            dtDetalle.Rows(i - 1).Item("CODPRODUCTO") = TextBox6.Tag
            dtDetalle.Rows(i - 1).Item("CODIGOBARRA") = TextBox6.Text
            dtDetalle.Rows(i - 1).Item("DESCRIPCION") = TextBox5.Text
            dtDetalle.Rows(i - 1).Item("CODMONEDA") = TxtMoneda4.Tag
            dtDetalle.Rows(i - 1).Item("COSTOULTIMO") = TxtMoneda4.Text
            dtDetalle.Rows(i - 1).Item("COSTOPP") = TxtMoneda5.Text
            dtDetalle.Rows(i - 1).Item("CANTIDAD") = TxtMoneda3.Text
            dtDetalle.Rows(i - 1).Item("PORCENTAJEIVA") = TxtMoneda6.Text
            dtDetalle.Rows(i - 1).Item("ESTADO") = TextBox5.Tag
            dtDetalle.Rows(i - 1).Item("PRECIO") = TxtMoneda8.Text

        End If
        ' maketotales may delete the row just written if the sum goes over the limit; in edit mode
        ' it then resets linea and estadoDetalle itself.
        maketotales()
        ' Edit mode ends after one save, so the next call appends unless a grid row is picked
        ' again.
        If estadoDetalle = 2 Then
            linea = 0
            estadoDetalle = 0
        End If
    End Sub
    ''' <summary>
    ''' Sums PRECIO row by row and checks each running sum against the limit. For example, solucion
    ''' 1000, manoobra 200 and prices 300, 400, 200 give resto 500, then 100, then -100 at the third
    ''' row, which is removed when cmdGrabar is enabled. PRECIO text is converted to Decimal
    ''' implicitly, so an empty or non-numeric value raises an error here.
    ''' </summary>
    Private Sub maketotales()
        Dim total As Decimal
        Dim y, z As Integer
        Dim acum, resto As Decimal
        For y = 1 To dtDetalle.Rows.Count
            acum = dtDetalle.Rows(y - 1).Item("PRECIO")
            total = total + acum
            If manoobra = 0 Then
                resto = solucion - total
            ElseIf manoobra <> 0 Then
                resto = solucion - (manoobra + total)
            End If
            ' The check applies only while cmdGrabar is enabled; otherwise an over-limit sum is
            ' kept and shown.
            If resto < 0 And cmdGrabar.Enabled = True Then
                Mensaje("El monto del pedido supera al propuesto en la solución")
                ' In edit mode the edited row linea is removed. Otherwise a row removed here is
                ' the first one at which the running sum goes over the
                ' limit. For a new line that sits last, it is the new line. Rows added with
                ' Rows.Add stay in the Added state, so Delete takes them out of Rows at once.
                If estadoDetalle = 2 Then
                    dtDetalle.Rows(linea).Delete()
                    linea = 0
                    estadoDetalle = 0
                Else
                    dtDetalle.Rows(y - 1).Delete()
                End If
                ' After the delete, LIN is renumbered 1..n so the numbers stay consecutive.
                For z = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(z).Item("LIN") = z + 1
                Next z
                TextBox6.Focus()
                ' Leaving here skips the TxtMoneda9 update, so the shown total keeps its previous
                ' value.
                Exit Sub
            Else
                acum = 0
            End If
        Next
        ' TxtMoneda9 first receives the plain sum, which is then passed back through TextoSQL.
        TxtMoneda9.Text = total
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
    End Sub
    ''' <summary>
    ''' Expects dr open with at least one row. It reads only the first row and closes the reader, so
    ''' each caller reopens it with drtotal.
    ''' </summary>
    Private Sub cargartotales()
        dr.Read()
        manoobra = dr.Item("IMPORTE")
        solucion = dr.Item("TOTALOT")
        dr.Close()
    End Sub
    ''' <summary>
    ''' Only five columns are shown; the codes, costs, VAT and ESTADO stay in the table but hidden.
    ''' The read-only style means clicks only select lines, which dgDetalle_MouseUp turns into
    ''' edits.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim ts As New DataGridTableStyle
        Dim gc As DataGridTextBoxColumn
        ts.MappingName = "dtDetalle"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        ts.ReadOnly = True
        gc = New DataGridTextBoxColumn
        With gc
            .MappingName = "LIN"
            .HeaderText = "Nº"
            .Width = 40
        End With
        ts.GridColumnStyles.Add(gc)

        gc = New DataGridTextBoxColumn
        With gc
            .MappingName = "CODIGOBARRA"
            .HeaderText = "Material"
            .Width = 100
        End With
        ts.GridColumnStyles.Add(gc)

        gc = New DataGridTextBoxColumn
        With gc
            .MappingName = "DESCRIPCION"
            .HeaderText = ""
            ' DESCRIPCION takes the width left over: a 1000-pixel form gives 550, next to 340
            ' pixels of fixed columns.
            .Width = Me.Width - 450
        End With

        ts.GridColumnStyles.Add(gc)

        gc = New DataGridTextBoxColumn
        With gc
            .MappingName = "CANTIDAD"
            .HeaderText = "Cantidad"
            .Width = 100
        End With

        ts.GridColumnStyles.Add(gc)

        gc = New DataGridTextBoxColumn
        With gc
            .MappingName = "PRECIO"
            .HeaderText = "Precio"
            .Width = 100

        End With

        ts.GridColumnStyles.Add(gc)
        ts.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Clearing first keeps a single style for "dtDetalle" when this runs again on each add or
        ' reload.
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(ts)

    End Sub

    Private Sub AgregarDetalle()
        ' Totals are refreshed from the database on every add so the limit check uses current
        ' values.
        dr = sentPedidoMateriales.drtotal(Val(TextBox4.Tag))

        If dr.HasRows Then
            cargartotales()
        Else
            dr.Close()
        End If
        ' Only the product text is checked here; an empty TextBox6 stops before any quantity
        ' check.
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto")
            TextBox6.Focus()
        Else

            ' Quantity must be numeric and non-zero; negative values pass both tests.
            If IsNumeric(TxtMoneda3.Text) = False Then
                Mensaje("Ingrese la cantidad")
                TxtMoneda3.Focus()
                Exit Sub
            ElseIf CType(TxtMoneda3.Text, Decimal) = 0 Then
                Mensaje("La cantidad no puede ser 0")
                TxtMoneda3.Focus()
                Exit Sub
            End If

            ' In edit mode this overwrites the selected line instead of adding one.
            MakeDatasetDetalle()
            MakeStyleDetalle()
            If dtDetalle.Rows.Count Then
                Me.dgDetalle.DataSource = dtDetalle
                Dim Line As Integer = dtDetalle.Rows.Count - 1
                Dim cell As DataGridCell = New DataGridCell(Line, 0)
                Me.dgDetalle.CurrentCell = cell
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If

            AgregarNuevoDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Resets the entry area for a new line: it brings Volcar1 and Borrar1 back in front of their
    ''' hover counterparts, sets the code Tags to 0 and blanks every amount. Focus goes to the
    ''' product box only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Tag = 0
        TextBox6.Text = ""
        TextBox5.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Tag = 0
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads row linea back into the entry controls for editing; the amount columns hold text, and
    ''' CDec turns them into Decimal before TextoSQL formats them.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        TextBox6.Tag = dtDetalle.Rows(linea).Item("CODPRODUCTO")
        TextBox6.Text = dtDetalle.Rows(linea).Item("CODIGOBARRA")
        TextBox5.Text = dtDetalle.Rows(linea).Item("DESCRIPCION")
        TxtMoneda3.TextoSQL(CDec(dtDetalle.Rows(linea).Item("CANTIDAD")))
        TxtMoneda8.TextoSQL(CDec(dtDetalle.Rows(linea).Item("PRECIO")))
        TxtMoneda4.Tag = dtDetalle.Rows(linea).Item("CODMONEDA")
        DecimalMonedaProducto()
        TxtMoneda4.TextoSQL(CDec(dtDetalle.Rows(linea).Item("COSTOULTIMO")))
        TxtMoneda5.TextoSQL(CDec(dtDetalle.Rows(linea).Item("COSTOPP")))
        TxtMoneda6.TextoSQL(CDec(dtDetalle.Rows(linea).Item("PORCENTAJEIVA")))
        ' Recalculating here runs the same limit check while linea and estadoDetalle point at this
        ' row.
        maketotales()
    End Sub
    ''' <summary>
    ''' Deletes the line picked in the grid after a Yes in frmMensaje, renumbers LIN, recalculates
    ''' totals and rebinds the grid.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim f As frmMensaje
        If linea >= 0 Then
            ' With no line loaded from the grid there is nothing to delete. Any error from
            ' UnSelect is ignored so that focus still moves on.
            If TextBox6.Text = "" Or estadoDetalle <> 2 Then
                Try
                    Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)

                Catch ex As Exception

                Finally
                    TextBox1.Focus()
                End Try
                Exit Sub
            End If

            f = New frmMensaje
            f.lblMensaje.Text = "Desea eliminar este detalle?"
            f.ShowDialog()

            If f.DialogResult = DialogResult.Yes Then
                Dim dset As New DataSet
                Dim i As Integer
                ' linea is copied and reset to 0 before the delete, so a failed delete still
                ' leaves an index of 0.
                i = linea
                linea = 0
                Try
                    dtDetalle.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try

                For i = 0 To dtDetalle.Rows.Count - 1
                    ' "Lin" finds LIN because DataTable column lookup falls back to a
                    ' case-insensitive match.
                    dtDetalle.Rows(i).Item("Lin") = i + 1
                Next i

                estadoDetalle = 0
                maketotales()
            Else
                ' On No the row is kept, it is deselected, and edit mode ends.
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                estadoDetalle = 0
            End If
            f.Dispose()
        End If
        ' Runs in both branches and also when linea is negative, so the grid and entry area are
        ' always refreshed.
        If dtDetalle.Rows.Count Then
            Me.dgDetalle.DataSource = dtDetalle
            Dim Line As Integer = dtDetalle.Rows.Count - 1
            Dim cell As DataGridCell = New DataGridCell(Line, 0)
            Me.dgDetalle.CurrentCell = cell
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If

        AgregarNuevoDetalle()


    End Sub


    Private Sub dgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim edo As Integer
        ' While cmdGrabar is disabled the grid is view-only and focus moves to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try

            Dim pDataGrid As System.Windows.Forms.DataGrid
            pDataGrid = CType(sender, System.Windows.Forms.DataGrid)
            ' Obtenga el cuadro de selección donde se hizo clic en
            ' con el estado del objeto HitTestInfo.
            Dim pHitTest As System.Windows.Forms.DataGrid.HitTestInfo
            ' A click outside the rows gives HitTest Row -1, so the row access below fails and
            ' control goes to the Catch.
            pHitTest = pDataGrid.HitTest(e.X, e.Y)
            ' edo keeps the previous linea so the Catch can restore it.
            edo = linea
            linea = pHitTest.Row
            dgDetalle.Select(pHitTest.Row)
            ' estadoDetalle 2 makes MakeDatasetDetalle and EliminarDetalle work on row linea.
            estadoDetalle = 2
            CargarLineaDetalle()
        Catch ex As Exception
            linea = edo
            MsgBox(ex.ToString)
        Finally
            TextBox6.Focus()
        End Try

    End Sub
    ''' <summary>
    ''' Scrolling moves focus off the grid: to the product box when saving is enabled, else to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        Else
            TextBox6.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility on hover: moving over Volcar1 shows Volcar2, and leaving
    ''' Volcar2 shows Volcar1 again. Visible receives 0 and 1, which convert to False and True.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = 0
        Volcar2.Visible = 1
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = 1
        Volcar2.Visible = 0

    End Sub
    ''' <summary>
    ''' Same hover swap for Borrar1 and Borrar2.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = 0
        Borrar2.Visible = 1
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = 1
        Borrar2.Visible = 0
    End Sub
    ''' <summary>
    ''' Looks up the client of the order in TextBox4.Tag, then that client's type, and asks for a
    ''' suggested price for the product in TextBox6.Tag; a non-zero price is written into both
    ''' TxtMoneda7 and TxtMoneda8.
    ''' </summary>
    Private Sub precio()
        cliente = funcion.Validar_Tabla("CODCLIENTE", "OTCABECERA", "CODOT", TextBox4.Tag, EmpCodigo)
        tipocliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo)
        dr = SENTORDENTRABAJO.sugerirprecio(tipocliente, Me.TextBox6.Tag)

        If dr.HasRows Then
            dr.Read()
            ' A zero price counts as missing: the entry area is cleared and the reader closed
            ' before leaving.
            If dr.Item("PRECIO") <> 0 Then
                TxtMoneda7.Text = dr.Item("PRECIO")
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.Text = dr.Item("PRECIO")
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)

            Else
                TxtMoneda7.Text = 0
                Mensaje("No existe lista de precio para este cliente")
                AgregarNuevoDetalle()
                dr.Close()
                Exit Sub
            End If

            dr.Close()
        Else
            ' No price row for this client type and product is handled the same way as a zero
            ' price.
            TxtMoneda7.Text = 0
            Mensaje("No existe lista de precio para este cliente y/o producto")
            AgregarNuevoDetalle()
            dr.Close()
            Exit Sub

        End If

        ' This point is reached only after a non-zero price was written to TxtMoneda7.
        If TxtMoneda7.Text = "" Then
            Mensaje("Este producto no tiene precio!!!Favor Verifique....")
            TextBox6.Focus()
        Else
            Exit Sub
        End If

    End Sub
End Class

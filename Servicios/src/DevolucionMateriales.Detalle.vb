' Manages the detail grid of a materials-return form, where each line holds a product, its
' currency, cost values, VAT percentage and quantity. Every line passes through the same entry
' controls: a line loaded from the data source or clicked in the grid is copied into the text
' boxes, and MakeDatasetDetalle writes those boxes back into dtDetalle. The shared fields
' estadoDetalle and linea decide what that write does: when estadoDetalle is 2 it overwrites row
' linea, otherwise it appends a new row. After each change the grid is re-bound with a fresh table
' style, the last row is selected, and AgregarNuevoDetalle clears the entry controls for the next
' line.
Partial Public Class DevolucionMateriales
    Inherits System.Windows.Forms.Form



#Region " Variables Globales "

#End Region

#Region " Grilla Detalle "

    ''' <summary>
    ''' Scratch state for MakeDatasetDetalle: the row being appended and its LIN number.
    ''' </summary>
    Private newRow1 As DataRow
    Private i As Integer


    ''' <summary>
    ''' Fills dtDetalle from the rows that DsRecorrerDetalle returns for the key in the form's Tag,
    ''' replaying each row through the entry controls as if the user had typed it.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim dt As New DataTable
        dt = sentDevolucionMateriales.DsRecorrerDetalle(Val(Tag))
        AgregarNuevoDetalle()
        ' Clearing dtDetalle makes the append branch number lines from 1 again.
        dtDetalle.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TextBox6.Tag = dt.Rows(i).Item("CODPRODUCTO")     'CodProducto
                TextBox6.Text = dt.Rows(i).Item("CODIGOBARRA")    'CodigoBarra
                TextBox5.Text = dt.Rows(i).Item("DESCRIPCION")    'Descripcion
                TxtMoneda4.Tag = dt.Rows(i).Item("CODMONEDA")     'Codigo de Moneda
                ' Must run after TxtMoneda4.Tag holds the row's currency and before the amounts
                ' are written, so that the amounts are formatted with that currency's decimals.
                DecimalMonedaProducto()
                TxtMoneda3.TextoSQL(CStr(CDec(dt.Rows(i).Item("CANTIDAD"))))                 'Cantidad
                TxtMoneda4.TextoSQL(CStr(CDec(dt.Rows(i).Item("COSTOULTIMO"))))              'CostoULtimo
                TxtMoneda5.TextoSQL(CStr(CDec(dt.Rows(i).Item("COSTOPP"))))                  'CostoPP
                TxtMoneda6.TextoSQL(CStr(CDec(dt.Rows(i).Item("PORCENTAJEIVA"))))            'PorcentajeIva

                ' Appends the row unless estadoDetalle is still 2, in which case it overwrites row
                ' linea.
                MakeDatasetDetalle()
                AgregarNuevoDetalle()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
            ' Runs even after an exception, so the grid shows whatever rows were loaded up to that
            ' point.
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalle
                Dim r As Integer = dtDetalle.Rows.Count - 1
                Dim objCellTemp As New DataGridCell(r, 0)
                dgDetalle.CurrentCell = objCellTemp
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            AgregarNuevoDetalle()
        End Try
    End Sub

    ''' <summary>
    ''' The cost, quantity and VAT columns are strings because they receive the controls' formatted
    ''' Text; readers convert them back with CDec.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim LIN As New DataColumn("LIN", GetType(Long))
        Dim CODPRODUCTO As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim CODIGOBARRA As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim DESCRIPCION As New DataColumn("DESCRIPCION", GetType(System.String))
        Dim CODMONEDA As New DataColumn("CODMONEDA", GetType(Long))
        Dim COSTOULTIMO As New DataColumn("COSTOULTIMO", GetType(System.String))
        Dim COSTOPP As New DataColumn("COSTOPP", GetType(System.String))
        Dim CANTIDAD As New DataColumn("CANTIDAD", GetType(System.String))
        Dim PORCENTAJEIVA As New DataColumn("PORCENTAJEIVA", GetType(System.String))
        Dim ESTADO As New DataColumn("ESTADO", GetType(System.String))

        dtDetalle.Columns.Add(LIN)
        dtDetalle.Columns.Add(CODPRODUCTO)
        dtDetalle.Columns.Add(CODIGOBARRA)
        dtDetalle.Columns.Add(DESCRIPCION)
        dtDetalle.Columns.Add(CODMONEDA)
        dtDetalle.Columns.Add(COSTOULTIMO)
        dtDetalle.Columns.Add(COSTOPP)
        dtDetalle.Columns.Add(CANTIDAD)
        dtDetalle.Columns.Add(PORCENTAJEIVA)
        dtDetalle.Columns.Add(ESTADO)
    End Sub

    ''' <summary>
    ''' In edit mode (estadoDetalle = 2, set by a grid click) it overwrites row linea and then
    ''' leaves edit mode. Otherwise it appends a row. ESTADO is never assigned here.
    ''' </summary>
    Private Sub MakeDatasetDetalle()
        If estadoDetalle = 2 Then
            dtDetalle.Rows(linea)("CODPRODUCTO") = TextBox6.Tag
            dtDetalle.Rows(linea)("CODIGOBARRA") = TextBox6.Text
            dtDetalle.Rows(linea)("DESCRIPCION") = TextBox5.Text
            dtDetalle.Rows(linea)("CODMONEDA") = TxtMoneda4.Tag
            dtDetalle.Rows(linea)("COSTOULTIMO") = TxtMoneda4.Text
            dtDetalle.Rows(linea)("COSTOPP") = TxtMoneda5.Text
            dtDetalle.Rows(linea)("CANTIDAD") = TxtMoneda3.Text
            dtDetalle.Rows(linea)("PORCENTAJEIVA") = TxtMoneda6.Text
            linea = 0
            estadoDetalle = 0
        Else
            ' LIN is one past the current count, so with 3 rows the new row gets LIN 4 and sits at
            ' index 3 (i - 1).
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow()
            newRow1("LIN") = i
            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1)("CODPRODUCTO") = TextBox6.Tag
            dtDetalle.Rows(i - 1)("CODIGOBARRA") = TextBox6.Text
            dtDetalle.Rows(i - 1)("DESCRIPCION") = TextBox5.Text
            dtDetalle.Rows(i - 1)("CODMONEDA") = TxtMoneda4.Tag
            dtDetalle.Rows(i - 1)("COSTOULTIMO") = TxtMoneda4.Text
            dtDetalle.Rows(i - 1)("COSTOPP") = TxtMoneda5.Text
            dtDetalle.Rows(i - 1)("CANTIDAD") = TxtMoneda3.Text
            dtDetalle.Rows(i - 1)("PORCENTAJEIVA") = TxtMoneda6.Text
        End If
    End Sub

    Private Sub MakeStyleDetalle()
        Dim cs As New DataGridTableStyle
        ' Must equal the DataTable name given in MakeTableDetalle, or the DataGrid ignores this
        ' style.
        cs.MappingName = "dtDetalle"
        cs.AlternatingBackColor = Color.LightGray
        cs.AllowSorting = False
        cs.ReadOnly = True

        Dim tee As New DataGridTextBoxColumn
        Dim bee As New DataGridTextBoxColumn
        Dim see As New DataGridTextBoxColumn
        Dim dee As New DataGridTextBoxColumn

        tee.MappingName = "LIN"
        tee.HeaderText = "Nº"
        tee.Width = 40
        cs.GridColumnStyles.Add(tee)
        bee.MappingName = "CODIGOBARRA"
        bee.HeaderText = "Material"
        bee.Width = 100
        cs.GridColumnStyles.Add(bee)
        see.MappingName = "DESCRIPCION"
        see.HeaderText = ""
        ' Description takes the width left after the other columns, e.g. a 900-pixel form gives it
        ' 450 pixels.
        see.Width = Me.Width - 450
        cs.GridColumnStyles.Add(see)
        dee.MappingName = "CANTIDAD"
        dee.HeaderText = "Cantidad"
        dee.Width = 100
        cs.GridColumnStyles.Add(dee)

        cs.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' The style is rebuilt on every call, so the old one is removed first to avoid a duplicate
        ' MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cs)
    End Sub

    ''' <summary>
    ''' Validates in order: product present, quantity numeric, quantity non-zero. It stops at the
    ''' first failure and focuses the offending box. Negative quantities pass.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' CDec is reached only after IsNumeric succeeds, so it cannot fail on text.
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("La cantidad no puede ser 0", Nothing)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        MakeDatasetDetalle()
        MakeStyleDetalle()
        If dtDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = dtDetalle
            Dim r As Integer = dtDetalle.Rows.Count - 1
            Dim objCellTemp As New DataGridCell(r, 0)
            dgDetalle.CurrentCell = objCellTemp
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Resets every entry control to its empty state. Product and currency codes go back to 0, and
    ''' each button pair is restacked.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Tag = 0 'CodigoProduto
        TextBox6.Text = ""
        TextBox5.Text = ""
        TxtMoneda3.text = "" 'Cantidad
        TxtMoneda4.Tag = 0 'CodMoneda
        TxtMoneda4.text = ""
        TxtMoneda5.text = ""
        TxtMoneda6.Text = "" 'PorcentajeIva
        ' When saving is disabled the form is read-only, so focus moves to cmdNuevo instead of the
        ' product box.
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CargarDetalle for one existing row, index linea, so that MakeDatasetDetalle can
    ''' later write the edits back to it.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        TextBox6.Tag = dtDetalle.Rows(linea).Item("CODPRODUCTO") 'codproducto
        TextBox6.Text = dtDetalle.Rows(linea).Item("CODIGOBARRA") 'CodigoBarra

        TextBox5.Text = dtDetalle.Rows(linea).Item("DESCRIPCION") 'Descripcion
        TxtMoneda3.TextoSQL(CStr(CDec(dtDetalle.Rows(linea).Item("CANTIDAD")))) 'Cantidad
        TxtMoneda4.Tag = dtDetalle.Rows(linea).Item("CODMONEDA") 'CodMoneda
        DecimalMonedaProducto() ' Para setear los decimales del texto
        TxtMoneda4.TextoSQL(CStr(CDec(dtDetalle.Rows(linea).Item("COSTOULTIMO")))) 'COSTOULTIMO
        TxtMoneda5.TextoSQL(CStr(CDec(dtDetalle.Rows(linea).Item("COSTOPP")))) 'COSTOPP
        TxtMoneda6.TextoSQL(CStr(CDec(dtDetalle.Rows(linea).Item("PORCENTAJEIVA")))) 'PorcentajeIva
    End Sub

    ''' <summary>
    ''' Deletes only the line loaded by a grid click, after a Yes on the confirmation dialog. In
    ''' every case the grid is then re-bound and the entry controls are cleared.
    ''' </summary>
    Private Sub EliminarDetalle()
        If linea >= 0 Then

            ' An empty product field, or a form not in edit mode, means no line was loaded by a
            ' grid click, so only the selection is cleared.
            If TextBox6.Text = "" OrElse estadoDetalle <> 2 Then
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                Finally
                    TextBox1.Focus()
                End Try

                Exit Sub

            End If

            Dim frm As New frmMensaje
            CType(frm.lblMensaje, Control).Text = "Desea eliminar este detalle?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then

                Dim ds As New DataSet

                ' linea is reset before the delete, so a failed delete still leaves it pointing at
                ' row 0.
                Dim nlinea As Integer = linea
                linea = 0
                Try
                    dtDetalle.Rows(nlinea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", Nothing)

                End Try

                'reenumera la grilla
                Dim i As Integer
                ' Renumbers visible LIN values as 1..n, e.g. deleting the 2nd of 4 lines gives 1,
                ' 2, 3. DataColumn lookup ignores case, so "Lin" finds LIN.
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i)("Lin") = i + 1
                Next
                ' Leaving edit mode makes the next save append instead of overwrite.
                estadoDetalle = 0
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                estadoDetalle = 0
            End If
            frm.Dispose()
        End If

        If dtDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = dtDetalle
            Dim r As Integer = dtDetalle.Rows.Count - 1
            Dim objCellTemp As New DataGridCell(r, 0)
            dgDetalle.CurrentCell = objCellTemp
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        AgregarNuevoDetalle()
    End Sub


    ''' <summary>
    ''' Only when saving is enabled: maps the click to a row and enters edit mode (estadoDetalle =
    ''' 2) on that row by loading it into the entry controls.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
        Dim grilla As DataGrid
        Dim linea_ As Integer
        Try
            grilla = CType(sender, DataGrid)
            ht = grilla.HitTest(e.X, e.Y)
            ' Kept so that linea can be restored if the hit test, the selection or the loading
            ' throws.
            linea_ = linea
            linea = ht.Row
            dgDetalle.Select(ht.Row)
            estadoDetalle = 2
            CargarLineaDetalle()
        Catch ex As Exception
            linea = linea_
        Finally
            TextBox6.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps focus off the grid while scrolling, on the product box or on cmdNuevo depending on
    ''' whether saving is enabled.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        TextBox6.Focus()
    End Sub



    ''' <summary>
    ''' Volcar1/Volcar2 and Borrar1/Borrar2 are hover pairs: the pointer entering the first shows
    ''' the second, and leaving the second shows the first again.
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


    Private Sub Label16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label16.Click

    End Sub
#End Region

End Class

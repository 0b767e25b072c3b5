' Manages the detail lines of an adjustment form, backed by the detAjustes table and shown in the
' dgDetalle grid. Linea holds the selected line as a 1-based position, and EstadoDetalle records
' whether the entry fields are editing an existing line (2) or a new one (0). Clicking a grid row
' loads that line into the entry fields, and agregarDetalle validates the fields before the grid
' is rebound. After every add or delete, the grand total is recomputed from each row's Total. The
' two radio buttons can be changed only while the detail table is empty.
Option Strict Off
Option Explicit On
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies row Linea - 1 into the entry fields, so Linea must be between 1 and the row count.
    ''' Numeric columns go through CDec before CStr, which makes TextoSQL receive a decimal string.
    ''' Setting EstadoDetalle to 2 lets agregarDetalle exclude this line from its duplicate-code
    ''' check.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detAjustes.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("Cantidad"))))
        TxtMoneda4.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("Costo"))))
        TxtMoneda18.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("UltimoCosto"))))
        TxtMoneda19.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("CostoPromedio"))))
        TxtMoneda6.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("Total"))))

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()

        Dim veces As Long
        Dim curCell As DataGridCell
        Dim rowNum As Integer
        Dim CRow As Long

        ' Rejects an empty product, then a non-numeric or zero quantity, then a non-numeric or
        ' zero cost, stopping at the first failure.
        If TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Producto", Nothing)
            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Principal.Mensaje("Ingrese la cantidad", Nothing)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Principal.Mensaje("Ingrese la cantidad", Nothing)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda4.Text) Then
            Principal.Mensaje("El Producto no tiene costo", Nothing)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Principal.Mensaje("El Producto no tiene costo", Nothing)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        CRow = 1
        For veces = CRow To detAjustes.Rows.Count
            If EstadoDetalle = 2 And Not veces = Linea Then
                If detAjustes.Rows(veces - 1).Item("codigo") = TextBox9.Text Then
                    Principal.Mensaje("Ya existe este codigo en el detalle", Nothing)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(veces - 1).Item("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle", Nothing)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()

        limpiarDetalle()
        ' With no rows left, the grid is unbound and its styles are cleared. Otherwise the grid is
        ' rebound and the cursor moves to the last row.
        If detAjustes.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
            Exit Sub
        End If

        dgDetalle.DataSource = detAjustes
        rowNum = detAjustes.Rows.Count - 1
        curCell = New DataGridCell(rowNum, 0)
        dgDetalle.CurrentCell = curCell
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False

    End Sub

    Private Sub EliminarDetalle()
        Dim indice As Integer
        Dim ds As DataSet
        Dim CRow As Long

        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
                ds = New DataSet
                indice = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows.Item(indice).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!", Nothing)
                End Try

                For indice = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows.Item(indice).Item("Lin") = indice + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim rowNum As Integer
            rowNum = detAjustes.Rows.Count - 1
            Dim curCell As DataGridCell
            curCell = New DataGridCell(rowNum, 0)
            dgDetalle.CurrentCell = curCell
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' When saving is disabled, clicks are sent to cmdNuevo and no line is loaded.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDataGrid As DataGrid
            Dim myHitTestInfo As DataGrid.HitTestInfo
            myDataGrid = CType(sender, DataGrid)
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            ' Linea is taken from column 0 of the clicked row. Any exception in this block is
            ' discarded, so a click that cannot be resolved does nothing further.
            Linea = dgDetalle(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)

            CargarLinea()
        Catch
        Finally
        End Try
    End Sub


    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()

        Dim Veces1 As Integer
        Dim Totaldetalle As Decimal
        Dim Total As Decimal

        ' Adds up each row's Total; for example, totals of 10.50 and 4.25 give 14.75 in
        ' TxtMoneda12.
        For Veces1 = 1 To detAjustes.Rows.Count
            Totaldetalle = CDec(detAjustes.Rows(Veces1 - 1).Item("Total"))
            Total = Total + Totaldetalle
        Next

        TxtMoneda12.Text = CStr(Total)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' The text of txtFocus works as a command when it gets focus. The value "linea" is replaced
    ''' before agregarDetalle runs, so the second check then calls agregarNuevoDetalle as well,
    ''' unless agregarDetalle has changed the text in the meantime.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then

            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class

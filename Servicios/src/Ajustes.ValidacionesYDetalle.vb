Imports WinPopup.WinPopup
Imports BD.Win

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    Public Sub CargarDetalle()
        Dim i As Integer
        Dim dtDetalle As DataTable
        detAjustes.Rows.Clear()
        dtDetalle = sentAjustes.DsRecorrerDetalle(Val(TextBox1.Text))
        limpiarDetalle()
        Dim colActual As DataGridCell

        Try
            For i = 0 To dtDetalle.Rows.Count - 1
                TextBox9.Tag = dtDetalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtDetalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtDetalle.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dtDetalle.Rows(i).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dtDetalle.Rows(i).Item("CANTIDADAJUSTE"))
                TxtMoneda4.Text = CDec(dtDetalle.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtDetalle.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dtDetalle.Rows(i).Item("COSTOPROMEDIO"))
                TxtMoneda6.Text = Math.Round(CDec(dtDetalle.Rows(i).Item("CANTIDADAJUSTE")) * CDec(dtDetalle.Rows(i).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                Dim a As Integer = detAjustes.Rows.Count - 1
                colActual = New DataGridCell(a, 0)
                dgDetalle.CurrentCell = colActual
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = (Nothing)
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim MoneCantidad, CantEstante As Decimal
        MoneCantidad = TxtMoneda3.Text

        If cmdGrabar.Enabled Then
            If Not RadioButton1.Checked Then
                'ver existencia
                CantEstante = sentAjustes.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
                If CantEstante = 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                Else
                    If MoneCantidad > CantEstante Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal")
                        TxtMoneda3.TextoSQL(CantEstante)
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim PrecCosto As Decimal = TxtMoneda4.Text
        TxtMoneda6.TextoSQL(Math.Round(MoneCantidad * PrecCosto, Candecimales))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Then
            limpiarDetalle()
            cmdGrabar.Focus()
            Exit Sub
        End If
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", _
        TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo de producto no existe")
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        Else
            Dim c As Integer
            For c = 1 To detAjustes.Rows.Count
                If EstadoDetalle = 2 And c <> Linea Then
                    If detAjustes.Rows(c - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detAjustes.Rows(c - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            dtDatos = sentAjustes.ProductoDatos(TextBox9.Tag)
            TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
            TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
            'Llamada a la Cotizacion del Producto
            DecimalCotizacionProducto()
            CotizacionMonedaProducto()
            TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
            TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            If TextBox10.Tag <> TextBox6.Tag AndAlso CDec(TxtMoneda1.Text) <> 0 AndAlso TxtMoneda15.Text <> "" Then
                costo = CDec(TxtMoneda18.Text)
                cotiproducto = CDec(TxtMoneda15.Text)
                cotizacion = CDec(TxtMoneda1.Text)
                TxtMoneda4.TextoSQL((costo * cotiproducto) / cotizacion)
                costo = CDec(TxtMoneda19.Text)
                TxtMoneda19.TextoSQL((costo * cotiproducto) / cotizacion)
                TxtMoneda18.Text = CDec(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda4.Text)
            Else
                TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            End If
        End If
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            If Not (TextBox3.Tag = 0) Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If Textbox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim pd As New System.Drawing.Printing.PrintDocument
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If pd.PrinterSettings.IsValid = False Then
                                Mensaje("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            pd.Dispose()
                        End If
                    End If
                End Try
            End If
        Else
            nomImpresora = ""
            Textbox4.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled = True Then
            If Textbox4.Text <> "" Then  'Verifico si esta vacio el numero de comprobante otorgado por el sistema
                Dim k As Long
                k = funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "NUMAJUSTE", Textbox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")
                If k > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    Textbox4.Text = ""
                    Textbox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo))
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#Region "Detalle"

    Private Sub MakeTable()

        detAjustes = New DataTable("detAjustes")
        Dim lin As New DataColumn("Lin", GetType(System.Int64))
        Dim cod As New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim eliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim precio As New DataColumn("UltimoCosto", GetType(System.String))
        Dim precio2 As New DataColumn("Costopromedio", GetType(System.String))
        Dim costo As New DataColumn("Costo", GetType(System.String))
        Dim total As New DataColumn("Total", GetType(System.String))
        detAjustes.Columns.Add(lin)
        detAjustes.Columns.Add(cod)
        detAjustes.Columns.Add(descripcion)
        detAjustes.Columns.Add(cantidad)
        detAjustes.Columns.Add(eliminado)
        detAjustes.Columns.Add(CodProducto)
        detAjustes.Columns.Add(precio2)
        detAjustes.Columns.Add(precio)
        detAjustes.Columns.Add(costo)
        detAjustes.Columns.Add(total)


    End Sub

    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(Linea - 1)("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detAjustes.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            detAjustes.Rows(Linea - 1)("Eliminado") = 0
            detAjustes.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim TamTabla As Integer = detAjustes.Rows.Count + 1
            Dim newRow As DataRow = detAjustes.NewRow
            newRow("Lin") = TamTabla
            detAjustes.Rows.Add(newRow)
            detAjustes.Rows(TamTabla - 1)("Codigo") = TextBox9.Text
            detAjustes.Rows(TamTabla - 1)("Descripcion") = TextBox10.Text
            detAjustes.Rows(TamTabla - 1)("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(TamTabla - 1)("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(TamTabla - 1)("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(TamTabla - 1)("Costo") = TxtMoneda4.Text
            detAjustes.Rows(TamTabla - 1)("Total") = TxtMoneda6.Text
            detAjustes.Rows(TamTabla - 1)("Eliminado") = 0
            detAjustes.Rows(TamTabla - 1)("CodProducto") = TextBox9.Tag

        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()

        Dim SelColor As New Color
        Dim tsDetFacturas1 As DataGridTableStyle
        tsDetFacturas1 = New DataGridTableStyle
        tsDetFacturas1.MappingName = "detAjustes"
        tsDetFacturas1.AlternatingBackColor = Color.LightGray
        tsDetFacturas1.AllowSorting = False

        Dim ColStyle As DataGridTextBoxColumn

        'linea
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = "Nº"
        ColStyle.Width = 50
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        'codigo
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Codigo"
        ColStyle.HeaderText = "Producto"
        ColStyle.Width = 150
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        'descripcion
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Descripcion"
        ColStyle.HeaderText = ""
        ColStyle.Width = Me.Width - 620
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        ' cantidad
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cantidad"
        ColStyle.HeaderText = "Cantidad"
        ColStyle.Width = 100
        ColStyle.Alignment = HorizontalAlignment.Right
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        'precio
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Costo"
        ColStyle.HeaderText = "Costo"
        ColStyle.Width = 100
        ColStyle.Alignment = HorizontalAlignment.Right
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        'Total
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Total"
        ColStyle.HeaderText = "Sub Total"
        ColStyle.Width = 100
        ColStyle.Alignment = HorizontalAlignment.Right
        tsDetFacturas1.GridColumnStyles.Add(ColStyle)

        tsDetFacturas1.SelectionBackColor = SelColor.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDetFacturas1)

    End Sub

#End Region

End Class

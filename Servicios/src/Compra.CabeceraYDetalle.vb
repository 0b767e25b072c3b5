''' <summary>
''' The header lookups ('*' opens the search, leaving a box checks the number typed) and the lines
''' of the purchase.
''' </summary>
Partial Public Class Compra
    Inherits System.Windows.Forms.Form

#Region "Cabecera"

    Private Sub Sucursal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox2, Label1)
            e.Handled = True
        End If
    End Sub

    Private Sub Comprobante_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox3, Label20)
            e.Handled = True
        End If
    End Sub

    Private Sub Proveedor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox5, Label14)
            e.Handled = True
        End If
    End Sub

    Private Sub Moneda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Elegido(TextBox6, Label7) Then
                MonedaCotizacion()
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub Responsable_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsable", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox7, Label29)
            e.Handled = True
        End If
    End Sub

    Private Sub Centro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox8, Label17)
            e.Handled = True
        End If
    End Sub

    Private Sub TipoGasto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
            Elegido(TextBox11, Label21)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the search's choice in the box (number shown, code in Tag) and its label; False when
    ''' the search was closed without a choice or the box is locked.
    ''' </summary>
    Private Function Elegido(ByVal caja As TextBox, ByVal etiqueta As Label) As Boolean
        If Campo_clave_tablas = "0" Or caja.ReadOnly Then
            Return False
        End If
        caja.Tag = Campo_clave_tablas
        caja.Text = Campo_numero_tablas
        etiqueta.Text = Campo_descripcion_tablas
        Return True
    End Function

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label14, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "NUMPROVEEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.ReadOnly Then Exit Sub
        Dim anterior As Long = Val(TextBox6.Tag)
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If Val(TextBox6.Tag) <> 0 And Val(TextBox6.Tag) <> anterior Then
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The buyer's number is also its key (RESPONSABLE has no other code).
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "NUMRESPONSABLE", "RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label17, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label21, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

#End Region

#Region "Detalle"

    Private Sub Producto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Asc(e.KeyChar) = 42 Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox9.Text = Campo_numero_tablas
                    BuscarProducto()
                End If
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled Then
            BuscarProducto()
        End If
    End Sub

    Private Sub Linea_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            agregarDetalle()
            e.Handled = True
        End If
    End Sub

    Private Sub Importe_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated, TxtMoneda4.Validated
        If IsNumeric(TxtMoneda3.Text) And IsNumeric(TxtMoneda4.Text) Then
            TxtMoneda6.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), Candecimales))
        End If
    End Sub

    ''' <summary>
    ''' Finds the product whose bar code is in TextBox9 and proposes its VAT and its last cost,
    ''' taken from the product's currency to the document's at the day's rates.
    ''' </summary>
    Public Sub BuscarProducto()
        If TextBox9.Text.Trim = "" Then
            limpiarDetalle()
            Exit Sub
        End If
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PRODUCTOACTIVO = 1")
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo de producto no existe")
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        dtDatos = sentCompras.ProductoDatos(TextBox9.Tag)
        If dtDatos.Rows.Count = 0 Then
            Mensaje("El producto no tiene IVA asignado")
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
        TxtMoneda5.TextoSQL(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
        If Not TxtMoneda4.ReadOnly Then
            TxtMoneda4.TextoSQL(CostoEnMoneda(CDec(IIf(IsDBNull(dtDatos.Rows(0).Item("ULTIMOCOSTO")), 0, dtDatos.Rows(0).Item("ULTIMOCOSTO"))), TextBox10.Tag, TextBox6.Tag))
        End If
    End Sub

    ''' <summary>
    ''' A cost in currency deMoneda taken to currency aMoneda at the day's rates; unchanged when the
    ''' currencies are the same or a rate is missing.
    ''' </summary>
    Private Function CostoEnMoneda(ByVal costo As Decimal, ByVal deMoneda As Object, ByVal aMoneda As Object) As Decimal
        If Val(deMoneda) = Val(aMoneda) Then
            Return costo
        End If
        Dim cotizacionDe As Decimal = Cotizacion(deMoneda)
        Dim cotizacionA As Decimal = Cotizacion(aMoneda)
        If cotizacionDe = 0 Or cotizacionA = 0 Then
            Return costo
        End If
        Return Math.Round(costo * cotizacionDe / cotizacionA, 5)
    End Function

    ''' <summary>
    ''' The document's currency takes the rate entered on the screen; another currency its rate of
    ''' the day.
    ''' </summary>
    Private Function Cotizacion(ByVal codMoneda As Object) As Decimal
        If Val(codMoneda) = Val(TextBox6.Tag) AndAlso IsNumeric(TxtMoneda1.Text) Then
            Return CDec(TxtMoneda1.Text)
        End If
        Return CotizacionMoneda(codMoneda)
    End Function

    ''' <summary>
    ''' Adds the line in the boxes (or replaces line Linea while one is being edited).
    ''' </summary>
    Public Sub agregarDetalle()
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("Ingrese un Producto")
            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) OrElse CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda4.Text) OrElse CDec(TxtMoneda4.Text) <= 0 Then
            Mensaje("Ingrese el costo")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda5.Text) Then
            TxtMoneda5.TextoSQL(0)
        End If
        ' While modifying, lines can only be changed, not added.
        If cmdQuitar.Enabled = False And EstadoDetalle <> 2 Then
            Mensaje("Seleccione la linea a modificar")
            Exit Sub
        End If
        For veces As Integer = 1 To detCompras.Rows.Count
            If Not (EstadoDetalle = 2 And veces = Linea) Then
                If detCompras.Rows(veces - 1).Item("Codigo") = TextBox9.Text.Trim Then
                    Mensaje("Ya existe este codigo en el detalle")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detCompras
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub EliminarDetalle()
        If Linea = 0 Then
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            detCompras.Rows.RemoveAt(Linea - 1)
            For indice As Integer = 0 To detCompras.Rows.Count - 1
                detCompras.Rows(indice).Item("Lin") = indice + 1
            Next
            MakeTotales()
        End If
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        If detCompras.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        Dim info As DataGrid.HitTestInfo = dgDetalle.HitTest(e.X, e.Y)
        If info.Row < 0 Or info.Row >= detCompras.Rows.Count Then
            Exit Sub
        End If
        Linea = info.Row + 1
        dgDetalle.Select(info.Row)
        CargarLinea()
    End Sub

    ''' <summary>
    ''' Loads grid line Linea into the boxes; the next agregarDetalle replaces it.
    ''' </summary>
    Private Sub CargarLinea()
        Dim fila As DataRow = detCompras.Rows(Linea - 1)
        TextBox9.Text = fila("Codigo")
        TextBox9.Tag = fila("CodProducto")
        TextBox10.Text = fila("Descripcion")
        TextBox10.Tag = fila("Moneda")
        TxtMoneda3.TextoSQL(fila("Cantidad"))
        TxtMoneda4.TextoSQL(fila("Costo"))
        TxtMoneda5.TextoSQL(fila("PorIva"))
        TxtMoneda6.TextoSQL(fila("Total"))
        EstadoDetalle = 2
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The lines as SentCompras reads them: text amounts in the current culture, the product's
    ''' new last cost (in its own currency) and weighted average cost, and the average before the
    ''' purchase (CostoPPMaestro), which deleting the purchase puts back.
    ''' </summary>
    Private Sub MakeTable()
        detCompras = New DataTable("detCompras")
        detCompras.Columns.Add("Lin", GetType(System.Int64))
        detCompras.Columns.Add("Codigo", GetType(System.String))
        detCompras.Columns.Add("CodProducto", GetType(System.Int64))
        detCompras.Columns.Add("Descripcion", GetType(System.String))
        detCompras.Columns.Add("Moneda", GetType(System.Int64))
        For Each nombre As String In New String() {"Cantidad", "Costo", "PorIva", "Total", "CostoBruto", "UltimoCosto", "FactorPromedio", "CostoPPMaestro", "Costopp", "sugemayo", "sugedeta", "COTIZACION", "COHEFICIENTE"}
            detCompras.Columns.Add(nombre, GetType(System.String))
        Next
    End Sub

    Private Sub MakeDataSet()
        Dim fila As DataRow
        If EstadoDetalle = 2 Then
            fila = detCompras.Rows(Linea - 1)
        Else
            fila = detCompras.NewRow
            fila("Lin") = detCompras.Rows.Count + 1
            detCompras.Rows.Add(fila)
        End If
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim costo As Decimal = CDec(TxtMoneda4.Text)
        Dim poriva As Decimal = CDec(TxtMoneda5.Text)
        ' While modifying, the line keeps its costs; only product and VAT change.
        If Not (EstadoDetalle = 2 And TxtMoneda4.ReadOnly) Then
            Dim ultimoCosto As Decimal = CostoEnMoneda(costo, TextBox6.Tag, TextBox10.Tag)
            Dim costoPPMaestro As Decimal = 0
            Dim datos As DataTable = sentCompras.ProductoDatos(TextBox9.Tag)
            If datos.Rows.Count > 0 Then
                costoPPMaestro = CDec(datos.Rows(0)("COSTOPP"))
                fila("COHEFICIENTE") = CStr(datos.Rows(0)("COHEFICIENTE"))
            End If
            Dim existencia As Decimal = sentCompras.ProductoSucursal(TextBox9.Tag, Val(TextBox2.Tag))
            Dim costoPP As Decimal = ultimoCosto
            If existencia > 0 Then
                costoPP = Math.Round((existencia * costoPPMaestro + cantidad * ultimoCosto) / (existencia + cantidad), 5)
            End If
            fila("Cantidad") = CStr(cantidad)
            fila("Costo") = CStr(costo)
            fila("UltimoCosto") = CStr(ultimoCosto)
            fila("CostoPPMaestro") = CStr(costoPPMaestro)
            fila("Costopp") = CStr(costoPP)
            fila("FactorPromedio") = CStr(costoPP)
            fila("COTIZACION") = CStr(Cotizacion(TextBox10.Tag))
            fila("sugemayo") = ""
            fila("sugedeta") = ""
        End If
        fila("Codigo") = TextBox9.Text.Trim
        fila("CodProducto") = TextBox9.Tag
        fila("Descripcion") = TextBox10.Text
        fila("Moneda") = TextBox10.Tag
        fila("PorIva") = CStr(poriva)
        fila("CostoBruto") = CStr(Math.Round(costo + costo * poriva / 100, 5))
        fila("Total") = CStr(Math.Round(cantidad * costo, Candecimales))
        Linea = 0
        EstadoDetalle = 0
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Lines without VAT add to the exempt total, the others to the taxed total and their VAT;
    ''' the document total is the three together.
    ''' </summary>
    Private Sub MakeTotales()
        Dim exenta, gravada, iva As Decimal
        For Each fila As DataRow In detCompras.Rows
            Dim subtotal As Decimal = CDec(fila("Total"))
            If CDec(fila("PorIva")) = 0 Then
                exenta += subtotal
            Else
                gravada += subtotal
                iva += Math.Round(subtotal * CDec(fila("PorIva")) / 100, Candecimales)
            End If
        Next
        TxtMoneda7.TextoSQL(exenta)
        TxtMoneda8.TextoSQL(gravada)
        TxtMoneda9.TextoSQL(iva)
        TxtMoneda12.TextoSQL(exenta + gravada + iva)
    End Sub

    Public Sub CargarDetalle()
        detCompras.Rows.Clear()
        Dim dtDetalle As DataTable = sentCompras.DsRecorrerDetalle(Val(TextBox1.Text))
        For Each linea As DataRow In dtDetalle.Rows
            Dim fila As DataRow = detCompras.NewRow
            fila("Lin") = detCompras.Rows.Count + 1
            fila("Codigo") = CStr(linea("CODIGOBARRA"))
            fila("CodProducto") = linea("CODPRODUCTO")
            fila("Descripcion") = CStr(linea("DESPRODUCTO"))
            fila("Moneda") = linea("CODMONEDA")
            fila("Cantidad") = CStr(CDec(linea("CANTIDADCOMPRA")))
            fila("Costo") = CStr(CDec(linea("COSTOUNITARIO")))
            fila("PorIva") = CStr(CDec(linea("IVA")))
            fila("CostoBruto") = CStr(CDec(linea("COSTOBRUTO")))
            fila("UltimoCosto") = CStr(CDec(linea("COSTOUNITARIO")))
            fila("FactorPromedio") = CStr(CDec(linea("COSTOPROMEDIO")))
            fila("Costopp") = CStr(CDec(linea("COSTOPROMEDIO")))
            fila("CostoPPMaestro") = CStr(CDec(linea("COSTOPROMEDIOMAESTRO")))
            fila("COHEFICIENTE") = CStr(linea("COHEFICIENTE"))
            fila("COTIZACION") = "0"
            fila("sugemayo") = ""
            fila("sugedeta") = ""
            fila("Total") = CStr(Math.Round(CDec(linea("CANTIDADCOMPRA")) * CDec(linea("COSTOUNITARIO")), Candecimales))
            detCompras.Rows.Add(fila)
        Next
        If detCompras.Rows.Count > 0 Then
            MakeDataStyle()
            dgDetalle.DataSource = detCompras
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detCompras"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        For Each columna As String() In New String()() {New String() {"Lin", "Nº", "40"}, New String() {"Codigo", "Producto", "120"}, New String() {"Descripcion", "", "220"}, _
                New String() {"Cantidad", "Cantidad", "80"}, New String() {"Costo", "Costo", "90"}, New String() {"PorIva", "IVA %", "50"}, New String() {"Total", "Sub Total", "100"}}
            Dim estiloColumna As New DataGridTextBoxColumn
            estiloColumna.MappingName = columna(0)
            estiloColumna.HeaderText = columna(1)
            estiloColumna.Width = CInt(columna(2))
            If columna(0) <> "Codigo" And columna(0) <> "Descripcion" Then
                estiloColumna.Alignment = HorizontalAlignment.Right
            End If
            estilo.GridColumnStyles.Add(estiloColumna)
        Next
        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

#End Region

End Class

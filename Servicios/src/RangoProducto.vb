''' <summary>
''' The spare parts of a range of codes (Informes > Rangos > Repuestos).
''' Shown in VerInformes through Informes.infRangoProducto. An empty end leaves the range open at that end;
''' a reversed range or a text that is not a date is refused with a message.
''' </summary>
Public Class RangoProducto

    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            ' An empty client area (a minimised window) makes the brush throw: that pass stays blank.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox1.Focus()
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Repuesto"
        Label3.Text = "Hasta Repuesto"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")
        Tool1.SetToolTip(TextBox1, "* busca")
        ' Esc reaches the form from any control because KeyPreview is on.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            infRangoProducto()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>Enter moves to the next field; '*' opens the search and takes the chosen repuesto.</summary>
    Private Sub TextBox1_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        Dim caja As TextBox = CType(sender, TextBox)
        Dim etiqueta As Label = IIf(caja Is TextBox1, Label2, Label4)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            SelectNextControl(caja, True, True, False, True)
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen: the field keeps what it had.
            If Campo_clave_tablas <> 0 Then
                caja.Text = Campo_numero_tablas
                etiqueta.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>A typed code shows its description; an unknown one is emptied with a message.</summary>
    Private Sub TextBox1_2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated, TextBox2.Validated
        Dim caja As TextBox = CType(sender, TextBox)
        Dim etiqueta As Label = IIf(caja Is TextBox1, Label2, Label4)
        Mensaje(funcion.descripcion_rango(caja, etiqueta, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub infRangoProducto()
        Ver = New VerInformes
        reporte = New Reportes.infRangoProducto
        reporte.SetDataSource(informe.infRangoProducto(TextBox1.Text, TextBox2.Text))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Codes are compared as text, as the report compares them ("10" comes before "9").
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

End Class

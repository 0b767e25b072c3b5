''' <summary>
''' Finds work orders (Procesos > Consultar Orden de Trabajo) by branch, document type, range of
''' numbers and range of dates, and shows the one chosen in the list with its problems, solutions
''' and labour, read through SentOrdenTrabajo. An empty criterion leaves it open; a reversed range
''' or a text that is not a date is refused with a message.
''' </summary>
Public Class OrdenTrabajoConsulta

    Dim sentOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    Dim condicion As String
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
        condicion = ""
        TextBox1.Tag = 0
        TextBox2.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        DataGridView1.DataSource = Nothing
        DataGridView2.DataSource = Nothing
        DataGridView3.DataSource = Nothing
        DataGridView4.DataSource = Nothing
        TextBox1.Focus()
    End Sub

    Private Sub Texto()
        Label1.Text = "Sucursal"
        Label3.Text = "Comprobante"
        Label5.Text = "Desde Número"
        Label6.Text = "Hasta Número"
        Label7.Text = "Desde Fecha"
        Label8.Text = "Hasta Fecha"
        Label9.Text = "Ordenes de Trabajo"
        Label10.Text = "Problemas"
        Label11.Text = "Soluciones"
        Label12.Text = "Mano de Obra"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Busca las órdenes de trabajo")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios de la consulta")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Consultar()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>Lists the orders found and shows the first one's detail.</summary>
    Private Sub Consultar()
        DataGridView1.DataSource = sentOrdenTrabajo.DsRecorrerConsulta(condicion, EmpCodigo)
        If DataGridView1.Rows.Count = 0 Then
            MostrarDetalle(0)
            Mensaje("No hay órdenes de trabajo con esos datos")
        Else
            MostrarDetalle(CLng(DataGridView1.Rows(0).Cells("CODIGO").Value))
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.Columns.Contains("CODIGO") Then
            MostrarDetalle(CLng(DataGridView1.CurrentRow.Cells("CODIGO").Value))
        End If
    End Sub

    ''' <summary>The problems, solutions and labour of one order (CODOT).</summary>
    Public Sub MostrarDetalle(ByVal codigo As Long)
        DataGridView2.DataSource = sentOrdenTrabajo.DsRecorrerDetalle(codigo)
        DataGridView3.DataSource = sentOrdenTrabajo.DsRecorrerSolucion(codigo)
        DataGridView4.DataSource = sentOrdenTrabajo.DsRecorrerManoObra(codigo)
    End Sub

    ''' <summary>Enter moves on; in branch and document type, '*' opens the search.</summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, Fecha1.KeyPress, Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            SelectNextControl(CType(sender, Control), True, True, False, True)
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            If sender Is TextBox1 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Val(Campo_clave_tablas) <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            ElseIf sender Is TextBox2 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Val(Campo_clave_tablas) <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            ElseIf TypeOf sender Is Fecha.Fecha Then
                CType(sender, Fecha.Fecha).Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox2, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
    Private Sub Fecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated, Fecha2.Validated
        Mensaje(CType(sender, Fecha.Fecha).Mensaje)
    End Sub

    Function Validaciones() As Boolean
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If Val(TextBox4.Text) < Val(TextBox3.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If Fecha1.Mensaje <> "0" Then
            Mensaje(Fecha1.Mensaje)
            Fecha1.Focus()
            Return False
        End If
        If Fecha2.Mensaje <> "0" Then
            Mensaje(Fecha2.Mensaje)
            Fecha2.Focus()
            Return False
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The filter that SentOrdenTrabajo.DsRecorrerConsulta adds after its own: each clause starts
    ''' with "AND"; codes and numbers pass through Val and dates have their quotes doubled.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If Val(TextBox1.Tag) <> 0 Then
            condicion = condicion & " AND OT.CODSUCURSAL = " & Val(TextBox1.Tag)
        End If
        If Val(TextBox2.Tag) <> 0 Then
            condicion = condicion & " AND OT.CODCOMPROBANTE = " & Val(TextBox2.Tag)
        End If
        If TextBox3.Text.Length <> 0 Then
            condicion = condicion & " AND OT.NUMOT >= " & Val(TextBox3.Text)
        End If
        If TextBox4.Text.Length <> 0 Then
            condicion = condicion & " AND OT.NUMOT <= " & Val(TextBox4.Text)
        End If
        If Fecha1.FechaCadena <> "" Then
            condicion = condicion & " AND OT.FECHAMOVIMIENTO >= CONVERT(DATETIME, '" & Replace(Fecha1.FechaCadena, "'", "''") & "', 103)"
        End If
        If Fecha2.FechaCadena <> "" Then
            condicion = condicion & " AND OT.FECHAMOVIMIENTO <= CONVERT(DATETIME, '" & Replace(Fecha2.FechaCadena, "'", "''") & "', 103)"
        End If
    End Sub

End Class

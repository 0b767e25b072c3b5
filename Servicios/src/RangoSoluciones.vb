''' <summary>
''' The solutions of the work orders entered within a range of dates.
''' Shown in VerInformes through Informes.infRangoSoluciones. An empty end leaves the range open at that end;
''' a reversed range or a text that is not a date is refused with a message.
''' </summary>
Public Class RangoSoluciones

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
        ' Both dates start at today, so the default range is a single day.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")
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
            infRangoSoluciones()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>Enter moves to the next field; '*' puts today's date.</summary>
    Private Sub Fecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress, Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            SelectNextControl(CType(sender, Control), True, True, False, True)
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            CType(sender, Fecha.Fecha).Text = Now.ToShortDateString
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated, Fecha2.Validated
        Mensaje(CType(sender, Fecha.Fecha).Mensaje)
    End Sub

    Private Sub infRangoSoluciones()
        Ver = New VerInformes
        reporte = New Reportes.infRangoSoluciones
        reporte.SetDataSource(informe.infRangoSoluciones(Fecha1.FechaCadena, Fecha2.FechaCadena))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Codes are compared as text, as the report compares them ("10" comes before "9").
    ''' </summary>
    Function Validaciones() As Boolean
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

End Class

Imports System.ComponentModel
Imports System.Xml

Public Class ControlCargaDevolucionMateriales
    ''' <summary>
    ''' Filter text that ArmarCondicion rebuilds from scratch on each Mostrar and that f hands to
    ''' the report; an empty string means no extra filter.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count passed to the report. DecimalMoneda sets it from the selected report currency,
    ''' so it has no meaningful value until a currency has been loaded.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Color names captured each time either gradient color changes; _Closing writes them back to
    ''' ElriVo.xml under the keys formName &amp; "Color1" and formName &amp; "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints so the new gradient appears at once, then records both current color names for
    ''' _Closing to persist. Both names are taken together, even when only one color changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color instead of the plain background. LinearGradientBrush throws when the
    ''' rectangle has zero width or height, as while the form is minimized. The empty Catch lets
    ''' painting be skipped then, and the Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MyBrush As Brush
        Try
            MyBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(MyBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not MyBrush Is Nothing Then
                MyBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on every resize. Without it only newly exposed areas are painted, and
    ''' the gradient is not recomputed for the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#Region "Configuraciones"
    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml in the folder of the executing assembly. Only 'add'
    ''' children of configuration/Usuario are examined, and each key is matched against the form's
    ''' Name. The plain name holds the window state ("1" maximized, anything else normal), and Name
    ''' &amp; "Color1"/"Color2" hold color names that ColorDesdeNombre turns into colors. A missing
    ''' file, a missing configuration or Usuario element, or an add node without key or value makes
    ''' the call throw; nothing here catches it, so the exception leaves _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = a.Location
        Dim pathSinNombre As String = path
        pathSinNombre = System.IO.Path.GetDirectoryName(path)
        ' The file is resolved next to the assembly rather than the working directory, so the same
        ' file is found however the program is started.
        Dim FI As New System.IO.FileInfo(pathSinNombre & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(FI.FullName)
        Dim Node As System.Xml.XmlNode
        For Each Node In doc("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: writes the current window state as "1" or "0" and the recorded
    ''' Color1/Color2 names into the matching add nodes, then saves the file. Only keys already
    ''' present are updated, so a form whose keys are absent from ElriVo.xml has nothing saved. The
    ''' handler runs during Closing, while WindowState still reflects what the user left.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = a.Location
        Dim pathSinNombre As String = path
        pathSinNombre = System.IO.Path.GetDirectoryName(path)
        Dim FI As New System.IO.FileInfo(pathSinNombre & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(FI.FullName)
        Dim Node As System.Xml.XmlNode
        For Each Node In doc("configuration")("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back, so entries for other forms that were loaded above
        ' are saved unchanged.
        doc.Save(FI.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Closes the form when Esc (character code 27) is typed. The method has no Handles clause;
    ''' only texto attaches it to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range field and its description label and sets both dates to today. Fecha2 must
    ''' be set before MonedaPredeterminada runs, because the exchange rate is looked up for Fecha2's
    ''' date; after clearing, the rate is therefore today's. TextBox19, Label12 and TxtMoneda1 are
    ''' not cleared here but are overwritten by the default currency. The Tag values of the range
    ''' boxes are left as they were.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label34.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatCheckBox1.Checked = True
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clears the key left by the last lookup; the KeyPress handlers treat a non-zero value as
        ' a chosen row.
        MdBuscador.Campo_clave_tablas = 0

        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and attaches Salir to KeyPress. It runs once, from _Load; each
    ''' further call would attach another Salir handler.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label3.Text = "Desde Comprobante"
        Label10.Text = "Hasta Comprobante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label5.Text = "Desde Moneda"
        Label11.Text = "Hasta Moneda"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        Label38.Text = "Moneda Informe"
        Label39.Text = "Cotizacion"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters. Limpiar loads the default currency and rate, texto sets captions, and
    ''' Configuraciones applies the stored window state and colors last, after the fields are ready.
    ''' Focus then ends on the Mostrar button.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Runs the report only when Validaciones passes; on failure the message has already been shown
    ''' and focus moved to the field in question. ArmarCondicion must run before f because f reads
    ''' condiciones.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            f()
        End If
    End Sub

#Region "Eventos key_press"

    ''' <summary>
    ''' The KeyPress handlers below share one pattern. Any character not found in
    ''' Principal.StringCadena is discarded, Enter (13) moves focus to the next field, and '*' (42)
    ''' opens a lookup. Because filtering comes first, Enter and '*' work only if StringCadena
    ''' contains them. When the lookup returns a non-zero key, the key goes to Tag, the record
    ''' number to Text and the description to the label; the '*' itself is always swallowed. Here
    ''' the lookup is over branches and fills the 'from' branch.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' A zeroed KeyAscii marks the key as consumed; setting Handled keeps it out of the text
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox1, but for the 'to' branch; Enter continues to the 'from' voucher type.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'From' voucher type field. The lookup lists TIPOCOMPROBANTE and shows the chosen description
    ''' in Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'To' voucher type field. It uses the same lookup, puts the description in Label32, and Enter
    ''' moves on to the first return number.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'From' return number field. The lookup joins return headers to voucher type, branch, order
    ''' request and order, filtered by company. Each row shows 'number / voucher type', the date in
    ''' SQL Server style 103 (dd/mm/yyyy), and the branch, order and request numbers. Because the
    ''' lookup's number column is that date, Descripcion_Tabla fetches the return number again by
    ''' key for Text, and Label16 receives the date.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("OTDEVOLUCIONCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTPEDIDOCABECERA OTPD ON OT.CODOTPEDIDO = OTPD.CODOTPEDIDO INNER JOIN OTCABECERA OTC ON OTPD.CODOT = OTC.CODOT ", "CAST(OT.NUMOTDEVOLUCION AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", "CODOTDEVOLUCION", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Devolucion", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTC.NUMOT", "Orden Nº", "OTPD.NUMOTPEDIDO", "Pedido Nº", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = funcion.Descripcion_Tabla("NUMOTDEVOLUCION", "OTDEVOLUCIONCABECERA", "CODOTDEVOLUCION", Campo_clave_tablas, EmpCodigo)
                Label16.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'To' return number field. It uses the identical lookup, with the date shown in Label15.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("OTDEVOLUCIONCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTPEDIDOCABECERA OTPD ON OT.CODOTPEDIDO = OTPD.CODOTPEDIDO INNER JOIN OTCABECERA OTC ON OTPD.CODOT = OTC.CODOT ", "CAST(OT.NUMOTDEVOLUCION AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", "CODOTDEVOLUCION", "CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103)", "Buscar Devolucion", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTC.NUMOT", "Orden Nº", "OTPD.NUMOTPEDIDO", "Pedido Nº", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = funcion.Descripcion_Tabla("NUMOTDEVOLUCION", "OTDEVOLUCIONCABECERA", "CODOTDEVOLUCION", Campo_clave_tablas, EmpCodigo)
                Label15.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'From' currency field; lookup over MONEDA, with the description in Label22.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 'To' currency field; Enter moves on to the date range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date fields are not filtered by StringCadena. Enter moves on, '*' shows the date control's
    ''' own Mensaje instead of opening a lookup, and other keys pass through to the control.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
            KeyAscii = 0
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the 'to' date goes to the report currency field.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
            KeyAscii = 0
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Report currency field. A lookup here changes only the key, the number and Label12;
    ''' TextBox19_Validated refreshes the decimals and exchange rate when focus leaves.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Exchange rate field: it has only the character filter and Enter, which moves to Mostrar, and
    ''' no lookup.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Eventos key_down"
    ''' <summary>
    ''' The KeyDown handlers form a ring over the fields in the same order as Enter: 1, 2, 5, 6, 7,
    ''' 8, 9, 10, Fecha1, Fecha2, 19, TxtMoneda1. Down moves to the next field and Up to the
    ''' previous, and both ends wrap: Up here goes to TxtMoneda1, and Down from TxtMoneda1 returns
    ''' here. Handled stops the arrow from also acting inside the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "Eventos Validated"
    ''' <summary>
    ''' Each Validated handler looks up the typed number with descripcion_rango, passing the paired
    ''' label to fill, and shows whatever message it returns through Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' For return numbers the 'description' column is the movement date as dd/mm/yyyy, which
        ' matches what the lookup put in Label16.
        Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMOTDEVOLUCION", "OTDEVOLUCIONCABECERA", "CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMOTDEVOLUCION", "OTDEVOLUCIONCABECERA", "CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' An emptied 'to' date is reset to today, so after leaving this field the rate lookup and the
    ''' date filter have an upper bound.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Checks the currency number and fills Label12. If the field is emptied, the default currency
    ''' is restored. Otherwise the decimal settings are applied first, and then the rate for Fecha2
    ''' is loaded into TxtMoneda1.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns False at the first failed rule, after showing a message and focusing the field to
    ''' correct. Each from/to pair is compared only when both sides are non-blank, and the return
    ''' numbers TextBox7/TextBox8 are not compared. A report currency and a rate are required. The
    ''' dates are checked only when both are set: for example, Fecha1 later than Fecha2 fails with
    ''' focus on Fecha2.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Principal.Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            Else
                If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                    If Fecha2.FechaDate < Fecha1.FechaDate Then
                        Principal.Mensaje("La fecha desde debe ser Menor")
                        Fecha2.Focus()
                        Return False
                    End If
                End If
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds condiciones from the current fields. Each filled range adds fragments starting with
    ''' AND that refer to the aliases S, DM, T and M. For each pair, filling both sides gives &gt;=
    ''' and &lt;=, only 'from' gives &gt;=, only 'to' gives &lt;=, and neither adds nothing.
    ''' Example: branch 'from' 3 with 'to' empty yields AND S.NUMSUCURSAL &gt;= '3'. Values are
    ''' quoted as text, and leaving every field empty gives an empty string.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND DM.NUMOTDEVOLUCION >= '" & TextBox7.Text & "' AND DM.NUMOTDEVOLUCION <= '" & TextBox8.Text & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND DM.NUMOTDEVOLUCION >= '" & TextBox7.Text & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND DM.NUMOTDEVOLUCION <= '" & TextBox8.Text & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox5.Text & "' AND T.NUMTIPOCOMPRO <= '" & TextBox6.Text & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox5.Text & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & TextBox6.Text & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & TextBox9.Text & "' AND M.NUMMONEDA <= '" & TextBox10.Text & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & TextBox9.Text & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & TextBox10.Text & "' "
        End If


        ' With both dates the range uses BETWEEN, which includes both ends; a single date gives an
        ' open-ended bound. Dates go in as FechaCadena text cast to DATETIME.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND DM.FECHAMOVIMIENTO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  DM.FECHAMOVIMIENTO  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND DM.FECHAMOVIMIENTO   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If

    End Sub

#Region "Parte Informe"

    Sub f()
        Dim I As Byte
        If FlatCheckBox1.Checked Then
            I = 1
        Else
            I = 0
        End If

        Ver = New VerInformes
        Reporte = New Reportes.infControlCargaDevolucionMateriales
        Reporte.SetDataSource(informe.infControlCargaDevolucionMateriales(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, I))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Loads the company's default currency: the key into TextBox19.Tag, the number into TextBox19
    ''' and the name into Label12, then its decimals and rate. Only the first row of the returned
    ''' table is used. If no row comes back, Rows(0) throws and the Catch swallows it, so decimals
    ''' and rate are not loaded, and the Finally warns if TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim monedapd As New DataTable
            monedapd = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = monedapd.Rows(0)("CODMONEDA")
            TextBox19.Text = monedapd.Rows(0)("NUMMONEDA")
            Label12.Text = monedapd.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            If TextBox19.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selling rate COTIZACION1VENTA for the currency in TextBox19.Tag at Fecha2's date
    ''' into TxtMoneda1. Any failure, such as a missing rate row, sets the base value to "0". The
    ''' Finally warns when the rate is empty or zero, and OrElse keeps CDbl from running on an empty
    ''' text.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim monedaco As New DataTable
            monedaco = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(monedaco.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.TxtMonedaBase = "0"
        Finally
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda1 shows 0 decimals unless the company setting
    ''' DecimalPrincipal is on, in which case it shows CANDECIMALESIMPORTE. canDecimales, used by
    ''' the report, is 0 when the currency's DECIMALES column reads "0" and CANDECIMALESIMPORTE
    ''' otherwise. For example, a currency with DECIMALES "0" gives 0 even when the company setting
    ''' allows decimals.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub

End Class

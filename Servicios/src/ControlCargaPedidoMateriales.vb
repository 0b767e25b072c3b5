' Collects range filters for branch, voucher type, order number, currency and date, plus a report
' currency and exchange rate, then opens a report built from them. Load wires events, clears the
' fields (which loads the default currency, its decimals and its rate), sets captions and applies
' the saved window state and colours from ElriVo.xml; Closing writes them back. In each code box,
' '*' runs a Buscar_Tabla lookup that returns its result through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. Enter and the arrow keys move focus
' through one fixed cycle. Mostrar validates the fields, rebuilds the SQL fragment in condiciones
' and passes it with the field values to Informe.
Imports System.data.sqlclient
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Math

Public Class ControlCargaPedidoMateriales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on every Mostrar click. Every clause
    ''' starts with AND, and the string stays empty when no criterion is filled. Informe passes it
    ''' on unchanged.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count for amounts in the report currency, either 0 or CANDECIMALESIMPORTE.
    ''' DecimalMoneda sets it and Informe passes it to the report data.
    ''' </summary>
    Dim canDecimales As Integer
#Region "Codigo generado por el Diseñador "
    ''' <summary>
    ''' Keeps the colour names so _Closing can store them, and ColorDesdeNombre in Configuraciones can
    ''' turn them back into colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the newly chosen colour.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Colour names as last reported by ColorChanged; _Closing writes these two values into the
    ''' matching add elements.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of the plain background. Any drawing exception is swallowed, so a failed paint leaves
    ''' the area unfilled rather than stopping the form.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brBackground As Brush
        Try
            brBackground = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brBackground, ClientRectangle)
        Catch
        Finally
            ' If the brush constructor threw, for example because a minimized form has a zero-size
            ' ClientRectangle, brBackground is still Nothing and nothing is disposed.
            If Not (brBackground Is Nothing) Then brBackground.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Repaints on every resize so the gradient is recomputed over the new client rectangle instead
    ''' of being left stretched or clipped.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, an add element
    ''' keyed by the form name selects Maximized for "1" and Normal otherwise, and keys ending in
    ''' Color1 or Color2 give the gradient colours. A missing file or section throws out of Load.
    ''' Absent keys keep the designer defaults.
    ''' </summary>
    Private Sub Configuraciones()
        Dim elemento As XmlNode
        Dim Assem As Assembly
        Assem = Assembly.GetExecutingAssembly()
        Dim FI As New FileInfo(Path.GetDirectoryName(Assem.Location) + "\ElriVo.xml")
        Dim doc As XmlDocument
        doc = New XmlDocument
        ' With no resolver, the XmlDocument does not fetch external DTDs or entities while loading
        ' the settings file.
        doc.XmlResolver = Nothing
        doc.Load(FI.FullName)
        For Each elemento In doc.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                ' GetNamedItem returns Nothing for a missing attribute, so an add element without
                ' key or value makes .Value throw and stops Load. The three key tests are
                ' independent, but a key can equal only one of the three names.
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the file, overwrites the value of each add element whose
    ''' key is the form name or the form name plus Color1 or Color2, and saves. Only existing
    ''' elements change and none are created, so a form with no entries in the file is never
    ''' persisted. Exceptions here propagate out of the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim elemento As XmlNode
        Dim Assem As Assembly
        Assem = Assembly.GetExecutingAssembly()
        Dim FI As New FileInfo(Path.GetDirectoryName(Assem.Location) + "\ElriVo.xml")
        Dim doc As XmlDocument
        doc = New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(FI.FullName)
        For Each elemento In doc.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Stores "1" for Maximized and "0" for any other state, which matches
                        ' Configuraciones reading "1" as Maximized and anything else as Normal.
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back to the same path, so the other sections are saved as they
        ' were read.
        doc.Save(FI.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Escape (ASCII 27) closes the form, which in turn
    ''' runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every range criterion and its description label. It leaves the report currency and
    ''' rate to MonedaPredeterminada, which refills them.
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
        ' After the reset, both date fields start at today's date rather than empty.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        ' Clears the shared lookup key that the KeyPress handlers test right after Buscar_Tabla
        ' returns.
        Campo_clave_tablas = 0
        ' Reloads the default currency into TextBox19, Label12 and TxtMoneda1. This uses database
        ' calls, so a Limpiar click can show the no-currency or no-rate messages.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips. The ampersands make Alt+M and Alt+L the access keys for the two
    ''' buttons.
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
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")

        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' texto is called only from Load, so Salir is attached once. Calling texto again would
        ' attach it a second time.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters. Events are assigned first, Limpiar loads the default currency, and
    ''' Configuraciones runs last so the saved window state and colours override the designer
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()

        Configuraciones()

        cmdMostrar.Focus()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Informe runs only when every check passes. ArmarCondicion must run first because Informe
        ' reads the condiciones field it fills.
        If Validaciones() Then
            ArmarCondicion()

            Informe()

        End If
    End Sub

    ''' <summary>
    ''' Lower branch bound. A key not found in StringCadena is zeroed and marked handled, so it
    ''' never reaches the box. Enter moves to TextBox2. The '*' test comes after that filter, so it
    ''' opens the lookup only if StringCadena contains '*'. A nonzero Campo_clave_tablas after the
    ''' lookup means a row was chosen. The key goes to Tag, the number to Text and the description
    ''' to Label18. The '*' itself is always swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound, following the same filter, Enter and lookup pattern as TextBox1. Its
    ''' description goes to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Lower voucher-type bound, searched in TIPOCOMPROBANTE. Its description goes to Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Upper voucher-type bound. Its description goes to Label32, and Enter moves to the
    ''' order-number range.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Lower order-number bound. This lookup searches a join of order header, voucher type, branch,
    ''' work order and technician, and it passes extra column and caption pairs for Sucursal, Orden
    ''' Nº and Técnico.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Call Buscar_Tabla("OTPEDIDOCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTCABECERA OTC ON OT.CODOT = OTC.CODOT INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOTPEDIDO AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", "CODOTPEDIDO", "CONVERT(VARCHAR(10), OT.FECHAMOV, 103)", "Buscar Pedido", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTC.NUMOT", "Orden Nº", "T.DESTECNICO", "Técnico", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                ' Here the fourth lookup argument is the movement date as dd/mm/yyyy, so
                ' Campo_numero_tablas holds the date, not the number. The order number is
                ' therefore read again by key through Descripcion_Tabla, and the date goes to
                ' Label16. TextBox7_Validated fills the same label the same way.
                TextBox7.Text = funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", Campo_clave_tablas, EmpCodigo)
                Label16.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper order-number bound, using the same joined lookup as TextBox7. The fetched number goes
    ''' to Text and the formatted date goes to Label15.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("OTPEDIDOCABECERA OT INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL INNER JOIN OTCABECERA OTC ON OT.CODOT = OTC.CODOT INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO", "CAST(OT.NUMOTPEDIDO AS VARCHAR)+' / '+TC.NUMTIPOCOMPRO", "CODOTPEDIDO", "CONVERT(VARCHAR(10), OT.FECHAMOV, 103)", "Buscar Pedido", "OT.CODEMPRESA = ", "", "", "NUMSUCURSAL", "Sucursal", "OTC.NUMOT", "Orden Nº", "T.DESTECNICO", "Técnico", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = funcion.Descripcion_Tabla("NUMOTPEDIDO", "OTPEDIDOCABECERA", "CODOTPEDIDO", Campo_clave_tablas, EmpCodigo)
                Label15.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower currency bound for filtering rows. It is separate from the report currency in
    ''' TextBox19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Upper currency bound. Enter moves to the first date field.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Date fields have no character filter. Enter moves on, and '*' shows the control's own
    ''' Mensaje text instead of opening a lookup.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
            KeyAscii = 0
            e.Handled = True
        End If
    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter on the last date moves to the report currency, continuing the same order used
            ' by the arrow keys.
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
            KeyAscii = 0
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Report currency. Its Tag holds the CODMONEDA key that Informe and MonedaCotizacion use, and
    ''' its Text holds the visible currency number.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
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
    ''' Exchange rate box. It filters characters but has no lookup, and Enter goes straight to the
    ''' Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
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

    ''' <summary>
    ''' Up and Down move through one cycle: TextBox1, 2, 5, 6, 7, 8, 9, 10, Fecha1, Fecha2,
    ''' TextBox19, TxtMoneda1, then back to TextBox1. Up from TextBox1 wraps to TxtMoneda1. The
    ''' arrow handlers below keep that order, and setting Handled stops the arrow from also acting
    ''' inside the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After focus leaves, descripcion_rango receives the box, its label, the number column, the
    ''' table and the description column. Mensaje shows whatever message it returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox7.Validated
        ' For order numbers, the description column is FECHAMOV in SQL Server style 103
        ' (dd/mm/yyyy), matching what the '*' lookup places in the same label.
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMOTPEDIDO", "OTPEDIDOCABECERA", "CONVERT(VARCHAR(10),FECHAMOV,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMOTPEDIDO", "OTPEDIDOCABECERA", "CONVERT(VARCHAR(10),FECHAMOV,103)", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
        ' An emptied upper date is refilled with today. That date is also the one MonedaCotizacion
        ' uses for the rate.
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox19.Validated
        ' Checks the typed currency against MONEDA. An empty box restores the default currency.
        ' Otherwise DecimalMoneda runs before MonedaCotizacion, so TxtMoneda1's decimal setting is
        ' in place before the rate is written into it.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure. It shows a message, moves focus to
    ''' the offending field and returns False. A range check runs only when both bounds are
    ''' non-blank after trimming, and it compares the bounds as strings with the &gt; operator.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If
        ' Both the report currency and the rate are required. Because of the ElseIf, the rate
        ' message appears only once a currency is present.
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If
        ' Dates are compared through FechaDate, and only when both fields have text. An open-ended
        ' date range is accepted.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal. For example, A'1
    ''' becomes A''1.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' For each pair of bounds, at most one of three cases adds text. With both bounds it adds
    ''' &gt;= and &lt;=, with only the lower it adds &gt;=, and with only the upper it adds &lt;=.
    ''' For example, TextBox1 "2" with an empty TextBox2 gives AND S.NUMSUCURSAL &gt;= '2'. The
    ''' aliases S, PM, T and M must exist in the query that receives this fragment. Emptiness is
    ''' tested without Trim, unlike in Validaciones.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND PM.NUMOTPEDIDO >= '" & EscaparComillas(TextBox7.Text) & "' AND PM.NUMOTPEDIDO <= '" & EscaparComillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND PM.NUMOTPEDIDO >= '" & EscaparComillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND PM.NUMOTPEDIDO <= '" & EscaparComillas(TextBox8.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox6.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & EscaparComillas(TextBox9.Text) & "' AND M.NUMMONEDA <= '" & EscaparComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & EscaparComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & EscaparComillas(TextBox10.Text) & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends. Each date string is cast to DATETIME by the server, so
            ' how it is parsed depends on the server's date format settings.
            condiciones = condiciones & " AND PM.FECHAMOV BETWEEN CAST('" + EscaparComillas(Fecha1.FechaCadena) + "' AS DATETIME ) AND CAST('" + EscaparComillas(Fecha2.FechaCadena) + "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  PM.FECHAMOV  >= CAST('" + EscaparComillas(Fecha1.FechaCadena) + "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND PM.FECHAMOV   <= CAST('" + EscaparComillas(Fecha2.FechaCadena) + "' AS DATETIME ) "
        End If
    End Sub

    ''' <summary>
    ''' The checkbox becomes Totales, 1 when checked and 0 otherwise. A new viewer and a new report
    ''' are created on every call, so each Mostrar click opens a separate window.
    ''' </summary>
    Sub Informe()
        Dim Totales As Byte
        If FlatCheckBox1.Checked Then
            Totales = 1
        Else
            Totales = 0
        End If
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaPedidoMateriales
        ' Passes the currency key from TextBox19.Tag, the rate text, canDecimales, each raw bound
        ' with its description label, the two date strings, and the condiciones fragment built
        ' just before.
        reporte.SetDataSource(Principal.informe.infControlCargaPedidoMateriales(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, Totales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    ''' <summary>
    ''' Takes row 0 of the table that Predeterminado returns for MONEDA with the PRIORIDAD argument
    ''' and fills TextBox19, its Tag and Label12. If there is no row, Rows(0) throws and the error
    ''' is swallowed. DecimalMoneda and MonedaCotizacion run only on success.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Moneda As New DataTable
            Moneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = Moneda.Rows(0)("CODMONEDA")
            TextBox19.Text = Moneda.Rows(0)("NUMMONEDA")
            Label12.Text = Moneda.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' The warning depends only on TextBox19 being empty, so a currency already typed
            ' before a failed lookup suppresses it.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim Cotizacion As New DataTable
            ' Sets TxtMonedaBase to "0" before loading, then writes the first row's
            ' COTIZACION1VENTA for the currency key and Fecha2's date through TextoSQL. A missing
            ' row throws and is swallowed. Fecha2_Validated does not call this method, so the rate
            ' reflects Fecha2 as it was when the currency was last set.
            TxtMoneda1.TxtMonedaBase = "0"
            Cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(Cotizacion.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse skips the numeric test when the text is empty, because comparing "" with 0
            ' would need a string-to-Double conversion that throws.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate values. The rate box's decimals come from the company-wide
    ''' DecimalPrincipal flag. canDecimales for the report comes from the selected currency's
    ''' DECIMALES column, where "0" gives 0 and any other value gives CANDECIMALESIMPORTE.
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
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub


End Class

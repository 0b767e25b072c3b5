' Collects selection ranges for a report of loaded adjustments (branch, voucher type, adjustment
' number, currency and date), along with a report currency and its exchange rate. On Mostrar, it
' validates them, builds them into the SQL fragment condiciones, and passes that fragment with the
' raw values to Principal.informe.infControlCargaAjustes, then shows the result in a new
' VerInformes viewer. Lookups opened with '*' return their choice through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas globals. Window state and
' gradient colours are stored in ElriVo.xml: Configuraciones reads them on load and _Closing
' writes them back. Validaciones must pass and ArmarCondicion must run before Informe reads
' condiciones.
Imports System.Xml
Partial Public Class ControlCargaAjustes
    ''' <summary>
    ''' Rebuilt from empty by ArmarCondicion on every Mostrar click and read only by Informe. It
    ''' stays empty when no range or date is given.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count handed to the report. DecimalMoneda sets it to 0 when the report currency's
    ''' DECIMALES column reads "0", and to CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ' --------------------------------------------------------------------------------
    ' ESTABLECIMIENTO DE COLORES, POSICION y MODO que tendran las 
    ' ventanas
    ' --------------------------------------------------------------------------------
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the colour just chosen.
        Me.Refresh()
        ' Color.Name is the text Configuraciones later hands to ColorDesdeNombre.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Hold the last colour names recorded by ColorChanged. _Closing writes them under Name &amp;
    ''' "Color1" and Name &amp; "Color2", which Configuraciones restores on the next load.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Replaces the flat background with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, covering the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim objGradientBrush As Brush = Nothing
        Try
            ' The empty Catch skips painting when the brush cannot be built, for example because
            ' LinearGradientBrush rejects a client rectangle of zero width or height, as a
            ' minimised form has.
            objGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(objGradientBrush, ClientRectangle)
        Catch
        Finally
            ' The Nothing check covers the case where the constructor threw before a brush
            ' existed. Otherwise the brush is released whether or not the fill succeeded.
            If Not objGradientBrush Is Nothing Then
                objGradientBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Every pixel of the gradient depends on the client size, so the whole form is repainted
        ' rather than only the newly exposed strip.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the "add" entry keyed by this form's Name gives the window state ("1" maximised, anything
    ''' else normal). Name &amp; "Color1" and Name &amp; "Color2" give the gradient colours. A
    ''' missing file, a missing configuration or Usuario element, or an add without a key or value
    ''' attribute throws, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Fichero As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Path As String
        Path = Fichero.Location
        Dim Dir, Nombre As String
        Dir = Path
        ' GetDirectoryName drops the file name from the assembly location, so the settings file is
        ' looked for beside the executable.
        Dir = System.IO.Path.GetDirectoryName(Path)
        Nombre = Dir & "\ElriVo.xml"
        Dim Archivoxml As System.IO.FileInfo = New System.IO.FileInfo(Nombre)
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(Archivoxml.FullName)
        Dim xe As XmlNode
        ' Only children of Usuario named "add" are examined. The three key tests are independent,
        ' so if a key appears twice, the later entry's value is the one that stays applied.
        For Each xe In doc("configuration")("Usuario")
            If xe.Name = "add" Then
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If xe.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                ' For a form whose Name is X, the keys matched are X, XColor1 and XColor2. The
                ' colour value is the text that ColorChanged stored from Color.Name.
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(xe.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(xe.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml from disk, overwrites the values of existing add entries and saves.
    ''' Entries that do not exist are never created, so a setting persists only if its key is
    ''' already in the file. Any exception here leaves the Closing handler unhandled.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Fichero As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Path As String
        Path = Fichero.Location
        Dim Dir, Nombre As String
        Dir = Path
        Dir = System.IO.Path.GetDirectoryName(Path)
        Nombre = Dir & "\ElriVo.xml"
        Dim Archivoxml As System.IO.FileInfo = New System.IO.FileInfo(Nombre)
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(Archivoxml.FullName)
        Dim xe As XmlNode
        For Each xe In doc("configuration")("Usuario")
            If xe.Name = "add" Then
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only Maximized is stored as "1". A form closed while minimised is stored as
                    ' "0" and reopens in the normal state.
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        xe.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xe.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    xe.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    xe.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back to the same path, replacing the previous file.
        doc.Save(Archivoxml.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by texto. Escape (27) closes the form, which runs _Closing
    ''' and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Returns every criterion to its starting state. It is called from _Load and from the Limpiar
    ''' button, so the defaults after a clear match those at startup.
    ''' </summary>
    Public Sub Limpiar()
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
        ' Defaults are: titles repeated on every page, and Unitario as the cost mode that Informe
        ' reads.
        FlatCheckBox1.Checked = True
        RadioButton4.Checked = True
        ' Both dates default to today, so the initial range covers a single day. Fecha2 must be
        ' set before MonedaPredeterminada, because the rate lookup is made for Fecha2's date.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Zeroed because each lookup handler treats a nonzero Campo_clave_tablas as "a row was
        ' chosen".
        Campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips. The AddHandler runs on every call, so calling texto a second
    ''' time would attach Salir twice; _Load calls it once.
    ''' </summary>
    Public Sub texto()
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
        GroupBox1.Text = "Costo"
        RadioButton3.Text = "Promedio"
        RadioButton4.Text = "Unitario"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar runs before texto and Configuraciones runs last, so the saved window state and
        ' colours override whatever Limpiar and the designer left.
        AsignarEventos(Me)
        Limpiar()
        Call texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Informe uses the condiciones built just before it. Nothing is built or shown when
        ' Validaciones returns False.
        If Validaciones() Then
            ArmarCondicion()
            Call Informe()
        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A character not found in StringCadena is zeroed and swallowed, so Enter (13) and '*'
        ' (42) act only if StringCadena contains them. Enter moves focus in the order TextBox1, 2,
        ' 5, 6, 7, 8, 9, 10, Fecha1, Fecha2, TextBox19, TxtMoneda1, cmdMostrar.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The chosen row comes back through the shared globals. Tag keeps the key, Text the
            ' visible number and Label18 the description. A zero key means nothing was chosen, and
            ' the box is then left unchanged.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key swallows the '*' itself, so it never appears in the text box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper branch bound. The filter and lookup are the same as for TextBox1, the description goes
    ''' to Label30, and Enter continues to TextBox5.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    ''' Lower voucher type bound, looked up in TIPOCOMPROBANTE, with the description going to
    ''' Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else : If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    ''' Upper voucher type bound. The lookup is the same as for TextBox5, with the description going
    ''' to Label32.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The lookup joins AJUSTE with its voucher type and concept. The number column shows
            ' the type number and adjustment number separated by a space, the description is the
            ' concept, and an extra Fecha column shows FECHAAJUSTE in SQL Server style 103
            ' (dd/mm/yyyy).
            Call Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE)", "Buscar Comprobante", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper adjustment number bound. The lookup is the same as for TextBox7, with the description
    ''' going to Label15.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE)", "Buscar Comprobante", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower currency bound for the rows reported, with the description going to Label22. This
    ''' range is separate from the report currency in TextBox19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    ''' Upper currency bound, with the description going to Label34. Enter moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    ''' The date fields skip the StringCadena filter. Enter advances, and '*' shows the date
    ''' control's own Mensaje text.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Call Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox19.Focus()
        If KeyAscii = 42 Then Call Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Report currency. Picking one here fills only Tag, Text and Label12; the decimals and rate
    ''' are reloaded only when TextBox19_Validated fires.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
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
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter here ends the Enter chain on cmdMostrar instead of wrapping, so a final Enter
            ' followed by Enter again triggers Mostrar.
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


#Region "  KeyDown "
    ''' <summary>
    ''' Up and Down arrows move focus around a closed ring in the same order as Enter. Setting
    ''' e.Handled keeps the focused control from also acting on the arrow key.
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
                ' Down from the last field wraps to the first, just as Up from TextBox1 wraps to
                ' TxtMoneda1.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango receives the box, the label to fill, the number column, the table and
        ' the description column for company EmpCodigo. Whatever text it returns is passed to
        ' Mensaje.
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' For adjustment numbers the description column is FECHAAJUSTE formatted as dd/mm/yyyy, so
        ' Label16 and Label15 show a date rather than a name.
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
        ' A cleared end date is set back to today, so the rate lookup in MonedaCotizacion always
        ' has a date.
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' An emptied report currency falls back to the default currency. Otherwise the decimals
        ' and rate are reloaded for the key now in TextBox19.Tag.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub


    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing the field to correct.
    ''' Range ends are compared as text, not numbers: "10" to "9" passes because "10" &gt; "9" is
    ''' False, while "9" to "10" is rejected.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        ' A report currency and its rate are both required. The rate is checked only once a
        ' currency is present.
        If TextBox19.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Call Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return False
            End If
        End If
        ' Dates are compared as DateTime values through FechaDate, and only when both ends are
        ' filled.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubles each single quote so the value stays inside a SQL string literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' For each pair of boxes: with both filled it adds "&gt;= desde AND &lt;= hasta", with only
    ''' the first it adds "&gt;=", with only the second it adds "&lt;=", and with neither it adds
    ''' nothing. For example, TextBox1 "1" with an empty TextBox2 gives "AND S.NUMSUCURSAL &gt;=
    ''' '1'". Every fragment opens with AND.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "'"

        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "

        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Comillas(TextBox7.Text) & "' AND A.NUMAJUSTE <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Comillas(TextBox7.Text) & "'"

        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE <= '" & Comillas(TextBox8.Text) & "' "

        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Comillas(TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Comillas(TextBox5.Text) & "'"

        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & Comillas(TextBox6.Text) & "' "

        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & Comillas(TextBox9.Text) & "' AND M.NUMMONEDA <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & Comillas(TextBox9.Text) & "'"

        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & Comillas(TextBox10.Text) & "' "

        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both end dates. The FechaCadena text goes straight into CAST
            ' without passing through Comillas.
            condiciones = condiciones & " AND A.FECHAAJUSTE BETWEEN CAST('" & Fecha1.FechaCadena & _
                                        "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & _
                                        "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAAJUSTE  >= CAST('" & Fecha1.FechaCadena & _
                                        "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE   <= CAST('" & Fecha2.FechaCadena & _
                                        "' AS DATETIME ) "
        End If

    End Sub
    ''' <summary>
    ''' Collects the criteria, the report currency key, description and rate, canDecimales and
    ''' condiciones, and loads the result into a new infControlCargaAjustes report. Each call
    ''' creates a new viewer, so every Mostrar click opens another window.
    ''' </summary>
    Public Sub Informe()
        Dim Titulos, Costo As Byte
        ' Titulos is 1 when the title-on-every-page box is checked. Costo is 0 for Promedio
        ' (RadioButton3) and 1 otherwise, that is, Unitario.
        If FlatCheckBox1.Checked Then Titulos = 1 Else Titulos = 0
        If RadioButton3.Checked Then Costo = 0 Else Costo = 1
        ver = New VerInformes
        reporte = New Reportes.infControlCargaAjustes
        reporte.SetDataSource(Principal.informe.infControlCargaAjustes(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                                TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, _
                                                Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, Titulos, Costo))
        ' Hides the viewer's group tree and opens the viewer maximised.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    ''' <summary>
    ''' Loads row 0 of the "Table" result as the report currency, then its decimals and rate. The
    ''' empty Catch swallows any failure, such as an empty result, where Rows.Item(0) throws. The
    ''' Finally warns only if TextBox19 is still empty, so a failure after Text was set stays
    ''' silent, and DecimalMoneda and MonedaCotizacion may not have run.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows.Item(0)("CODMONEDA")
            TextBox19.Text = dt.Rows.Item(0)("NUMMONEDA")
            Label12.Text = dt.Rows.Item(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads COTIZACION1VENTA from the first row for the report currency in TextBox19.Tag at
    ''' Fecha2's date. On any failure, TxtMonedaBase is set to "0".
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows.Item(0)("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.TxtMonedaBase = "0"
        Finally
            ' OrElse keeps CDbl from running on empty text. An empty or zero rate leads to the
            ' warning, which Validaciones then enforces through its empty check.
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two independent values. The rate box's decimals depend on the company-wide
    ''' DecimalPrincipal setting. canDecimales depends on the report currency's own DECIMALES
    ''' column: "0" gives 0, and anything else gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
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

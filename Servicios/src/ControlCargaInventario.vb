' Collects range filters over branch, voucher type, inventory number, currency and date, plus
' inventory type and state, and opens the inventory report in a Crystal Reports viewer. On load it
' wires events, resets the fields, loads the default report currency with its decimals and
' exchange rate, sets the captions, and applies the window state and gradient colours saved in
' ElriVo.xml beside the assembly; closing writes those settings back. Each range box filters
' keystrokes, jumps ahead on Enter, opens a lookup on an asterisk and refreshes its description
' label on validation, while the arrow keys move focus around a ring of fields. The Mostrar button
' runs Validaciones, then ArmarCondicion fills the condiciones field, which MostrarInforme passes
' to the report data source along with the text of every field.
Imports System.Xml
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel
Imports Reportes
Partial Public Class ControlCargaInventario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer constructor; the rest of the setup happens in _Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion on every Mostrar click and read by MostrarInforme. It
    ''' is either empty or a chain of clauses that each start with AND.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count for report amounts, set by DecimalMoneda from the selected currency: 0 when
    ''' its DECIMALES column reads "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured in ColorChanged and written into ElriVo.xml by _Closing; they stay
    ''' Nothing until a colour change event fires.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints so OnPaintBackground uses the new gradient, then records both colours by Color.Name
    ''' so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ' darle color al fondo del formulario 
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Fills the whole client area with a diagonal gradient from TopLeftColor to
        ' BottomRightColor, in place of the default solid background.
        Dim backBrush As Brush = Nothing
        Try
            ' The brush constructor throws when the client area has zero width or height, for
            ' example while the form is minimized. The empty Catch then skips painting, and
            ' Finally still disposes any brush that was created.
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            If backBrush IsNot Nothing Then backBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans ClientRectangle, so the whole form is repainted on every resize. Without
    ''' this, only newly exposed strips would be drawn and the gradient bands would no longer line
    ''' up.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies the per-form settings from ElriVo.xml. An add entry under configuration/Usuario
    ''' whose key equals the form Name maximizes the form when its value is "1" and sets it to
    ''' normal for any other value; the keys Name &amp; "Color1" and Name &amp; "Color2" set the
    ''' gradient colours. Nothing is caught here, so a missing file, a missing configuration or
    ''' Usuario element, or an add node without a key attribute raises an exception out of _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        'Hallo el Path de la aplicacion 
        Dim UnPath As String = MyAssembly.Location
        Dim PathCorto As String = UnPath

        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' directory.
        PathCorto = System.IO.Path.GetDirectoryName(UnPath)

        ' _Closing builds the same path, so loading and saving always use the same file.
        Dim fi As New FileInfo(PathCorto + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities that the file
        ' references.
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' With Name "F", the keys matched are "F", "FColor1" and "FColor2".
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colours are stored by Color.Name and read back with ColorDesdeNombre.
                    Me.TopLeftColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reverses Configuraciones. It overwrites the value of each matching add entry with the
    ''' current window state and the names held in Color1 and Color2, then saves the file in place.
    ''' Only entries already in the file are updated and no add node is created, so a key missing
    ''' from the file is never stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        'Hallo el Path de la aplicacion 
        Dim UnPath As String = MyAssembly.Location
        Dim PathCorto As String = UnPath

        PathCorto = System.IO.Path.GetDirectoryName(UnPath)

        Dim fi As New FileInfo(PathCorto + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized writes "1"; Normal and Minimized both write "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves on every close, even when no entry matched, rewriting the whole document.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by texto rather than through Handles. Character 27 is
    ''' Escape, which closes the form and so also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label15.Text = ""
        Me.Label16.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Label22.Text = ""
        Me.Label30.Text = ""
        Me.Label32.Text = ""
        Me.Label34.Text = ""
        Me.RadioButton1.Checked = True
        Me.RadioButton2.Checked = True
        Fecha1.ResetText()
        Fecha2.ResetText()
        Me.FlatCheckBox1.Checked = True
        ' Both dates are set before MonedaPredeterminada runs, because MonedaCotizacion looks up
        ' the rate for the date in Fecha2.
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        ' Clears the shared lookup key that the asterisk handlers test after calling Buscar_Tabla.
        Campo_clave_tablas = 0
        ' TextBox19, Label12 and TxtMoneda1 are not blanked above; this call refills them with the
        ' default currency, its decimals and its rate.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the visible captions, the tooltips and the access keys (&amp; marks the Alt letter),
    ''' and hooks Salir to the form's KeyPress.
    ''' </summary>
    Public Sub texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label3.Text = "Desde Comprobante"
        Me.Label10.Text = "Hasta Comprobante"
        Me.Label17.Text = "Desde Número"
        Me.Label14.Text = "Hasta Número"
        Me.Label5.Text = "Desde Moneda"
        Me.Label11.Text = "Hasta Moneda"
        Me.Label8.Text = "Desde Fecha"
        Me.Label13.Text = "Hasta Fecha"

        Me.Label38.Text = "Moneda Informe"
        Me.Label39.Text = "Cotización"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"

        Me.GroupBox1.Text = "Tipo"
        Me.RadioButton3.Text = "Parcial"
        Me.RadioButton4.Text = "General"
        Me.RadioButton1.Text = "Todos"


        Me.GroupBox2.Text = "Estado"
        Me.RadioButton2.Text = "Cerrado"
        Me.RadioButton5.Text = "No cerrado"
        Me.RadioButton6.Text = "Todos"

        Me.cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Each call to texto adds one more subscription of Salir.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub


    ''' <summary>
    ''' The order matters. AsignarEventos runs first. Limpiar fills the defaults, including the
    ''' currency lookup, which needs the dates Limpiar sets. texto sets the captions and the Escape
    ''' handler. Configuraciones then restores the window state and colours, and focus finally goes
    ''' to Mostrar.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Me.cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing is built or shown unless every check passes. ArmarCondicion must run before
    ''' MostrarInforme because the report reads the condiciones field that it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            MostrarInforme()
        End If
    End Sub

    ''' <summary>
    ''' The range boxes share one pattern. Characters missing from StringCadena are dropped, and
    ''' Enter (13) moves to the next field. An asterisk (42), if it passes the filter, opens the
    ''' Buscar_Tabla lookup; when Campo_clave_tablas comes back nonzero, the key goes to Tag, the
    ''' number to Text and the description to the label. Any key reduced to 0 is marked Handled so
    ''' the box never receives it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is not found, so only characters listed in
        ' StringCadena get through.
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
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' The asterisk is also swallowed after the lookup, so it never appears in the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label32.Text = Campo_descripcion_tablas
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
            ' The inventory lookup joins INVENTARIO with TIPOCOMPROBANTE. The number shown is the
            ' trimmed voucher type number, a space and NUMINVENTARIO. The description reads
            ' PARCIAL when TIPOINVENTARIO is 0 and GENERAL otherwise, and the extra column shows
            ' FECHAINVENTARIO in style 103, dd/mm/yyyy.
            Call Buscar_Tabla("INVENTARIO I INNER JOIN TIPOCOMPROBANTE TC ON I.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CASE WHEN TIPOINVENTARIO = 0 THEN 'PARCIAL' ELSE 'GENERAL' END", "CODINVENTARIO", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMINVENTARIO)", "Buscar Inventario", "I.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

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
            Call Buscar_Tabla("INVENTARIO I INNER JOIN TIPOCOMPROBANTE TC ON I.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CASE WHEN TIPOINVENTARIO = 0 THEN 'PARCIAL' ELSE 'GENERAL' END", "CODINVENTARIO", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMINVENTARIO)", "Buscar Inventario", "I.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Currency range lookup; TextBox19 uses the same MONEDA search for the report
            ' currency.
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes skip the character filter. Enter moves on, and an asterisk shows the
    ''' control's own Mensaje text.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the date range and moves to the report currency box, TextBox19.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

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
            If Campo_clave_tablas <> 0 Then
                Me.TextBox19.Tag = Campo_clave_tablas
                Me.TextBox19.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate box has no lookup, and Enter ends the chain on the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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
    ''' Up and Down move focus around a closed ring: TextBox1, 2, 5, 6, 7, 8, 9, 10, Fecha1, Fecha2,
    ''' TextBox19, TxtMoneda1 and back to TextBox1. Setting Handled stops the arrow key from also
    ''' reaching the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox19.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' When the user leaves a range box, descripcion_rango receives the box, its label, the number
    ''' column, the table, the description column and EmpCodigo. The text it returns is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Me.Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Me.Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The inventory boxes pass the style 103 date expression where the other boxes pass a
    ''' description column.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Me.Label16, "NUMINVENTARIO", "INVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Me.Label15, "NUMINVENTARIO", "INVENTARIO", "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Me.Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Me.Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' An emptied Fecha2 is reset to today, so the upper date bound is never left blank once the
    ''' user leaves the field.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Clearing the report currency restores the default one. Any other value recomputes the
    ''' decimals and reloads the rate for the date in Fecha2.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' On the first failed rule, shows a message, focuses the offending field and returns False.
    ''' Each range pair is compared only when both ends are filled. Then a report currency and a
    ''' rate are required, and the dates are compared only when both are set.
    ''' </summary>
    Function Validaciones() As Boolean
        ' The empty Then branch means the pair is compared only when both ends hold text.
        If Not (Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0) Then
        Else
            ' This is a string comparison, so the order is textual: "2" > "10" is True and that
            ' pair is rejected, while "10" to "9" passes.
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If Not (Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0) Then
        Else
            If Me.TextBox5.Text > Me.TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        If Not (Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0) Then
        Else
            If Me.TextBox9.Text > Me.TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox10.Focus()
                Return False
            End If
        End If
        If Me.TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            Me.TextBox19.Focus()
            Return False
        Else
            If Me.TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                Me.TxtMoneda1.Focus()
                Return False
            Else
                If Not (Me.Fecha1.FechaCadena = "") And Not (Me.Fecha2.FechaCadena = "") Then
                    ' The dates are compared as DateTime values through FechaDate, not as text.
                    If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                        Mensaje("La fecha desde debe ser Menor")
                        Me.Fecha2.Focus()
                        Return False
                    End If
                End If
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value stays inside its quoted SQL literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condiciones from scratch. For each range, two filled ends give a &gt;= and &lt;=
    ''' pair, one filled end gives just that bound, and two blanks add nothing. Example: branches
    ''' 001 to 005 give "AND S.NUMSUCURSAL &gt;= '001' AND S.NUMSUCURSAL &lt;= '005' ", followed by
    ''' the date, type and state clauses.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Not (TextBox1.Text.Length = 0) And Not (TextBox2.Text.Length = 0) Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + SinComillas(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + SinComillas(TextBox2.Text) + "' "
        End If
        If Not (TextBox1.Text.Length = 0) And TextBox2.Text.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + SinComillas(TextBox1.Text) + "'"
        End If
        If TextBox1.Text.Length = 0 And Not (TextBox2.Text.Length = 0) Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + SinComillas(TextBox2.Text) + "' "
        End If

        ' INVENTARIO '
        If Not (TextBox7.Text.Length = 0) And Not (TextBox8.Text.Length = 0) Then
            ' The inventory bounds are compared against I.NUMINVENTARIO using the text exactly as
            ' it appears in the box.
            condiciones = condiciones + "AND I.NUMINVENTARIO >= '" + SinComillas(TextBox7.Text) + "' AND I.NUMINVENTARIO <= '" + SinComillas(TextBox8.Text) + "' "
        End If

        If Not (TextBox7.Text.Length = 0) And TextBox8.Text.Length = 0 Then
            condiciones = condiciones + "AND I.NUMINVENTARIO >= '" + SinComillas(TextBox7.Text) + "'"
        End If
        If TextBox7.Text.Length = 0 And Not (TextBox8.Text.Length = 0) Then
            condiciones = condiciones + "AND I.NUMINVENTARIO <= '" + SinComillas(TextBox8.Text) + "' "
        End If
        If Not (TextBox5.Text.Length = 0) And Not (TextBox6.Text.Length = 0) Then
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + SinComillas(TextBox5.Text) + "' AND T.NUMTIPOCOMPRO <= '" + SinComillas(TextBox6.Text) + "' "
        End If
        If Not (TextBox5.Text.Length = 0) And TextBox6.Text.Length = 0 Then
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO >= '" + SinComillas(TextBox5.Text) + "'"
        End If
        If TextBox5.Text.Length = 0 And Not (TextBox6.Text.Length = 0) Then
            condiciones = condiciones + "AND T.NUMTIPOCOMPRO <= '" + SinComillas(TextBox6.Text) + "' "
        End If

        'MONEDA 
        If Not (TextBox9.Text.Length = 0) And Not (TextBox10.Text.Length = 0) Then
            condiciones = condiciones + "AND M.NUMMONEDA >= '" + SinComillas(TextBox9.Text) + "' AND M.NUMMONEDA <= '" + SinComillas(TextBox10.Text) + "' "
        End If
        If Not (TextBox9.Text.Length = 0) And TextBox10.Text.Length = 0 Then
            condiciones = condiciones + "AND M.NUMMONEDA >= '" + SinComillas(TextBox9.Text) + "'"
        End If
        If TextBox9.Text.Length = 0 And Not (TextBox10.Text.Length = 0) Then
            condiciones = condiciones + "AND M.NUMMONEDA <= '" + SinComillas(TextBox10.Text) + "' "
        End If
        'FECHA 
        If Not (Me.Fecha1.FechaCadena = "") And Not (Me.Fecha2.FechaCadena = "") Then
            ' The dates go in as FechaCadena text that the server casts to DATETIME; BETWEEN
            ' includes both ends.
            condiciones = condiciones + " AND I.FECHAINVENTARIO BETWEEN CAST('" + Me.Fecha1.FechaCadena + "' AS DATETIME ) AND CAST('" + Me.Fecha2.FechaCadena + "' AS DATETIME ) "
        End If
        If Not (Me.Fecha1.FechaCadena = "") And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones + " AND  I.FECHAINVENTARIO  >= CAST('" + Me.Fecha1.FechaCadena + "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Not (Me.Fecha2.FechaCadena = "") Then
            condiciones = condiciones + " AND I.FECHAINVENTARIO   <= CAST('" + Me.Fecha2.FechaCadena + "' AS DATETIME ) "
        End If

        ' TIPO Y ESTADO
        If RadioButton3.Checked = True Then
            condiciones = condiciones + " AND I.TIPOINVENTARIO = 0 "
        ElseIf RadioButton4.Checked = True Then
            condiciones = condiciones + " AND I.TIPOINVENTARIO = 1 "
        End If
        If RadioButton2.Checked = True Then
            condiciones = condiciones + " AND I.ESTADO = 1 "
        ElseIf RadioButton5.Checked = True Then
            condiciones = condiciones + " AND I.ESTADO = 0 "
        End If

    End Sub

    ''' <summary>
    ''' Opens a new maximized viewer on every call. The report is bound to the data from
    ''' informe.infControlCargaInventario, which receives the currency key, name, rate and decimals,
    ''' each range's text with its description label, the date strings, condiciones and the layout
    ''' flags.
    ''' </summary>
    Sub MostrarInforme()

        ' cantPag and cantLin are never assigned here, so they are passed with their default value
        ' of 0.
        Dim cantPag As Byte
        Dim cantLin As Byte
        Dim conTitulosEnCadaPagina As Byte
        ' The checkbox becomes 1 or 0 for the titles-on-every-page flag.
        If Me.FlatCheckBox1.Checked Then
            conTitulosEnCadaPagina = 1
        Else
            conTitulosEnCadaPagina = 0
        End If

        ' ver and reporte are reassigned on each call, so viewer windows opened earlier stay open
        ' on their own reports.
        ver = New VerInformes
        reporte = New Reportes.infControlCargaInventario
        reporte.SetDataSource(informe.infControlCargaInventario(Me.TextBox19.Tag, Me.Label12.Text, Me.TxtMoneda1.Text, canDecimales, TextBox1.Text, Me.Label18.Text, TextBox2.Text, Me.Label30.Text, TextBox5.Text, Me.Label20.Text, TextBox6.Text, Me.Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Me.Label22.Text, TextBox10.Text, Me.Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, 0, 0, 0, cantPag, conTitulosEnCadaPagina, cantLin))
        ' Hides the group tree panel of the Crystal Reports viewer.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    ''' <summary>
    ''' Loads the company's default currency from funcion.Predeterminado, passing PRIORIDAD, and
    ''' takes the first row. If there are no rows, Rows(0) throws, the empty Catch swallows the
    ''' error, and Finally shows the missing-currency message when TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.TextBox19.Tag = dt.Rows(0)("CODMONEDA")
            Me.TextBox19.Text = dt.Rows(0)("NUMMONEDA")
            Me.Label12.Text = dt.Rows(0)("DESMONEDA")
            ' DecimalMoneda runs before MonedaCotizacion, so TxtMonedaDecimales is already set
            ' when the rate is written.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If Me.TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the rate for the currency key in TextBox19.Tag on the date in Fecha2 and writes
    ''' COTIZACION1VENTA from the first row into TxtMoneda1. Any failure is swallowed; only the
    ''' check in Finally reports it.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Me.TxtMoneda1.TxtMonedaBase = "0"
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, Me.TextBox19.Tag, Me.Fecha2.FechaCadena).Tables("Table")
            Me.TxtMoneda1.TextoSQL(dt.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse is required here: comparing an empty string with 0 makes VB convert the
            ' string to a number, which throws. The emptiness test therefore has to short-circuit
            ' first.
            If Me.TxtMoneda1.Text = "" OrElse Me.TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Me.Fecha2.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. The rate box gets 0 or CANDECIMALESIMPORTE depending on
    ''' DecimalPrincipal for the company. canDecimales, which is passed to the report, follows the
    ''' DECIMALES column of the chosen currency.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact text "0" turns decimals off; every other value uses CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

End Class

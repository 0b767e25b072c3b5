' Builds a filter form for a vehicle revision report. The user can enter from/to codes for branch
' (TextBox1/TextBox2), transport type (TextBox5/TextBox6) and vehicle (TextBox4/TextBox3), and can
' choose all, pending or completed revisions. Mostrar then runs Validaciones, ArmarCondicion and
' infplanillarevision in that order, and the report opens in a new VerInformes window. Each code
' box filters keystrokes, moves focus around a ring of the six boxes, and opens an MdBuscador
' lookup on an asterisk. The window state and gradient colours are read from ElriVo.xml at Load
' and written back at Closing.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Drawing2D

Public Class PlanillaRevisiones
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the SQL condition text. ArmarCondicion rebuilds it on each Mostrar click and
    ''' infplanillarevision reads it, so it must be rebuilt before the report call.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Color1 and Color2 stay Nothing until a picker raises ColorChanged; _Closing writes whatever
    ''' they hold at that moment.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient with the new picker colours. Color1 and Color2 keep the
        ' colour names that _Closing writes back and Configuraciones reads with ColorDesdeNombre.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour over the
    ''' whole client area, and does not call the base painter. A zero-sized client area, as when
    ''' minimized, makes the LinearGradientBrush constructor throw; the empty Catch then skips
    ''' painting for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        Try
            pincel = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed only if its constructor succeeded, since pincel stays Nothing
            ' when it throws.
            If Not (pincel Is Nothing) Then pincel.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is stretched over the full ClientRectangle, so every size change needs a
        ' full repaint to rescale it.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the add element keyed by the form Name holds "1" for maximized; any other value means
    ''' normal. The keys Name+"Color1" and Name+"Color2" hold the gradient colour names. A missing
    ''' file, root or Usuario node throws, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As [Assembly]
        Ensamblado = [Assembly].GetExecutingAssembly
        Dim RutaEnsamblado As String = Ensamblado.Location
        Dim RutaArchivo As String = RutaEnsamblado
        RutaArchivo = Path.GetDirectoryName(RutaEnsamblado)
        ' The path is built by appending a backslash and the file name to the assembly's folder,
        ' so the file must sit beside the executable.
        Dim informacion As FileInfo = New FileInfo(RutaArchivo + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        doc.XmlResolver = Nothing
        doc.Load(informacion.FullName)
        Dim element As XmlNode
        Dim elemento As XmlNode
        element = doc("configuration")("Usuario")
        For Each elemento In element
            If elemento.Name = "add" Then
                ' Every add element must carry key and value attributes; GetNamedItem returns
                ' Nothing for a missing one, and reading .Value then throws.
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' For example, a value of "1" maximizes the form, while "0" or any other text
                    ' leaves it Normal.
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form Name plus a suffix; with a form Name of
                ' PlanillaRevisiones the key would be PlanillaRevisionesColor1.
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(elemento.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same keys back into ElriVo.xml. Only add elements already present are updated;
    ''' none are created. A minimized window is saved as "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As [Assembly]
        Ensamblado = [Assembly].GetExecutingAssembly
        Dim RutaEnsamblado As String = Ensamblado.Location
        Dim RutaArchivo As String = RutaEnsamblado
        RutaArchivo = Path.GetDirectoryName(RutaEnsamblado)
        Dim informacion As FileInfo = New FileInfo(RutaArchivo + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.XmlResolver = Nothing
        ' The file is loaded again rather than reused from Configuraciones, so only the matched
        ' values change and every other entry is saved as it stands on disk at closing.
        doc.Load(informacion.FullName)
        Dim element As XmlNode
        Dim elemento As XmlNode
        element = doc("configuration")("Usuario")
        For Each elemento In element
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file in place at the same path it was loaded from.
        doc.Save(informacion.FullName)
    End Sub

    ''' <summary>
    ''' Subscribed to the form's KeyPress by texto. Escape (27) closes the form, which runs _Closing
    ''' and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties the six code boxes and their six description labels, selects the Todas option and
    ''' puts the caret in the first box.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox3.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Label30.Text = ""
        Me.Label32.Text = ""
        Me.Label7.Text = ""
        Me.Label6.Text = ""
        RadioButton1.Checked = True
        ' The KeyPress handlers treat a nonzero Campo_clave_tablas after Buscar_Tabla as a chosen
        ' row. It is zeroed here so the cleared form starts without a pending result.
        MdBuscador.Campo_clave_tablas = 0
        Me.TextBox1.Focus()
    End Sub

    Sub texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label3.Text = "Desde Tipo de Transporte"
        Me.Label10.Text = "Hasta Tipo de Transporte"
        Me.Label5.Text = "Desde Vehiculo"
        Me.Label2.Text = "Hasta Vehiculo"
        GroupBox1.Text = "Revisiones"
        RadioButton1.Text = "Todas"
        RadioButton2.Text = "Revisiones Pendientes"
        RadioButton3.Text = "Revisiones Realizadas"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Each call adds one more subscription, so calling texto twice would run Salir twice per
        ' key. Load calls it once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours replace whatever the
    ''' designer set. Focus ends on Mostrar because it follows Limpiar's TextBox1.Focus.
    ''' </summary>
    Private Sub PlanillaRevisiones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Me.cmdMostrar.Focus()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena become 0 and are swallowed through e.Handled. Enter
    ''' (13), if allowed, moves focus on but is not marked handled. The asterisk lookup can only
    ''' fire when StringCadena contains "*", because otherwise it is zeroed first. The box order is
    ''' 1, 2, 5, 6, 4, 3 and back to 1.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' After the lookup, the chosen row comes back through MdBuscador's shared fields. The
            ' key goes to Tag, the number to Text and the description to the label.
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The asterisk itself is always discarded, whether or not a row was picked.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1_KeyPress for the "to" branch code; Enter moves on to TextBox5.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" transport type, looked up in TIPOTRANSPORTE; Enter moves to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Transporte", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" transport type; Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Transporte", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox6.Text = MdBuscador.Campo_numero_tablas
                Me.Label32.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" vehicle. The lookup passes SQL RTRIM expressions instead of bare
    ''' column names for the description and number.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VEHICULOS", "RTRIM(DESVEHICULO)", "CODVEHICULO", "RTRIM(NUMVEHICULO)", "Buscar Vehiculos", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox4.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" vehicle; Enter wraps back to TextBox1, closing the ring.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("VEHICULOS", "RTRIM(DESVEHICULO)", "CODVEHICULO", "RTRIM(NUMVEHICULO)", "Buscar Vehiculos", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                Me.Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the same ring as Enter, in both directions. Up from the first box wraps to
    ''' TextBox3, and e.Handled keeps the arrow from reaching the text box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            ' Down from TextBox1 goes to TextBox2, the next box in the ring.
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down ' se usa down en vez de enter porq enter ya se uso arriba para validad
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each Validated handler passes its box, its description label, the matching number column,
    ''' table and description column, and EmpCodigo to funcion.descripcion_rango. Whatever string
    ''' comes back goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The vehicle handlers pass DESVEHICULO as a plain column, not the RTRIM form used by the
        ' lookup.
        Mensaje(funcion.descripcion_rango(TextBox4, Label7, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks each pair only when both bounds are filled, and stops at the first pair where from is
    ''' greater than to. For vehicles the from box is TextBox4 and the to box is TextBox3.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And _
          TextBox2.Text.Trim.Length <> 0 Then
            ' The > operator compares strings, not numbers. "9" > "10" is true, so 9 to 10 is
            ' rejected while 09 to 10 passes. Emptiness is tested on trimmed text, but the
            ' comparison uses the untrimmed text.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And _
           TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox4.Text.Trim.Length <> 0 And _
          TextBox3.Text.Trim.Length <> 0 Then
            If TextBox4.Text > TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Appends one clause per filled bound, and an empty pair adds nothing. With TextBox1 = "3" and
    ''' TextBox2 empty, the result is "AND S.NUMSUCURSAL &gt;= '3'". Every clause starts with AND,
    ''' so the string is only valid when appended after some other condition.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox1.Text.Length <> 0 And _
            TextBox2.Text.Length <> 0 Then
            ' Single quotes are doubled before embedding, so O'Brien becomes O''Brien inside the
            ' SQL literal.
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Length <> 0 And _
           TextBox2.Text.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Replace("'", "''") + "'"
        End If
        If TextBox1.Text.Length = 0 And _
          TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Replace("'", "''") + "' "
        End If

        ' Vehicle bounds read TextBox4 as the lower limit and TextBox3 as the upper limit,
        ' matching the order in Validaciones.
        If TextBox4.Text.Length <> 0 And _
        TextBox3.Text.Length <> 0 Then
            condiciones = condiciones + "AND V.NUMVEHICULO >= '" + TextBox4.Text.Replace("'", "''") + "' AND V.NUMVEHICULO <= '" + TextBox3.Text.Replace("'", "''") + "' "
        End If
        If TextBox4.Text.Length <> 0 And _
           TextBox3.Text.Length = 0 Then
            condiciones = condiciones + "AND V.NUMVEHICULO >= '" + TextBox4.Text.Replace("'", "''") + "'"
        End If
        If TextBox4.Text.Length = 0 And _
          TextBox3.Text.Length <> 0 Then
            condiciones = condiciones + "AND V.NUMVEHICULO <= '" + TextBox3.Text.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Length <> 0 And _
        TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND T.NUMTRANSPORTE >= '" + TextBox5.Text.Replace("'", "''") + "' AND T.NUMTRANSPORTE <= '" + TextBox6.Text.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Length <> 0 And _
           TextBox6.Text.Length = 0 Then
            condiciones = condiciones + "AND T.NUMTRANSPORTE >= '" + TextBox5.Text.Replace("'", "''") + "'"
        End If
        If TextBox5.Text.Length = 0 And _
          TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND T.NUMTRANSPORTE <= '" + TextBox6.Text.Replace("'", "''") + "' "
        End If
    End Sub
    ''' <summary>
    ''' The Else branch covers RadioButton3, and also the case where none is checked. The chosen
    ''' caption becomes the tipo text sent with the data.
    ''' </summary>
    Sub infplanillarevision()
        Dim tipo As String = " "
        If RadioButton1.Checked = True Then
            tipo = "Todas"
        ElseIf RadioButton2.Checked = True Then
            tipo = "Revisiones Pendientes"
        Else
            tipo = "Revisiones Realizadas"
        End If

        ' A new viewer and report object are created on every call, so each Mostrar click opens
        ' another maximized window.
        Ver = New VerInformes
        reporte = New Reportes.infplanillarevisiones
        ' Branch and transport bounds are sent as their description labels, filled by lookup or
        ' Validated. Vehicle bounds are sent as the raw codes typed in the boxes.
        reporte.SetDataSource(informe.infplanillarevision(Me.Label18.Text, Me.Label30.Text, Me.Label20.Text, Me.Label32.Text, Me.TextBox4.Text, Me.TextBox3.Text, condiciones, tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs only after validation passes, and must run before
        ' infplanillarevision, which reads condiciones.
        If Validaciones() = True Then
            ArmarCondicion()
            infplanillarevision()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

End Class

' A Windows Forms dialog gathers range filters for branch, product barcode, family, line, rubro
' and movement dates, then opens the result as a Crystal report in a separate viewer window. On
' load it wires events, clears the fields, sets captions and restores window state and gradient
' colours from ElriVo.xml; on closing it writes them back. Enter moves focus down the fields
' 1→2→3→4→7→8→9→10→11→12→Fecha1→Fecha2→cmdMostrar, '*' opens a lookup, and leaving a box fills its
' description label. Mostrar must run Validaciones, ArmarCondicion and ArmarOrden before l,
' because l reads the condiciones, orden and tipo fields those steps fill.
Option Strict Off
Option Explicit On 
Imports CrystalDecisions.Shared
Public Class FichaArticulo

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the picker
    ''' colours that have just changed.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color1 and Color2 change only here, and _Closing writes these strings rather than
        ' reading the pickers. The text is Color.Name and is read back with ColorDesdeNombre.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the full client area; the base
    ''' method is not called, so the plain back colour is never painted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws ArgumentException when the rectangle has zero width or
            ' height, as when the form is minimised; the empty Catch swallows that and nothing is
            ' drawn.
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                    BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch : Finally
            ' If the brush constructor threw, lgBrush was never assigned, so this check keeps
            ' Dispose from being called on Nothing.
            If Not IsNothing(lgBrush) Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so after a resize the whole form must be
    ''' repainted; otherwise only newly exposed strips would be redrawn and the colours would not
    ''' line up.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario,
    ''' the add entry whose key is the form name gives the window state ("1" means maximized,
    ''' anything else normal). The keys with a Color1 or Color2 suffix give the two gradient
    ''' colours by name.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up in the folder of the assembly that contains this form,
        ' not in the current working directory.
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = asm.Location
        Dim path1 As String = path
        path1 = System.IO.Path.GetDirectoryName(path)
        Dim finfo As New System.IO.FileInfo(path1 & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument
        ' Load throws if the file is missing or is not well-formed XML, and nothing in this method
        ' catches it.
        document.Load(finfo.FullName)
        Dim nodo As Xml.XmlNode
        ' The chained indexers take the first configuration element and its first Usuario child;
        ' the Name test below skips any child that is not an add element, such as comments.
        For Each nodo In document("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Every add entry is tested against three keys built from the form's Name; if Name
                ' were "F", the keys "F", "FColor1" and "FColor2" would control the window state,
                ' the top-left colour and the bottom-right colour.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Both stay Nothing until a picker raises ColorChanged, and _Closing writes them whether or
    ''' not that has happened.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Reloads the file from disk instead of reusing the document read by Configuraciones, so only
    ''' the values of matching add entries change and every other entry is written back as read;
    ''' keys that are absent are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = asm.Location
        Dim path1 As String = path
        path1 = System.IO.Path.GetDirectoryName(path)
        Dim finfo As New System.IO.FileInfo(path1 & "\ElriVo.xml")
        Dim document As New Xml.XmlDocument
        document.Load(finfo.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In document("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1"; Minimized and Normal both become "0", so
                    ' the next Configuraciones opens the form in Normal state.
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
        ' Overwrites the same file; an error here, such as a read-only folder, propagates out of
        ' the Closing handler.
        document.Save(finfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by texto through AddHandler rather than Handles; character
    ''' 27 is Esc.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Puts the dialog back to its starting state: every code box and description label is blanked,
    ''' alphabetical order and the title-on-all-pages option are selected, both dates become today,
    ''' and focus returns to the first box.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ' ResetText is followed by assigning today's short date string, so after clearing, both
        ' dates hold the current date in the current culture's format rather than being empty.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        RadioButton1.Checked = True
        FlatCheckBox1.Checked = True
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clears the shared lookup result that the '*' handlers compare with "0", so a selection
        ' made before clearing is not treated as a new one.
        Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The captions for three of the range pairs are built from PRODUCTO1, PRODUCTO2 and PRODUCTO3,
    ''' the same values l passes to the report, so the form and the report use matching names.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal*"
        Label3.Text = "Hasta Sucursal*"
        Label2.Text = "Desde Producto*"
        Label9.Text = "Hasta Producto*"
        Label4.Text = "Desde " & PRODUCTO1 & "*"
        Label12.Text = "Hasta " & PRODUCTO1 & "*"
        Label5.Text = "Desde " & PRODUCTO2 & "*"
        Label13.Text = "Hasta " & PRODUCTO2 & "*"
        Label26.Text = "Desde " & PRODUCTO3 & "*"
        Label14.Text = "Hasta " & PRODUCTO3 & "*"
        Label8.Text = "Desde Fecha Mov.*"
        Label15.Text = "Hasta Fecha Mov.*"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Each call adds another Salir handler, so texto is meant to run once; Load is the only
        ' caller in this class.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours take effect after Limpiar
    ''' and texto have set their defaults.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
    End Sub
    ''' <summary>
    ''' Each code box follows this pattern: Enter (13) moves to the next field, '*' (42) calls
    ''' Buscar_Tabla with a table, its description, code and number columns and a title, and the
    ''' result comes back in the shared Campo_* values.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox2.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means no row was picked, and the box and label are left as they were;
            ' with Option Strict Off the comparison works whether the shared value holds a number
            ' or text.
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        ' Character 0 is swallowed so it never reaches the text.
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox3.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox4.Focus()
        If Key = 42 Then
            ' Product boxes take the CODIGOBARRA column as their number, the same column that
            ' ArmarCondicion filters on and that the Validated handlers use for the description.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox7.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox8.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox9.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox10.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox11.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox12.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Fecha1.Focus()
        If Key = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Date fields have no lookup; Enter only moves focus.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Fecha2.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Focus goes to cmdMostrar, so a further Enter clicks the button and runs the report.
        If Key = 13 Then cmdMostrar.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down walk the same order as Enter, but as a ring: Up from TextBox1 goes to Fecha2 and
    ''' Down from Fecha2 goes to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' The order matters: ArmarCondicion and ArmarOrden overwrite the condiciones, orden and tipo
    ''' fields that l reads, so calling l without them would reuse the previous run's values or the
    ''' initial "" and 0.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If (Validaciones() = True) Then
            Call ArmarCondicion()
            Call ArmarOrden()
            Call l()
        End If
    End Sub
    ''' <summary>
    ''' Each fragment starts with "AND " and ends with a space, so fragments chain in any order and
    ''' the string must follow an existing condition; it is empty when every code box is blank.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    ''' <summary>
    ''' orden is always reset to an empty string; only tipo records the choice, 0 when RadioButton1
    ''' (alphabetical) is checked and 1 otherwise.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked = True Then
            tipo = 0
        Else : tipo = 1
        End If
    End Sub
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Public Sub l()
        Dim todos_page As Byte
        If FlatCheckBox1.Checked = True Then
            todos_page = 1
        Else : todos_page = 0
        End If
        ' A new VerInformes is created on each call and shown without blocking, so every Mostrar
        ' opens another viewer while this dialog stays usable.
        Ver = New VerInformes
        reporte = New Reportes.infFichaArticulo
        reporte.SetDataSource(informe.InfFichaArticulo(moneda_informe, TextBox1.Text, Label6.Text, TextBox2.Text, Label7.Text, TextBox3.Text, Label10.Text, TextBox4.Text, _
        Label11.Text, TextBox7.Text, Label19.Text, TextBox8.Text, Label20.Text, TextBox9.Text, Label21.Text, TextBox10.Text, Label22.Text, _
        TextBox11.Text, Label25.Text, TextBox12.Text, Label27.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, PRODUCTO1, PRODUCTO2, PRODUCTO3, tipo, todos_page, condiciones, orden))
        ' Hides the Crystal viewer's group tree panel so the report takes the full window.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Prepares text for use inside a single-quoted SQL literal by trimming it and doubling each
    ''' quote; for example, " 0'5 " becomes 0''5.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim().Replace("'", "''")
    End Function
    ''' <summary>
    ''' Each pair of boxes gives one of four cases: both filled adds an inclusive &gt;= and &lt;=
    ''' pair, only desde adds &gt;=, only hasta adds &lt;=, neither adds nothing. For example,
    ''' TextBox1 "3" with TextBox2 blank gives "AND S.NUMSUCURSAL &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' Blankness is judged on trimmed text, matching the trimming in TextoSql, so a box holding
        ' only spaces sets no limit.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The aliases S, P, F, L and R must exist in whatever query receives condiciones; the
            ' dates are not part of this string and reach the report as separate arguments.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Checks the pairs in the order branch, family, line, product, rubro, then dates; at the first
    ''' pair whose desde exceeds its hasta it shows a message, moves focus to the hasta control and
    ''' returns False. A pair with a blank side is never checked.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The boxes are compared as strings, so desde "9" with hasta "10" is rejected, while
            ' desde "10" with hasta "9" passes.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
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
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Dates are compared through FechaDate only when both FechaCadena values are non-empty;
        ' equal dates pass.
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
    ''' On leaving each code box, funcion.descripcion_rango gets the box, its description label, the
    ''' number column, table, description column and EmpCodigo, and Mensaje shows its returned text
    ''' through WinPopup1. The same label is filled by the '*' lookup and is sent to the report by
    ''' l.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), WinPopup1)
    End Sub
    ''' <summary>
    ''' Each date control supplies its own message text, which is shown without a popup target.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Written only by ArmarOrden and read by l; as a class field it is shared by both methods
    ''' wherever it is declared.
    ''' </summary>
    Dim tipo As Byte
End Class

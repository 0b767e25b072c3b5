' Builds a filtered price-list report from paired desde/hasta boxes for sucursal, producto,
' FAMILIA, LINEA, RUBRO, tipo de cliente and moneda, and keeps window state and gradient colours
' between sessions. On load the form sets its captions, clears the boxes and then applies the
' ElriVo.xml settings; on close it writes the same keys back. Each box filters typed characters
' and opens a Buscar_Tabla lookup on '*'. A lookup puts the row's key in Tag, its number in Text
' and its description in the paired label, while Enter and the arrow keys move through a fixed
' focus order. Mostrar validates the ranges, turns them into the condicion, orden and tipo fields,
' and passes those with the label descriptions to informe.InfListaPrecio, whose result feeds a
' Crystal report shown in a maximized VerInformes window.
Imports System.IO
Imports System.Xml

''' <summary>
''' The form's state is plain fields: range text lives in the boxes, and the query pieces in
''' condicion, orden and tipo are rebuilt on every Mostrar click before the report reads them.
''' </summary>
Public Class ListaPrecios
    ''' <summary>
    ''' Instance that supplies descripcion_rango, which every Validated handler below calls with its
    ''' own box, label, table and columns.
    ''' </summary>
    Dim Funcion As New Funcion.Funcion
    Dim i As Integer
    ''' <summary>
    ''' condicion and orden are filled by ArmarCondicion and ArmarOrden and read only by
    ''' infListaPrecio. They keep the previous click's values until the next Mostrar click rebuilds
    ''' them.
    ''' </summary>
    Dim condicion, orden As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Set by ArmarOrden from the radio buttons (0 when RadioButton1, captioned alphabetical, is
    ''' checked, otherwise 1) and passed to InfListaPrecio next to orden.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Repaints so the gradient shows the new pick at once, then stores each picker's Color.Name
    ''' text for _Closing to save. A known colour gives its name (for example "Red"), and a custom
    ''' colour gives its ARGB hex text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Color1 and Color2 are written only by ColorChanged and read only by _Closing, which copies
    ''' them into the Color1 and Color2 keys of ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default solid background, so every control sits on the gradient.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MyBrush As System.Drawing.Brush = Nothing

        ' The empty Catch lets a paint pass be skipped instead of failing. LinearGradientBrush
        ' throws for a rectangle with zero width or height, which happens when the client area
        ' shrinks to nothing.
        Try
            ' ForwardDiagonal runs the blend from the upper-left corner toward the lower-right,
            ' which is the order the two picker names describe.
            MyBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(MyBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The Finally block disposes the brush whether or not FillRectangle succeeded. The
            ' Nothing check covers the case where the constructor itself threw and no brush
            ' exists.
            If Not MyBrush Is Nothing Then
                MyBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A resize changes the rectangle the gradient is stretched over, so the whole form has to
    ''' repaint and not just the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario, the
    ''' entry keyed by the form name sets the window state, and the keys with the Color1 and Color2
    ''' suffixes set the picker colours. Keys that are missing leave the designer defaults. A
    ''' missing file or element throws from Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim pathExe As String
        pathExe = System.Reflection.Assembly.GetExecutingAssembly().Location
        pathExe = Path.GetDirectoryName(pathExe)

        ' The file is found next to the running assembly, not in the current working directory, so
        ' it is the same file whichever folder the program is started from.
        Dim confArchivo As FileInfo = New FileInfo(pathExe + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        Dim node As XmlNode

        doc.Load(confArchivo.FullName)
        ' Every child of Usuario is visited, and each add node is checked against all three keys
        ' on its own, so one pass picks up the window state and both colours in whatever order
        ' they appear.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes. Any other value, including "0" or an
                    ' empty string, gives a Normal window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' The value is read with ColorDesdeNombre to match the Color.Name text that
                    ' _Closing saves. Both ends must keep using the name form.
                    Me.TopLeftColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and the last picked colours into the same ElriVo.xml entries
    ''' that Configuraciones reads. If the file or its Usuario element is missing, the exception
    ''' surfaces from the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim pathExe As String
        pathExe = System.Reflection.Assembly.GetExecutingAssembly().Location
        pathExe = Path.GetDirectoryName(pathExe)

        Dim confArchivo As FileInfo = New FileInfo(pathExe + "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        Dim node As XmlNode
        doc.Load(confArchivo.FullName)
        ' Only add entries that already exist are rewritten, and no nodes are created. A key
        ' missing from the file is never saved and stays at the designer default on the next load.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window is not Maximized, so it is saved as "0" and reopens
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 are only set when a picker raises ColorChanged, so these
                    ' keys take whatever those fields hold at closing time.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back, so entries for other forms under Usuario are written
        ' out unchanged next to this form's updated values.
        doc.Save(confArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when the typed character is Escape (ASCII 27). Texto attaches it to the
    ''' form's own KeyPress, which in Windows Forms reaches the form before the focused control only
    ''' when KeyPreview is on.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every range to empty, both for the Limpiar button and as the first state after load.
    ''' Tag is not reset here, so a key stored by an earlier lookup stays in Tag even though Text is
    ''' empty; only Text is read when the query is built.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""

        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""

        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""

        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""

        TextBox15.Text = ""
        TextBox16.Text = ""
        Label30.Text = ""
        Label32.Text = ""

        TextBox17.Text = ""
        TextBox18.Text = ""
        Label34.Text = ""
        Label36.Text = ""

        TextBox19.Text = ""
        TextBox20.Text = ""
        Label38.Text = ""
        Label40.Text = ""

        ' cargarcombobox clears the list before adding items, so calling Limpiar many times never
        ' piles up duplicate entries. Index 0 is "CODIGO", the default sort, and the empty Catch
        ' lets the remaining defaults apply even if that setup fails.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception

        End Try

        ' Defaults: the title repeats on every page (Dtitulo 1) and RadioButton1 gives tipo 0.
        ' Focus returns to the first sucursal box, where the Enter chain begins.
        FlatCheckBox1.Checked = True
        RadioButton1.Checked = True
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets every caption and tooltip in code, and hooks Salir to the form's KeyPress. Because
    ''' _Load calls it only once, the handler is attached only once.
    ''' </summary>
    Private Sub Texto()
        'LABEL
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"

        Label33.Text = "Desde Producto"
        Label35.Text = "Hasta Producto"

        ' The FAMILIA, LINEA and RUBRO ranges are captioned with PRODUCTO1, PRODUCTO2 and
        ' PRODUCTO3, the same values used in the lookup titles and passed to the report.
        Label5.Text = "Desde " + PRODUCTO1
        Label7.Text = "Hasta " + PRODUCTO1

        Label9.Text = "Desde " + PRODUCTO2
        Label11.Text = "Hasta " + PRODUCTO2

        Label13.Text = "Desde " + PRODUCTO3
        Label15.Text = "Hasta " + PRODUCTO3

        Label37.Text = "Desde Tipo Cliente"
        Label39.Text = "Hasta Tipo Cliente"

        Label29.Text = "Desde Moneda"
        Label31.Text = "Hasta Moneda"


        Label45.Text = "Orden"

        FlatCheckBox1.Text = "Título en Todas las Páginas"

        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        'TOOLTIP
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        'EVENTO
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: captions first, then Limpiar fills the combo and sets defaults, then
    ''' AsignarEventos(Me), and Configuraciones last. Running it last lets the saved window state
    ''' and colours override what the designer and Limpiar set.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'TRANSLATE
        Texto()
        Limpiar()
        'EVENTOS
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Validaciones must pass before anything else runs. ArmarCondicion and ArmarOrden must both
    ''' run before infListaPrecio because it reads condicion, orden and tipo from the fields they
    ''' fill.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            infListaPrecio()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#Region "KEYPRESS"
    ''' <summary>
    ''' Every KeyPress handler below follows this pattern; only the lookup table, the target box and
    ''' the next box differ.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena, and such characters are
        ' swallowed. Enter (13) and '*' pass through this same filter, so they only act if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        ' 42 is '*', which opens the lookup instead of typing the character.
        If KeyAscii = 42 Then

            ' Buscar_Tabla reports its choice through the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas values, which are read right after
            ' it returns.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means no row was chosen, so the box, its Tag and its label keep their
            ' previous contents.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii makes the check below mark the event handled, so the '*' itself
            ' never lands in the box.
            KeyAscii = 0
        End If
        ' Handled = True stops the TextBox from inserting the character. This covers both filtered
        ' characters and the lookup key.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' After the sucursal range, Enter moves to the producto range (TextBox17), not to
                ' TextBox3. The Enter order follows the form's layout, not the control numbering.
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' FAMILIA lookups are titled with PRODUCTO1, matching the label captions set in Texto.
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' LINEA lookup, titled with PRODUCTO2.
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' RUBRO lookup, titled with PRODUCTO3.
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last RUBRO box continues to the tipo de cliente range
                ' (TextBox19).
                TextBox19.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' Moneda lookups fill the range that ArmarCondicion compares against M.NUMMONEDA.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last moneda box ends the chain on the Mostrar button instead of
                ' wrapping, so a second Enter runs the report.
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' For PRODUCTOS the number column is CODIGOBARRA, so Text receives the product's
            ' CODIGOBARRA value. That is the column that ArmarCondicion and TextBox17_Validated
            ' use for this range.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last producto box goes on to the FAMILIA range (TextBox3).
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' Tipo de cliente lookups fill the range that ArmarCondicion compares against
            ' T.NUMTIPOCLIENTE.
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last tipo de cliente box moves to the moneda range (TextBox15).
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label40.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
#Region "KEYDOWN"
    ''' <summary>
    ''' Up and Down walk one ring through the boxes: 1, 2, 17, 18, 3, 4, 5, 6, 7, 8, 19, 20, 15, 16
    ''' and back to 1. It is the same order as Enter, except that Down from TextBox16 wraps to the
    ''' start instead of going to Mostrar.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the first box wraps to the last moneda box, closing the ring.
                TextBox16.Focus()
                ' Handled = True keeps the arrow from also being processed by the TextBox after
                ' focus has moved.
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
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last box wraps to TextBox1, unlike Enter, which moves to the
                ' Mostrar button.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox20.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region
#Region "EVENTOS VALIDATED"
    ''' <summary>
    ''' When focus leaves a box, descripcion_rango gets the box, its description label, the number
    ''' column, the table, the description column and EmpCodigo. The text it returns is shown
    ''' through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(Funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(Funcion.descripcion_rango(TextBox15, Label30, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(Funcion.descripcion_rango(TextBox16, Label32, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Both producto boxes are checked against CODIGOBARRA, the same column the lookup and
        ' ArmarCondicion use.
        Mensaje(Funcion.descripcion_rango(TextBox17, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(Funcion.descripcion_rango(TextBox18, Label36, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(Funcion.descripcion_rango(TextBox19, Label38, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Mensaje(Funcion.descripcion_rango(TextBox20, Label40, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
#End Region
#Region "VALIDACIONES"
    ''' <summary>
    ''' Checks each desde/hasta pair in turn and stops at the first inverted one, reporting it and
    ''' moving focus to its hasta box. A pair with either side empty is not compared, because a
    ''' one-sided range is valid.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The comparison is between strings, not numbers. With desde "9" and hasta "10", "10"
            ' sorts before "9" as text, so the pair is rejected. This is the same text ordering
            ' the quoted values in ArmarCondicion are compared with.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox16.Focus()
                Return False
            End If
        End If

        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            If TextBox18.Text < TextBox17.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox18.Focus()
                Return False
            End If
        End If

        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length <> 0 Then
            If TextBox20.Text < TextBox19.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox20.Focus()
                Return False
            End If
        End If

        ' Reached only when every filled pair is in order, including when all boxes are empty.
        Return True

    End Function
#End Region
#Region "QUERY"
    ''' <summary>
    ''' Builds the extra ORDER BY item and sets tipo. Each orden value starts with ", " so it can
    ''' follow a column already in the list. If nothing is selected in the combo, orden stays empty
    ''' and only tipo changes.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked Then
            ' SelectedItem is compared with the literal strings that cargarcombobox adds, so those
            ' texts must stay identical here and there.
            Select Case FlatComboBox3.SelectedItem
                Case Is = "CODIGO"
                    orden = ", CODIGO"
                Case Is = "DESCRIPCION"
                    orden = ", DESCRIPCION"
            End Select
            tipo = 0
        Else
            Select Case FlatComboBox3.SelectedItem
                Case Is = "CODIGO"
                    ' In numeric mode CODIGO sorts by ORDENCODIGO instead of CODIGO. DESCRIPCION
                    ' is the same in both modes, so for it only tipo tells the two modes apart.
                    orden = ", ORDENCODIGO"
                Case Is = "DESCRIPCION"
                    orden = ", DESCRIPCION"
            End Select
            tipo = 1
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the typed text stays inside the quoted SQL literal it is
    ''' placed in. For example, 1'2 becomes 1''2, which the literal reads back as 1'2.
    ''' </summary>
    Private Function SinComillas(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion as a chain of predicates that each start with AND. Every box pair adds one
    ''' of three fragments: both bounds, only the lower bound, or only the upper bound. Both empty
    ''' adds nothing, so an untouched form leaves condicion empty. The aliases S, F, L, R, M, P and
    ''' T must match the query that InfListaPrecio builds.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' For example, TextBox1 "3" with TextBox2 empty skips this branch and the next one adds
        ' AND S.NUMSUCURSAL >= '3'. TextBox1 "3" with TextBox2 "7" adds both bounds here.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + SinComillas(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + SinComillas(TextBox2.Text) + "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + SinComillas(TextBox1.Text) + "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" + SinComillas(TextBox2.Text) + "' "
        End If

        ' FAMILIA range, filtered on the number column that Buscar_Tabla returns into Text.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" + SinComillas(TextBox3.Text) + "' AND F.NUMFAMILIA <= '" + SinComillas(TextBox4.Text) + "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND F.NUMFAMILIA >= '" + SinComillas(TextBox3.Text) + "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND F.NUMFAMILIA <= '" + SinComillas(TextBox4.Text) + "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" + SinComillas(TextBox5.Text) + "' AND L.NUMLINEA <= '" + SinComillas(TextBox6.Text) + "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND L.NUMLINEA >= '" + SinComillas(TextBox5.Text) + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND L.NUMLINEA <= '" + SinComillas(TextBox6.Text) + "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" + SinComillas(TextBox7.Text) + "' AND R.NUMRUBRO <= '" + SinComillas(TextBox8.Text) + "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND R.NUMRUBRO >= '" + SinComillas(TextBox7.Text) + "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND R.NUMRUBRO <= '" + SinComillas(TextBox8.Text) + "' "
        End If

        ' Moneda range on M.NUMMONEDA.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND M.NUMMONEDA >= '" + SinComillas(TextBox15.Text) + "' AND M.NUMMONEDA <= '" + SinComillas(TextBox16.Text) + "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion + "AND M.NUMMONEDA >= '" + SinComillas(TextBox15.Text) + "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND M.NUMMONEDA <= '" + SinComillas(TextBox16.Text) + "' "
        End If

        ' The producto range is filtered on CODIGOBARRA, since that is what the product boxes hold
        ' after a lookup.
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" + SinComillas(TextBox17.Text) + "' AND P.CODIGOBARRA <= '" + SinComillas(TextBox18.Text) + "' "
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" + SinComillas(TextBox17.Text) + "'"
        End If
        If TextBox17.Text.Length = 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA <= '" + SinComillas(TextBox18.Text) + "' "
        End If

        ' Tipo de cliente range on T.NUMTIPOCLIENTE.
        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length <> 0 Then
            condicion = condicion + "AND T.NUMTIPOCLIENTE >= '" + SinComillas(TextBox19.Text) + "' AND T.NUMTIPOCLIENTE <= '" + SinComillas(TextBox20.Text) + "' "
        End If
        If TextBox19.Text.Length <> 0 And TextBox20.Text.Length = 0 Then
            condicion = condicion + "AND T.NUMTIPOCLIENTE >= '" + SinComillas(TextBox19.Text) + "'"
        End If
        If TextBox19.Text.Length = 0 And TextBox20.Text.Length <> 0 Then
            condicion = condicion + "AND T.NUMTIPOCLIENTE <= '" + SinComillas(TextBox20.Text) + "' "
        End If

    End Sub

    ''' <summary>
    ''' Gets the report data from informe.InfListaPrecio and shows it in a new maximized VerInformes
    ''' window. Each click opens another viewer window instead of reusing the previous one.
    ''' </summary>
    Private Sub infListaPrecio()
        Dim Dtitulo As Byte
        ' The "title on every page" check is passed as a Byte, 1 or 0.
        If FlatCheckBox1.Checked Then
            Dtitulo = 1
        Else
            Dtitulo = 0
        End If

        Ver = New VerInformes
        reporte = New Reportes.infListaPrecios
        ' The arguments are positional. The label descriptions come in pairs in the order
        ' sucursal, producto, FAMILIA, LINEA, RUBRO, tipo de cliente, moneda, which is not the
        ' control-number order. They are followed by the three PRODUCTO captions, the title flag,
        ' tipo, condicion, orden and canDecimales.
        reporte.SetDataSource(informe.InfListaPrecio(Label2.Text, Label4.Text, Label34.Text, Label36.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label38.Text, Label40.Text, Label30.Text, Label32.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, Dtitulo, tipo, condicion, orden, canDecimales))

        ' Hides the viewer's group tree panel so the report page uses the full window width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
#End Region
    ''' <summary>
    ''' Fills the sort combo with the two texts that ArmarOrden matches on. Clearing first keeps it
    ''' at exactly two items however many times Limpiar runs.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
    End Sub
End Class

' Collects optional from/to ranges of branch, work order number (ORDENTRABAJOTALLER) and vehicle
' plus a date range, turns them into an SQL condition string and opens one of two Crystal reports
' in a VerInformes viewer. Load runs AsignarEventos, Limpiar, Texto and Configuraciones in that
' order, so captions and defaults are in place before window state and gradient colours are
' restored from ElriVo.xml. Closing writes the same values back to that file. Each range box
' filters keystrokes against StringCadena, moves focus on Enter and the arrow keys, and on '*'
' calls Buscar_Tabla and copies the shared Campo_* results into the box. cmdMostrar runs
' Validaciones first; only when it passes does ArmarCondicion fill condicion, which
' infOrdenTrabajoCliente then hands to informe.infOrdenTrabajoCliente.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>
''' The form background is a diagonal gradient between the TopLeftColor and BottomRightColor
''' pickers, repainted on colour changes and resizes.
''' </summary>
Public Class RangoOrdenTrabajoCliente
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion, emptied by Limpiar, and read by
    ''' infOrdenTrabajoCliente; it only reflects the boxes as they were at the last cmdMostrar click
    ''' that passed validation.
    ''' </summary>
    Private condicion As String

    ''' <summary>
    ''' These hold colour names (Color.Name) that are written to ElriVo.xml on close.
    ''' </summary>
    Private Color1, Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shared by both colour pickers. The names are captured here because _Closing writes Color1
    ''' and Color2, not the pickers' current colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh forces OnPaintBackground to rebuild the gradient with the new colour straight
        ' away.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim mBrush As Brush
        Try
            ' The brush spans ClientRectangle and runs from the top-left colour to the
            ' bottom-right colour. With a zero-width or zero-height client area, for example while
            ' minimized, the LinearGradientBrush constructor throws, and the empty Catch skips
            ' painting for that pass.
            mBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(mBrush, ClientRectangle)
        Catch
        Finally
            ' mBrush stays Nothing if the constructor threw, so the check keeps Dispose from being
            ' called on Nothing.
            If Not mBrush Is Nothing Then
                mBrush.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize


        ' The brush is sized from ClientRectangle, so without a full repaint after a resize the
        ' old gradient would stay stretched over the previous size.
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It looks for "add" entries
    ''' under configuration/Usuario keyed by the form name: value "1" means maximized, and the keys
    ''' with suffixes Color1 and Color2 hold colour names.
    ''' </summary>
    Private Sub Configuraciones()
        ' The file is looked up next to the executing assembly, not in the working directory.
        ' XmlDocument.Load throws if it is absent, and the loop below throws if the configuration
        ' or Usuario element is missing, because the indexer then returns Nothing.
        Dim nav As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sArchivo As String = nav.Location
        Dim ru As String = sArchivo
        ru = System.IO.Path.GetDirectoryName(sArchivo)
        Dim stream As System.IO.FileInfo = New System.IO.FileInfo(ru & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        ' With no resolver, the document cannot pull in external resources such as a DTD while
        ' loading.
        doc.XmlResolver = Nothing
        doc.Load((stream.FullName))
        Dim nodo As Xml.XmlNode
        ' Every "add" child is checked against three keys derived from Me.Name. For example, a
        ' form named RangoOrdenTrabajoCliente matches "RangoOrdenTrabajoCliente",
        ' "RangoOrdenTrabajoClienteColor1" and "RangoOrdenTrabajoClienteColor2". An "add" node
        ' without a key or value attribute makes GetNamedItem return Nothing and the .Value access
        ' throw.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact string "1" maximizes; any other value, including "0" or an
                    ' empty string, gives a normal window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' The stored text is a Color.Name as written by _Closing and is turned back
                    ' into a colour by ColorDesdeNombre.
                    TopLeftColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones with the same file, path and key matching. Only "add" entries that
    ''' already exist are updated; no node is created for a missing key, so a setting absent from
    ''' the file is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim nav As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sArchivo As String = nav.Location
        Dim ru As String = sArchivo
        ru = System.IO.Path.GetDirectoryName(sArchivo)
        Dim stream As System.IO.FileInfo = New System.IO.FileInfo(ru & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load((stream.FullName))
        Dim nodo As Xml.XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, including Minimized, is stored as "0", which
                    ' Configuraciones restores as Normal.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last captured, as a colour name
                    ' such as "Red" or, for a colour with no known name, its ARGB hex text.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is rewritten, so other users' or forms' entries in the Usuario
        ' section are kept as loaded.
        doc.Save((stream.FullName))
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than by Handles. Character 27 is Escape,
    ''' which closes the form and so triggers _Closing and its save.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Restores report defaults: all ranges and descriptions empty, entry date selected, detailed
    ''' report, title on every page, both dates today and focus on the first box. Tag values set by
    ''' earlier lookups are not cleared here.
    ''' </summary>
    Private Sub Limpiar()

        condicion = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""

        ' ResetText clears the date controls before today's date is written into them.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Label2.Text = ""
        Label4.Text = ""
        Label12.Text = ""
        Label14.Text = ""

        RadioButton1.Checked = True
        CheckBox1.Checked = True

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        FlatCheckBox1.Checked = True
        TextBox1.Focus()

    End Sub
    Private Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label9.Text = "Desde Número"
        Label10.Text = "Hasta Número"
        Label11.Text = "Desde Vehiculo"
        Label13.Text = "Hasta Vehiculo"
        Label19.Text = "Desde Fecha"
        Label20.Text = "Hasta Fecha"
        GroupBox1.Text = "Fecha"
        RadioButton1.Text = "Entrada"
        RadioButton2.Text = "Salida"
        CheckBox1.Text = "Detalle"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")

        ' Texto is called only from _Load here; calling it again would attach Salir a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Configuraciones runs last, so the saved window state and colours override
    ''' anything set earlier during Load.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Configuraciones()

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' When Validaciones fails it has already shown a message and moved focus, so neither the
        ' condition nor the report is built.
        If Validaciones() Then
            Call ArmarCondicion()
            Call infOrdenTrabajoCliente()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' The six range boxes share one pattern. A character not found in StringCadena is swallowed.
    ''' Enter (13) moves focus to the next field. '*' (42) calls Buscar_Tabla and is then swallowed.
    ''' Enter and '*' only take effect if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

            If KeyAscii = 42 Then
                ' Buscar_Tabla receives table, description, key and number columns and a caption.
                ' Its result comes back through the shared Campo_clave_tablas, Campo_numero_tablas
                ' and Campo_descripcion_tablas.
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key that converts to 0 leaves the box and label unchanged. Otherwise the key
                ' goes into Tag, the visible number into Text and the description into the label.
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        ' Setting Handled keeps rejected and consumed characters out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If

            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If

            If KeyAscii = 42 Then
                ' For work orders the lookup lists the entry date in SQL Server style 103
                ' (day/month/year) as its description column. The visible number is then read back
                ' from NUMORDENTALLER with funcion.Descripcion_Tabla instead of
                ' Campo_numero_tablas.
                Call Buscar_Tabla("ORDENTRABAJOTALLER ", "CONVERT(VARCHAR(10),FECHAENTRADA, 103)", "CODORDENTALLER", "NUMORDENTALLER", "Buscar Orden de Trabajo", "", "", "", "", "", "", "", "", "", "", "", "")
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = funcion.Descripcion_Tabla("NUMORDENTALLER", "ORDENTRABAJOTALLER", "CODORDENTALLER", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            If KeyAscii = 42 Then
                ' Same lookup as TextBox5, for the upper end of the order range.
                Call Buscar_Tabla("ORDENTRABAJOTALLER ", "CONVERT(VARCHAR(10),FECHAENTRADA, 103)", "CODORDENTALLER", "NUMORDENTALLER", "Buscar Orden de Trabajo", "", "", "", "", "", "", "", "", "", "", "", "")
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = funcion.Descripcion_Tabla("NUMORDENTALLER", "ORDENTRABAJOTALLER", "CODORDENTALLER", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If

            If KeyAscii = 42 Then
                ' The extra column pairs passed here (CHAPANRO, MODELO, NROMOTOR with their
                ' captions) are additional vehicle columns for Buscar_Tabla. The label text is
                ' fetched separately with RTRIM applied to DESVEHICULO.
                Call Buscar_Tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Buscar Vehiculo", "", "", "", "CHAPANRO", "ChapaNro", "MODELO", "Modelo", "NROMOTOR", "NroMotor", "", "", "")
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label12.Text = funcion.Descripcion_Tabla("RTRIM(DESVEHICULO)", "VEHICULOS", "CODVEHICULO", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If

            If KeyAscii = 42 Then
                ' Same vehicle lookup as TextBox7, filling the upper end of the range and Label14.
                Call Buscar_Tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Buscar Vehiculo", "", "", "", "CHAPANRO", "ChapaNro", "MODELO", "Modelo", "NROMOTOR", "NroMotor", "", "", "")
                If CType(Campo_clave_tablas, Double) <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label14.Text = funcion.Descripcion_Tabla("RTRIM(DESVEHICULO)", "VEHICULOS", "CODVEHICULO", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' On the date fields Enter advances focus and '*' writes today's short date. No StringCadena
    ''' filter applies, and the key is never marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Fecha1.Text = Now.ToShortDateString
        End If

    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then
            Fecha2.Text = Now.ToShortDateString
        End If

    End Sub

    ''' <summary>
    ''' Key codes 38 and 40 are Up and Down. They cycle focus through TextBox1, TextBox2, TextBox5,
    ''' TextBox6, TextBox7, TextBox8, Fecha1 and Fecha2; Up on TextBox1 wraps to Fecha2 and Down on
    ''' Fecha2 wraps to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case 38
                Fecha2.Focus()
                e.Handled = True
            Case 40
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
                e.Handled = True
            Case 40
                TextBox5.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
                e.Handled = True
            Case 40
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
                e.Handled = True
            Case 40
                TextBox7.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox6.Focus()
                e.Handled = True
            Case 40
                TextBox8.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
                e.Handled = True
            Case 40
                Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case 38
                TextBox8.Focus()
                e.Handled = True
            Case 40
                Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown

        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
                e.Handled = True
            Case 40
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Runs after focus leaves the box. funcion.descripcion_rango gets the box, the label to fill
    ''' and the number, table and description columns, and its returned text is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' There is no description label on the form for orders, so a fresh unattached Label is
        ' passed in and whatever is written to it is never displayed.
        Dim Label As New Label
        Mensaje(funcion.descripcion_rango(TextBox5, Label, "NUMORDENTALLER", "ORDENTRABAJOTALLER", "NUMORDENTALLER", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Label As New Label
        Mensaje(funcion.descripcion_rango(TextBox6, Label, "NUMORDENTALLER", "ORDENTRABAJOTALLER", "NUMORDENTALLER", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label12, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label14, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
    End Sub


    ''' <summary>
    ''' The date controls expose their own Mensaje text, which is forwarded after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' tipo and detallado are computed but not passed on; only condicion, the labels, the date
    ''' strings and flat1 reach informe.infOrdenTrabajoCliente.
    ''' </summary>
    Private Sub infOrdenTrabajoCliente()
        Dim tipo, detallado, flat1 As Byte
        If RadioButton1.Checked Then
            tipo = 0
        Else
            tipo = 1
        End If
        If CheckBox1.Checked Then
            detallado = 0
        Else
            detallado = 1
        End If
        ' flat1 is 1 when "Título en Todas las Páginas" is checked, otherwise 0.
        If FlatCheckBox1.Checked Then
            flat1 = 1
        Else
            flat1 = 0
        End If
        ' A checked "Detalle" box selects the inflistaordenvehiculo report; unchecked selects
        ' infresumenporordentrabajovehiculo. Both branches feed the same data call and open a new
        ' maximized viewer each time.
        If CheckBox1.Checked Then
                    Ver = New VerInformes
                    Reporte = New Reportes.inflistaordenvehiculo
                    Reporte.SetDataSource(informe.infOrdenTrabajoCliente(Label2.Text, Label4.Text, Label12.Text, Label14.Text, Label12.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, flat1))
                    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                    Ver.MyCrystalReportViewer1.ReportSource = reporte
                    Ver.WindowState = FormWindowState.Maximized
                    Ver.Show()
        Else
                    Ver = New VerInformes
                    Reporte = New Reportes.infresumenporordentrabajovehiculo
                    Reporte.SetDataSource(informe.infOrdenTrabajoCliente(Label2.Text, Label4.Text, Label12.Text, Label14.Text, Label12.Text, Label14.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, flat1))
                    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                    Ver.MyCrystalReportViewer1.ReportSource = reporte
                    Ver.WindowState = FormWindowState.Maximized
                    Ver.Show()
        End If
    End Sub
    ''' <summary>
    ''' Each range is checked only when both ends are filled; a single filled end is always
    ''' accepted. On the first failure it shows a message, focuses the "to" field and returns False
    ''' without checking the rest.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Branch numbers are compared as text, so "9" counts as greater than "10". The SQL
            ' built by ArmarCondicion also compares them as quoted strings.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' Order numbers go through Val, so "12" versus "9" compares as 12 against 9. Text with
            ' no leading digits counts as 0.
            If Val(TextBox6.Text) < Val(TextBox5.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            ' Vehicle numbers are compared as text, the same way as branch numbers.
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The check uses the parsed FechaDate values, while the empty test uses the
            ' FechaCadena strings.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside an SQL string literal; for example,
    ''' A'B becomes A''B.
    ''' </summary>
    Private Function ComillasSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' condicion is rebuilt from scratch on every call. Every fragment starts with "AND", so it is
    ''' meant to be appended to an existing WHERE clause, and an empty string means no filter. For
    ''' example, branch 3 to 7 with nothing else filled gives "AND S.NUMSUCURSAL &gt;= '3' AND
    ''' S.NUMSUCURSAL &lt;= '7' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        Dim camp As String

        condicion = ""
        ' For each range, both ends give >= and <=, only the "from" end gives >=, only the "to"
        ' end gives <=, and two empty boxes add nothing.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & ComillasSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & ComillasSql(TextBox2.Text) & "' "

        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & ComillasSql(TextBox1.Text) & "'"

        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & ComillasSql(TextBox2.Text) & "' "

        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' Order numbers are inserted through Val as unquoted numbers, so quoting is not
            ' needed. A box holding "abc" becomes 0.
            condicion = condicion & "AND OT.NUMORDENTALLER >= " & Val(TextBox5.Text) & " AND OT.NUMORDENTALLER <= " & Val(TextBox6.Text) & " "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND OT.NUMORDENTALLER >= " & Val(TextBox5.Text) & ""
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND OT.NUMORDENTALLER <= " & Val(TextBox6.Text) & " "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVEHICULO >= '" & ComillasSql(TextBox7.Text) & "' AND V.NUMVEHICULO <= '" & ComillasSql(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVEHICULO >= '" & ComillasSql(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVEHICULO <= '" & ComillasSql(TextBox8.Text) & "' "
        End If

        ' The date range filters on the entry date when "Entrada" is selected and on SALIDAREAL
        ' otherwise.
        If RadioButton1.Checked = True Then
            camp = "OT.FECHAENTRADA"
        Else
            camp = "OT.SALIDAREAL"
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are sent as strings cast to DATETIME, so the server parses FechaCadena's
            ' format. Both ends are inclusive.
            condicion = condicion & "AND " & camp & " >= CAST('" & ComillasSql(Fecha1.FechaCadena) & "' AS DATETIME) AND " & camp & " <= CAST('" & ComillasSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND " & camp & " >= CAST('" & ComillasSql(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND " & camp & " <= CAST('" & ComillasSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub
End Class

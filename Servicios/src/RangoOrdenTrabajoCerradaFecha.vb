''' <summary>
''' Lets the user choose ranges of branches, work order numbers and entry dates and opens a detailed
''' or summary work-order report for them. On load it sets the controls to defaults, sets the
''' captions, and restores window state and gradient colours from ElriVo.xml. On closing it writes
''' the same entries back. Key handlers move focus between the six criteria fields, open a lookup on
''' "*" and drop characters not in StringCadena. On Mostrar, Validaciones checks the ranges,
''' ArmarCondicion builds the SQL filter in condicion, and infOrdenTrabajoCerradaFecha binds the
''' data to a Crystal report shown in a maximized VerInformes window.
''' </summary>
Public Class RangoOrdenTrabajoCerradaFecha
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on every Mostrar click, cleared by Limpiar,
    ''' and passed to informe.infOrdenTrabajoCerradaFecha together with the visible criteria.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Colour names stored by ColorChanged; _Closing writes Color1 and Color2 back to the settings
    ''' file unchanged, so they hold whatever ColorChanged last stored.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Colours are kept by Color.Name so that ColorDesdeNombre can restore them when Configuraciones
    ''' reads the settings file on the next load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the new colour straight away.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background, because the base method is not called. Any drawing error
    ''' is swallowed, so a failed paint leaves the area unpainted instead of raising an exception.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush

        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed whether or not the fill succeeded.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A gradient brush is sized to the client rectangle, so the form must be repainted after
        ' every resize to stretch the gradient.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the "add" children of
    ''' configuration/Usuario. An entry whose key equals the form's Name sets the window state, and
    ''' keys Name&amp;"Color1" and Name&amp;"Color2" restore the two gradient colours. Entries for
    ''' other forms are ignored.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Configuracion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Configuracion.Location) & "\ElriVo.xml")
        Dim miXML As System.Xml.XmlDocument = New System.Xml.XmlDocument
        miXML.Load(Archivo.FullName)
        Dim childnode As System.Xml.XmlNode

        For Each childnode In miXML("configuration")("Usuario")
            If childnode.Name = "add" Then
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Only the exact value "1" maximizes; any other value, including an empty one,
                    ' leaves the form Normal.
                    If childnode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized

                    Else

                        WindowState = FormWindowState.Normal

                    End If
                End If

                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(childnode.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(childnode.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: reloads the same file, overwrites the value of this form's three
    ''' entries ("1"/"0" for maximized, then the two colour names) and saves. Only existing entries
    ''' are updated; if a key is absent nothing is added, so a form with no entries never gets its
    ''' settings stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Configuracion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Configuracion.Location) & "\ElriVo.xml")
        Dim miXML As System.Xml.XmlDocument = New System.Xml.XmlDocument
        miXML.Load(Archivo.FullName)
        Dim childnode As System.Xml.XmlNode

        For Each childnode In miXML("configuration")("Usuario")
            If childnode.Name = "add" Then
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        childnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        childnode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    childnode.Attributes.GetNamedItem("value").Value = Color1

                End If
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    childnode.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next
        ' The whole document is rewritten, so entries for other forms are saved back as they were
        ' read.
        miXML.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto, not through Handles; character 27 (Escape) closes
    ''' the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion: branch and order ranges empty, both dates set to today, detail
    ''' report, "Todas" status and page titles on, then puts the cursor in the first field.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        ' ResetText is followed by setting today's date, so an empty date never survives a clear.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Label2.Text = ""
        Label4.Text = ""
        CheckBox1.Checked = True
        RadioButton3.Checked = True
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        FlatCheckBox1.Checked = True

        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets all captions and tooltips in code. It also attaches the Escape handler, so it must run
    ''' only once per form instance or Salir would be attached twice.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label9.Text = "Desde Número"
        Label10.Text = "Hasta Número"
        Label19.Text = "Desde Fecha"
        Label20.Text = "Hasta Fecha"
        GroupBox1.Text = "Ordenes de Trabajo "
        RadioButton1.Text = "Pendientes de Cierre"
        RadioButton2.Text = "Cerradas"
        RadioButton3.Text = "Todas"
        CheckBox1.Text = "Detalle"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' The order matters: Limpiar sets the defaults before Configuraciones overrides the window
    ''' state and colours from the settings file.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The filter is rebuilt only after the ranges pass validation, so condicion never carries
        ' an inverted range to the report.
        If Validaciones() Then
            Call ArmarCondicion()
            Call infOrdenTrabajoCerradaFecha()

        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is swallowed. Enter and "*" are therefore handled
    ''' only when they pass that filter. Enter moves to TextBox2. "*" opens the branch lookup and is
    ''' then swallowed so it never reaches the text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                ' The lookup leaves its result in the Campo_*_tablas globals; a key of 0 is
                ' treated as no selection, so the field keeps its previous value.
                If Campo_clave_tablas <> 0 Then
                    ' The branch key goes in Tag, while the visible text gets the branch number
                    ' and Label2 its description.
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1 for the upper branch bound; Enter moves on to TextBox5, and the
    ''' description goes to Label4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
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

    ''' <summary>
    ''' Lower work-order bound. The "*" lookup lists orders with their entry date formatted by SQL
    ''' Server style 103 (dd/mm/yyyy).
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("ORDENTRABAJOTALLER ", "CONVERT(VARCHAR(10),FECHAENTRADA, 103)", "CODORDENTALLER", "NUMORDENTALLER", "Buscar Orden de Trabajo", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    ' Instead of Campo_numero_tablas, the text is filled by looking up
                    ' NUMORDENTALLER for the chosen key, filtered by EmpCodigo.
                    TextBox5.Text = funcion.Descripcion_Tabla("NUMORDENTALLER", "ORDENTRABAJOTALLER", "CODORDENTALLER", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper work-order bound, same as TextBox5; Enter moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii), CompareMethod.Binary) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha1.Focus()
            End If
            If keyascii = 42 Then
                Call Buscar_Tabla("ORDENTRABAJOTALLER ", "CONVERT(VARCHAR(10),FECHAENTRADA, 103)", "CODORDENTALLER", "NUMORDENTALLER", "Buscar Orden de Trabajo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = funcion.Descripcion_Tabla("NUMORDENTALLER", "ORDENTRABAJOTALLER", "CODORDENTALLER", Campo_clave_tablas, EmpCodigo)
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date fields have no character filter. Enter moves on, and "*" fills in today's date without
    ''' being swallowed, so the date control still receives the keystroke.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha1.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Enter from the last date field jumps to the Mostrar button, ending the Enter chain that
    ''' starts at TextBox1.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha2.Text = Now.ToShortDateString

        End If
    End Sub
    ''' <summary>
    ''' The Up/Down handlers form a loop TextBox1, TextBox2, TextBox5, TextBox6, Fecha1, Fecha2. Up
    ''' from the first field wraps to Fecha2, and Down from Fecha2 wraps to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' descripcion_rango receives the field and Label2, so the branch description is refreshed when
    ''' focus leaves; its result is shown via Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Work orders have no description label on the form, so a throwaway Label is passed to
        ' satisfy descripcion_rango.
        Dim lblNuevo As New Label
        Mensaje(funcion.descripcion_rango(TextBox5, lblNuevo, "NUMORDENTALLER", "ORDENTRABAJOTALLER", "NUMORDENTALLER", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim lblNuevo As New Label
        Mensaje(funcion.descripcion_rango(TextBox6, lblNuevo, "NUMORDENTALLER", "ORDENTRABAJOTALLER", "NUMORDENTALLER", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control set during its own validation.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' The detail checkbox picks the report class, detailed when checked and summary otherwise.
    ''' Both receive the same data source built from the branch descriptions in Label2/Label4, the
    ''' raw order-number text, both dates as strings, condicion, the page-title flag and the status
    ''' caption.
    ''' </summary>
    Private Sub infOrdenTrabajoCerradaFecha()
        Dim TipoCheck As Byte

        Dim Estado As String

        Dim TitPaginas As Byte
        If CheckBox1.Checked = True Then
            TipoCheck = 0
        Else
            TipoCheck = 1
        End If

        ' FlatCheckBox1 ("Título en Todas las Páginas") becomes 1/0 for the data query.
        If FlatCheckBox1.Checked = True Then
            TitPaginas = 1
        Else
            TitPaginas = 0
        End If
        Estado = " "
        ' The status is sent as the radio button's caption text; when neither of the first two is
        ' checked it falls to "Todas".
        If RadioButton1.Checked Then
            Estado = "Pendientes de Cierre"
        Else
            If RadioButton2.Checked Then
                Estado = "Cerradas"
            Else
                Estado = "Todas"
            End If
        End If

        If CheckBox1.Checked = True Then
            Ver = New VerInformes
            reporte = New Reportes.infordentrabajoporfecha
            reporte.SetDataSource(informe.infOrdenTrabajoCerradaFecha(Label2.Text, Label4.Text, TextBox5.Text, TextBox6.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, TitPaginas, Estado))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        Else
            Ver = New VerInformes
            reporte = New Reportes.infresumenordentrabajoporfecha1
            reporte.SetDataSource(informe.infOrdenTrabajoCerradaFecha(Label2.Text, Label4.Text, TextBox5.Text, TextBox6.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, TitPaginas, Estado))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub

    ''' <summary>
    ''' A bound is checked only when both ends of its range are filled; a half-open range always
    ''' passes. Branch numbers are compared as text, while order numbers go through Val. On failure
    ''' the message is shown, focus goes to the upper bound, and False is returned.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If Val(TextBox6.Text) < Val(TextBox5.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Compares the parsed dates, not the FechaCadena strings tested for emptiness above.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each fragment starts with "AND", so condicion is always a continuation of a condition, never
    ''' a standalone WHERE clause. An empty bound drops that side of the range. Branch numbers are
    ''' quoted with single quotes doubled. Order numbers go through Val, so non-numeric text becomes
    ''' 0 and "12a" becomes 12.
    ''' </summary>
    Private Sub ArmarCondicion()
        Dim Campo As String

        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Example: TextBox1 "3" and TextBox2 "7" give "AND S.NUMSUCURSAL >= '3' AND
            ' S.NUMSUCURSAL <= '7' ".
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' Example: 5 and 9 give "AND OT.NUMORDENTALLER >= 5 AND OT.NUMORDENTALLER <= 9 "; both
            ' bounds are inclusive.
            condicion = condicion & "AND OT.NUMORDENTALLER >= " & Val(TextBox5.Text) & " AND OT.NUMORDENTALLER <= " & Val(TextBox6.Text) & " "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND OT.NUMORDENTALLER >= " & Val(TextBox5.Text) & ""
        End If

        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND OT.NUMORDENTALLER <= " & Val(TextBox6.Text) & " "
        End If

        ' Date bounds always filter on the order's entry date, whatever status is selected.
        Campo = "OT.FECHAENTRADA"
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The date strings are cast to DATETIME on the server, so their format must be one the
            ' server parses; both ends are inclusive.
            condicion = condicion & "AND " & Campo & " >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) AND " _
              & Campo & " <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND " & Campo & " >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) "

        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND " & Campo & " <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "

        End If

    End Sub

End Class

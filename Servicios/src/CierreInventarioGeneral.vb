' Form that closes the general inventory for one branch on a chosen date. Opening the form reads
' its window state and two background gradient colours from ElriVo.xml, located beside the running
' assembly. Closing the form writes the same values back to that file. The branch field keeps the
' branch code in its Tag and the branch number in its Text, and the description is shown in
' Label5. Pressing the close button asks for confirmation and then runs Cerrar, which validates
' the fields, calls sentInventario and turns its result code into a message.
Imports System.Xml
Imports System.IO
Imports System.Reflection.Assembly
Imports QuaneRio

Public Class CierreInventarioGeneral
    ''' <summary>
    ''' Inventory service object used only by Cerrar to run the close.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Clears the branch and date fields and sets the warning text before Load fills in the
        ' current branch and today's date.
        Limpiar()
    End Sub

#Region "Colores de fondo para el formulario"
    ''' <summary>
    ''' Colour names written to the config on closing. Only ColorChanged assigns them.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name gives a colour name only for named colours. Other colours give a hex ARGB
        ' string, which ColorDesdeNombre reads back as hex when the form loads.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As System.Drawing.Brush = Nothing
        Try
            ' Diagonal gradient from the top-left colour to the bottom-right colour across the
            ' whole client area. Any drawing error is swallowed by the empty Catch, and Finally
            ' still disposes the brush.
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (myBrush Is Nothing) Then
                myBrush.Dispose()
            End If
        End Try
    End Sub
#End Region
#Region "Configuracion del Form Usuario"
    ''' <summary>
    ''' Only add entries under configuration/Usuario are read, matched by key against the form's
    ''' Name. For a form named X, key X sets maximized when its value is "1" and normal for any
    ''' other value, and keys XColor1 and XColor2 set the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim UbicacionDll As String = Ensamblado.Location
        Dim Directorio As String = UbicacionDll
        Directorio = Path.GetDirectoryName(UbicacionDll)
        Dim ArchivoConfig As New FileInfo(Directorio + "\" + "ElriVo.xml")
        Dim DocXML As New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        DocXML.XmlResolver = Nothing
        DocXML.Load(ArchivoConfig.FullName)
        Dim PathPadre As XmlNode = DocXML.Item("configuration").Item("Usuario")
        Dim NodoHijo As XmlNode
        For Each NodoHijo In PathPadre
            If NodoHijo.Name = "add" Then
                ' Every add element needs a key attribute, and matching ones need a value
                ' attribute; otherwise reading Value raises an exception.
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If NodoHijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(NodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(NodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file. It only updates add entries that already exist and
    ''' never creates missing keys.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim UbicacionDll As String = Ensamblado.Location
        Dim Directorio As String = UbicacionDll
        Directorio = Path.GetDirectoryName(UbicacionDll)
        Dim ArchivoConfig As New FileInfo(Directorio + "\" + "ElriVo.xml")
        Dim DocXML As New System.Xml.XmlDocument
        DocXML.XmlResolver = Nothing
        DocXML.Load(ArchivoConfig.FullName)
        Dim PathPadre As XmlNode = DocXML.Item("configuration").Item("Usuario")
        Dim NodoHijo As XmlNode
        For Each NodoHijo In PathPadre
            If NodoHijo.Name = "add" Then
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Stores "1" for maximized and "0" for normal or minimized, the same encoding
                    ' Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoHijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoHijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    NodoHijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoHijo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    NodoHijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back, replacing the file.
        DocXML.Save(ArchivoConfig.FullName)
    End Sub
#End Region
#Region "Salir con Esc"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Character 27 is Esc. This handler is attached to the form's KeyPress in Load.
        If KeyAscii = 27 Then Me.Close()
    End Sub
#End Region
#Region "Limpiar "
    Private Sub Limpiar()
        TextBox2.Text = ""
        Fecha1.ResetText()
        Label5.Text = ""
        Label1.Text = "Realice backup de los datos antes de correr este proceso. Solo realice este proceso una vez que se hayan grabado " & _
        "y verificado todos los datos referentes al inventario."

    End Sub
#End Region
#Region "CierreInventarioGeneral Load"
    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Events are assigned and saved settings are applied before the branch and date defaults
        ' are filled in.
        AsignarEventos(Me)
        Configuraciones()
        ' The Tag keeps the branch code that Cerrar sends. Text shows the branch number looked up
        ' from SUCURSAL for that code.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Fecha1.Text = Now().ToShortDateString
        AddHandler KeyPress, AddressOf Salir
    End Sub
#End Region
#Region "Validaciones KeyPress"
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only characters found in StringCadena are accepted. Any other character gets KeyAscii 0
        ' and is marked handled below, so it is not typed.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            ' Character 42 is '*'. It opens the branch lookup. A returned key of "0" leaves the
            ' fields unchanged; otherwise Tag, Text and description are filled from the choice.
            ' The key press is marked handled so '*' is not inserted.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label5.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves focus on to the close button.
        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region
#Region "Validaciones KeyDown"
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            ' With only two input fields, both Up and Down move to the other field.
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
    End Sub
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
#End Region
#Region "Validaciones Validated"
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the typed branch number against SUCURSAL and shows whatever message the check
        ' returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
#End Region
#Region "ColorBoton Cmd"
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' Hover highlight: the button turns LightSeaGreen while the mouse moves over it and black
        ' when it leaves. Both handler pairs here act on the close and exit buttons.
        cmdCierre.ForeColor = Color.Black
    End Sub
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        cmdSalir.ForeColor = Color.Black
    End Sub
    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub
#End Region
#Region "Botones"
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        ' The close only runs after the user answers Yes.
        If MsgBox("¿Desea Cerrar el Inventario?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cierre de Inventario General") = MsgBoxResult.Yes Then Cerrar()
    End Sub
#End Region

    Sub Cerrar()
        ' The branch text and the date string must both be non-empty. Otherwise focus returns to
        ' the missing field and nothing is sent.
        If TextBox2.Text = "" Then
            Mensaje("Ingrese la Sucursal")
            TextBox2.Focus()
            Exit Sub
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        End If
        Dim Ventas As Integer
        ' The checkbox becomes a 0 or 1 flag. For example, unchecked sends Ventas = 0.
        If FlatCheckBox1.Checked = False Then
            Ventas = 0
        Else
            Ventas = 1
        End If
        ' Branch code comes from the Tag, so CInt fails if the Tag is not numeric. A result of -1
        ' means the close failed, 2 means no records were available, and every other value is
        ' reported as success.
        Select Case sentInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, CInt(TextBox2.Tag), Fecha1.FechaCadena, 1, Ventas)
            Case -1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")
            Case Else
                Mensaje("Inventario General cerrado correctamente")
        End Select
    End Sub
End Class

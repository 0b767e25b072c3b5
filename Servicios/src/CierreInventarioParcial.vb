' A Windows form that runs a partial inventory close for one branch and date, after the user
' confirms. On load it wires shared events, restores the window state and gradient colours from an
' XML settings file beside the assembly, and fills the branch fields from the current branch code.
' Keyboard handlers filter branch input, open a branch lookup on "*", and move focus between the
' branch box, the date field and the close button. Cerrar checks both inputs, passes the branch
' code kept in the text box Tag to the inventory object, and reports the outcome. Closing the form
' writes the window state and colours back to the same file.
Imports QuaneRio
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports Fecha.Fecha
Imports Funcion
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports WinPopup


Public Class CierreInventarioParcial
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Inventory object that performs the close; one instance lives as long as the form.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Blanks the fields and sets the warning text; Load fills the branch and date afterwards.
        Limpiar()
    End Sub

    ''' <summary>
    ''' Colour names written back to the settings file by _Closing; only ColorChanged assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the new colours.
        Me.Refresh()
        ' Colours are stored by Name. Configuraciones rebuilds named colours with Color.FromName and
        ' others from the ARGB hex string that Name yields for them.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground( _
        ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        ' LinearGradientBrush rejects an empty rectangle, as when the client area has no size; the
        ' empty Catch lets painting skip the fill instead of throwing.
        Try
            b = New LinearGradientBrush( _
                Me.ClientRectangle, _
                Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the brush constructor failed, so only a created brush is
            ' disposed.
            If Not (b Is Nothing) Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and scans the children of configuration/Usuario.
    ''' Only "add" elements count, matched on their key against the form's Name: for a Name of X,
    ''' key X with value "1" maximizes and any other value sets Normal, while keys XColor1 and
    ''' XColor2 set the two gradient colours. If the file is missing, Load throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim FicheroConfiguracion As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml")
        Dim Documento As System.Xml.XmlDocument = New System.Xml.XmlDocument
        Documento.Load(FicheroConfiguracion.FullName)
        Dim NodoElemento As System.Xml.XmlNode
        ' Each "add" element must carry both key and value attributes, since GetNamedItem is read
        ' without a Nothing check.
        For Each NodoElemento In Documento("configuration")("Usuario")
            If NodoElemento.Name = "add" Then
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If NodoElemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(NodoElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(NodoElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys, but only overwrites entries that already
    ''' exist; missing keys are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim FicheroConfiguracion As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(ensamblado.Location) & "\ElriVo.xml")
        Dim Documento As System.Xml.XmlDocument = New System.Xml.XmlDocument
        Documento.Load(FicheroConfiguracion.FullName)
        Dim NodoElemento As System.Xml.XmlNode
        For Each NodoElemento In Documento("configuration")("Usuario")
            If NodoElemento.Name = "add" Then
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Saves "1" for maximized and "0" otherwise, which is the pair Configuraciones
                    ' reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoElemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoElemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    NodoElemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoElemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    NodoElemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole settings file, so other entries are kept as loaded.
        Documento.Save(FicheroConfiguracion.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Load; Escape (code 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then 'ESCAPE
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.Fecha1.ResetText()
        Me.Label5.Text = ""
        Me.Label1.Text = "Realice backup de los datos antes de correr este proceso. Solo realice este proceso una vez que se hayan grabado y verificado todos los datos referentes al inventario."
    End Sub

    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        ' Runs after AsignarEventos, so the restored colours and window state apply before the
        ' branch fields are filled.
        Configuraciones()
        ' The Tag keeps the branch code that Cerrar sends, while Text shows the branch number and
        ' Label5 its description.
        Me.TextBox2.Tag = SucCodigo
        Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Me.Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Me.Fecha1.Text = Now.ToShortDateString
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A character not found in StringCadena is set to 0 and swallowed below. Enter moves to
        ' the date, and "*" (code 42) opens the branch lookup without typing the asterisk.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Me.Fecha1.Focus()
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means nothing was picked, so the current branch stays.
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.cmdCierre.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up or Down both jump to the date field; the date field's handler jumps back, so the arrows
    ''' toggle between the two inputs.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the typed branch against the SUCURSAL table for the current company and shows the
        ' returned message.
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdCierre, Me.TextBox2, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Me.Fecha1.Mensaje)
    End Sub
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdCierre.ForeColor = Color.Black
    End Sub
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdSalir.ForeColor = Color.Black
    End Sub
    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        ' 36 is Yes/No buttons (4) plus the question icon (32); 6 is the Yes answer, so only Yes
        ' runs the close.
        If MsgBox("¿Desea Cerrar el Inventario?", 36, "Cierre de Inventario Parcial") = 6 Then Call Cerrar()
    End Sub

    ''' <summary>
    ''' Validates the branch and the date, turns the checkbox into Opcion (unchecked 0, checked 1),
    ''' and calls the inventory close with the user, the company, the branch code from the Tag, the
    ''' date string, a fixed 0 and Opcion.
    ''' </summary>
    Public Sub Cerrar()
        If TextBox2.Text = "" Then
            Call Mensaje("Ingrese la Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Call Mensaje("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        End If
        Dim Opcion As Integer
        If Me.FlatCheckBox1.Checked = False Then
            Opcion = 0
        Else
            Opcion = 1
        End If
        ' The result decides the message: -1 means the close failed and 2 means no partial
        ' inventory records exist; any other value, 0 or 1 for example, reports success.
        Dim resultado As Long = sentInventario.CierreInventarioParcial(UsuCodigo, EmpCodigo, Me.TextBox2.Tag, Me.Fecha1.FechaCadena, 0, Opcion)
        Select Case resultado
            Case -1
                Call Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
                Exit Sub
            Case 2
                Call Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
                Exit Sub
        End Select
        Call Mensaje("Inventario Parcial cerrado correctamente")
    End Sub
End Class

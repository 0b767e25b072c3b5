Imports System.IO
Imports System.Reflection
Public Class UsuariosContraseña

    Public Sub New()
        MyBase.New()

        'El Dise ador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Dim sentUsuarios As New sentUsuarios.sentUsuarios

    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim tipo As Integer
    Dim contador As Integer
    Dim intentos As Integer = 1

    Public Declare Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Integer
    Dim Color1 As String
    Dim Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If (Not br Is Nothing) Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub


    Private Sub Configuraciones()
        Dim Configuracion As Assembly = Assembly.GetExecutingAssembly

        Dim SourcePath As String = Configuracion.Location
        Dim DerectoriorInfo As New FileInfo(Path.GetDirectoryName(SourcePath) & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(DerectoriorInfo.FullName)

        Dim node As System.Xml.XmlNode

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next node

    End Sub

    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Configuracion As Assembly = Assembly.GetExecutingAssembly

        Dim SourcePath As String = Configuracion.Location
        Dim DerectoriorInfo As New FileInfo(Path.GetDirectoryName(SourcePath) & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(DerectoriorInfo.FullName)

        Dim node As System.Xml.XmlNode

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next node
        doc.Save(DerectoriorInfo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub HabilitarBotones()
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub

    Private Sub DeshabilitarBotones()
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub

    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentUsuarios.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
        TextBox2.PasswordChar = "*"
    End Sub

    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Descripción"
        Label2.Text = "Nueva Contraseña"
        Label3.Text = "Confirmar Contraseña"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()

        AsignarEventos(Me)

        Texto()

        Configuraciones()

        HabilitarBotones()
        VerificarDatos()
        TextBox1.Tag = UsuCodigo
        AsignarDataBindsBuscar(UsuCodigo)

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub


    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub


    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        infUsuario()
    End Sub
    'Boton Nuevo
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    'Boton Modificar
    Private Sub Modificar()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox1.Focus()
    End Sub

    'Boton Grabar
    Private Sub Grabar()

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", WinPopup1)
            TextBox1.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese la Cotraseña Actual", WinPopup1)
            TextBox4.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Nueva Cotraseña", WinPopup1)
            TextBox2.Focus()
        ElseIf TextBox3.Text.Trim = "" Then
            Mensaje("Confirme la Nueva Cotraseña", WinPopup1)
            TextBox3.Focus()
        ElseIf RTrim(TextBox2.Text) <> RTrim(TextBox3.Text) Then
            Mensaje("Vuelva a confirmar la contraseña", WinPopup1)
            TextBox3.Text = ""
            TextBox3.Focus()
        ElseIf Not ContraseñaActualValida() Then
            Mensaje("Verifique su clave, vuelva a intentarlo", WinPopup1)
            TextBox4.Focus()
        Else
            If sentUsuarios.ModificarContraseña(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Val(TextBox3.Tag), UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro Modificado", WinPopup1)
                TextBox3.Text = ""
            Else
                Mensaje("Registro No se Modifico", WinPopup1)
                Exit Sub
            End If
            HabilitarBotones()
        End If
    End Sub

    Private Function ContraseñaActualValida() As Boolean
        Dim valida As New Funcion.Funcion
        Dim lector As SqlClient.SqlDataReader = Nothing
        Try
            lector = valida.usuarioEncry(TextBox1.Text, TextBox4.Text, EmpCodigo)
            If lector Is Nothing OrElse Not lector.Read() Then
                Return False
            End If
            If TextBox4.Text <> lector("contraseña").ToString Then
                Return False
            End If
            Return Val(lector("codigo").ToString) = Val(TextBox1.Tag)
        Catch
            Return False
        Finally
            If Not lector Is Nothing Then lector.Close()
        End Try
    End Function

    'Boton Cancelar
    Private Sub Cancelar()
        HabilitarBotones()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    'Boton Eliminar
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim Eliminar As New frmMensaje
            Eliminar.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            Eliminar.ShowDialog()

            If Eliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentUsuarios.Eliminar(Val(TextBox1.Tag), EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado", Nothing)
                Else
                    Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            Eliminar.Dispose()
        End If

    End Sub

    'Boton Primero
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    'Boton Anterior
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    'Boton Siguiente
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    'Boton Ultimo
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    'Boton Buscar
    Private Sub Buscar()
        Buscar_Tabla("USUARIO", "DESUSUARIO", "CODUSUARIO", "CODUSUARIO", "Buscar Usuario", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    'Limpiar Datos del origen
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
    End Sub


    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODUSUARIO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentUsuarios.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PASSUSUARIO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NIVELCUENTA"))
        LimpiarDatabinds()
        TextBox2.Text = ""
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentUsuarios.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NIVELCUENTA"))
        LimpiarDatabinds()
        TextBox2.PasswordChar = "*"
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub infUsuario()

    End Sub

    Private Sub cmdContrasena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox2.PasswordChar = "*" Then
            TextBox2.PasswordChar = ""
            Timer1.Enabled = True
            Timer1.Interval = 500
            contador = 0
        Else
            TextBox2.PasswordChar = "*"
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        contador = contador + 1
        If contador = 5 Then
            Timer1.Enabled = False
            TextBox2.PasswordChar = "*"
            contador = 0
        End If

    End Sub

    Function EstaEncendidaBloqMayus() As Boolean
        Const VK_CAPITAL As Integer = &H14 'Código de tecla para verificar
        Return GetKeyState(VK_CAPITAL) 'Llamada a la API
    End Function

    Function EstaEncendidoBloqueNumerico() As Boolean
        Const VK_BLOQ_NUM As Integer = &H90 'Tecla
        Return GetKeyState(VK_BLOQ_NUM) 'Llamada a la API
    End Function

    Function EstaEncendidoBloqueDesplazamiento() As Boolean
        Const VK_BLOQ_DESPLAZ As Integer = &H91 'Tecla
        Return GetKeyState(VK_BLOQ_DESPLAZ) 'Llamada a la API
    End Function

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        If cmdGrabar.Enabled = True Then
            If (EstaEncendidaBloqMayus()) Then
                Mensaje("BloqMayus activado!", WinPopup1)
            End If
        End If
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub cmdBuscar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim valida As New Funcion.Funcion
        Dim reiniciar As SqlClient.SqlDataReader
        Do While intentos < 4
            reiniciar = valida.usuarioEncry(TextBox1.Text, TextBox4.Text, EmpCodigo)
            Try
                reiniciar.Read()
                If TextBox4.Text <> reiniciar("contraseña") Then
                    reiniciar.Close()
                End If
                UsuCodigo = reiniciar("codigo")
                reiniciar.Close()
                intentos = 1
                Exit Do
            Catch
                UsuCodigo = 0
                Exit Do
            Finally
                If UsuCodigo = 0 Then
                    intentos = intentos + 1
                    reiniciar.Close()
                    valida.usuarioEncry(TextBox1.Text, TextBox4.Text, EmpCodigo).Close()
                    TextBox4.Focus()
                End If

            End Try
        Loop

        If intentos < 4 And UsuCodigo = 0 Then
            MsgBox("Verifique su clave, vuelva a intentarlo", MsgBoxStyle.Information, "Error")
            TextBox4.Focus()
        ElseIf intentos > 3 Then
            Me.Close()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim = TextBox4.Text.Trim Then
            MsgBox("Debe cambiar la clave, vuelva a intentarlo", MsgBoxStyle.Information, "Error")
            TextBox2.Text = ""
            TextBox2.Focus()
        End If

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus

    End Sub
End Class

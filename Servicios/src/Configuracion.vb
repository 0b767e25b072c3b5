''' <summary>
''' Taller > Configuración > Sistema: the company's configuration row (currencies, decimals, date
''' format, names of the product groupings, calculations, and the colours and font sizes that
''' Principal.AsignarEventos gives the screens). Saving reloads the settings and restyles the open
''' screens; the screens opened after it take the new look when they call AsignarEventos.
''' </summary>
Public Class Configuracion

    Private sentconfiguracion As New SentConfiguracion.Configuracion

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
    End Sub

    Private Sub Configuracion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CargarDatos()
    End Sub

    ''' <summary>
    ''' Fills the boxes from the company's row; colours are "R,G,B" texts and sizes font points.
    ''' </summary>
    Public Sub CargarDatos()
        Dim dr As SqlClient.SqlDataReader = sentconfiguracion.BuscarConfiguracion(EmpCodigo)
        Try
            While dr.Read
                TextBox1.Text = CStr(dr.Item("MONEDA1"))
                TextBox2.Text = CStr(dr.Item("MONEDA2"))
                TextBox3.Text = CStr(dr.Item("CANDECIMALESIMPORTE"))
                TextBox4.Text = CStr(dr.Item("CANDECIMALESCANTIDAD"))
                TextBox5.Text = CStr(dr.Item("FORMATOFECHA"))
                TextBox6.Text = CStr(dr.Item("PRODUCTO1"))
                TextBox7.Text = CStr(dr.Item("PRODUCTO2"))
                TextBox8.Text = CStr(dr.Item("PRODUCTO3"))
                TextBox9.Text = CStr(dr.Item("PRODUCTO4"))
                TextBox10.Text = CStr(dr.Item("PRODUCTO5"))
                CheckBox1.Checked = (Val(dr.Item("CALCIVA")) = 1)
                CheckBox2.Checked = (Val(dr.Item("CALCDESC")) = 1)
                CheckBox3.Checked = (Val(dr.Item("COSTOPP")) = 1)
                ColorPicker1.Color = ColorDeTexto(CStr(dr.Item("COLOR1")))
                ColorPicker2.Color = ColorDeTexto(CStr(dr.Item("COLOR2")))
                ColorPicker3.Color = ColorDeTexto(CStr(dr.Item("COLOR3")))
                ColorPicker4.Color = ColorDeTexto(CStr(dr.Item("COLOR4")))
                TextBox11.Text = CStr(dr.Item("TAMANO1"))
                TextBox12.Text = CStr(dr.Item("TAMANO2"))
                TextBox13.Text = CStr(dr.Item("TAMANO3"))
                TextBox14.Text = CStr(dr.Item("TAMANO4"))
            End While
        Finally
            dr.Close()
        End Try
        Label3.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo)
        Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox2.Text, EmpCodigo)
    End Sub

    Private Shared Function ColorDeTexto(ByVal texto As String) As Color
        Dim f As New Funcion.Funcion
        Return Color.FromArgb(f.ColorRed(texto), f.ColorGreen(texto), f.ColorBlue(texto))
    End Function

    Private Shared Function TextoDeColor(ByVal elColor As Color) As String
        Return elColor.R & "," & elColor.G & "," & elColor.B
    End Function

    Private Function TamanoValido(ByVal caja As TextBox) As Boolean
        Return IsNumeric(caja.Text) AndAlso CDec(caja.Text) >= 6 AndAlso CDec(caja.Text) <= 24
    End Function

    Private Sub Grabar()
        If Label3.Text = "" Then
            Mensaje("Ingrese la moneda principal")
            TextBox1.Focus()
        ElseIf Label4.Text = "" Then
            Mensaje("Ingrese la moneda secundaria")
            TextBox2.Focus()
        ElseIf Not IsNumeric(TextBox3.Text) OrElse Val(TextBox3.Text) < 0 OrElse Val(TextBox3.Text) > 5 Then
            Mensaje("Los decimales deben ser de 0 a 5")
            TextBox3.Focus()
        ElseIf Not IsNumeric(TextBox4.Text) OrElse Val(TextBox4.Text) < 0 OrElse Val(TextBox4.Text) > 5 Then
            Mensaje("Los decimales deben ser de 0 a 5")
            TextBox4.Focus()
        ElseIf Not (TextBox5.Text.Contains("dd") And TextBox5.Text.Contains("MM") And TextBox5.Text.Contains("yyyy")) Then
            ' AsignarEventos takes the third character of the format as the date separator.
            Mensaje("El formato de fecha debe tener dd, MM y yyyy (por ejemplo dd/MM/yyyy)")
            TextBox5.Focus()
        ElseIf Not (TamanoValido(TextBox11) And TamanoValido(TextBox12) And TamanoValido(TextBox13) And TamanoValido(TextBox14)) Then
            Mensaje("El tamaño de letra debe ser de 6 a 24")
            TextBox11.Focus()
        Else
            If sentconfiguracion.Modificar(EmpCodigo, TextBox1.Text, TextBox2.Text, CInt(Val(TextBox3.Text)), CInt(Val(TextBox4.Text)), TextBox5.Text, _
                    TextBox6.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, _
                    IIf(CheckBox1.Checked, 1, 0), IIf(CheckBox2.Checked, 1, 0), IIf(CheckBox3.Checked, 1, 0), _
                    TextoDeColor(ColorPicker1.Color), TextoDeColor(ColorPicker2.Color), TextoDeColor(ColorPicker3.Color), TextoDeColor(ColorPicker4.Color), _
                    TextBox11.Text, TextBox12.Text, TextBox13.Text, TextBox14.Text, UsuCodigo) Then
                ' The new settings are read back and given to the open screens.
                Principal.CargarConfiguraciones()
                Principal.ActualizaFormulario()
                Mensaje("Configuración grabada correctamente")
                Me.Close()
            Else
                Mensaje("La configuración no se ha grabado, vuelva a intentarlo")
            End If
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Label3.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox2.Text, EmpCodigo)
    End Sub

    ''' <summary>
    ''' '*' opens the currency lookup, as in the other screens.
    ''' </summary>
    Private Sub Moneda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                CType(sender, TextBox).Text = Campo_numero_tablas
                If sender Is TextBox1 Then
                    Label3.Text = Campo_descripcion_tablas
                Else
                    Label4.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
    End Sub

End Class

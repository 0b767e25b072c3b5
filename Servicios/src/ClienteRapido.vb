Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Public Class ClienteRapido
	Inherits System.Windows.Forms.Form
	Private sentCliente As New sentClientes.Clientes
    Dim CargarDatos As Boolean = True
	
	Dim Color1, Color2 As String
	Dim codCobrador As Long
	Dim codVendedor As Long
	Dim codTipoCliente As Long
	Dim codZona As Long
	Public codSucursal As Long

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (gradientBrush Is Nothing) Then gradientBrush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'creamos un objeto File
        Dim file As System.IO.FileInfo = New System.IO.FileInfo( _
            System.IO.Path.GetDirectoryName(myAssembly.Location) _
            & "\ElriVo.xml")
        'creamos el Objeto Documento Xml
        Dim Doc_nuevo As New System.Xml.XmlDocument()
        Doc_nuevo.XmlResolver = Nothing
        'Levantamos el Archivo Xml y lo cargamos en el Objeto 
        'Documento Xml
        Doc_nuevo.Load(file.FullName)
        'todas las etiquetas xml son objetos que heredan de la clase abstracta XmlNode
        Dim unParam As Xml.XmlNode

        For Each unParam In Doc_nuevo("configuration")("Usuario")
            If unParam.Name = "add" Then
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If unParam.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre((unParam.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre((unParam.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next unParam
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        'creamos un objeto File
        Dim file As System.IO.FileInfo = New System.IO.FileInfo( _
            System.IO.Path.GetDirectoryName(myAssembly.Location) _
            & "\ElriVo.xml")
        'creamos el Objeto Documento Xml
        Dim Doc_nuevo As New System.Xml.XmlDocument()
        Doc_nuevo.XmlResolver = Nothing
        'Levantamos el Archivo Xml y lo cargamos en el Objeto 
        'Documento Xml
        Doc_nuevo.Load(file.FullName)
        'todas las etiquetas xml son objetos que heredan de la clase abstracta XmlNode
        Dim unParam As Xml.XmlNode

        For Each unParam In Doc_nuevo("configuration")("Usuario")
            If unParam.Name = "add" Then
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        unParam.Attributes.GetNamedItem("value").Value = "1"
                    Else : unParam.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    unParam.Attributes.GetNamedItem("value").Value = Color1
                End If
                If unParam.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    unParam.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next unParam
        'Guardamos los cambios en el archivo
        Doc_nuevo.Save(file.FullName)
    End Sub
	Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKey As Short = Asc(e.KeyChar)
		If iKey = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
	End Sub
	Private Sub Limpiar()
		Me.TextBox1.Tag = 0
		Me.TextBox1.Text = ""
		Me.TextBox2.Text = ""
		Me.TextBox3.Text = ""
		Me.TextBox4.Text = ""
		Me.TextBox5.Text = ""
		Me.TextBox17.Text = ""
	End Sub
	Private Sub Texto()
		
		Me.Label1.Text = "Código"
		Me.Label2.Text = "Nombre"
		Me.Label3.Text = "Apellido (Razón Social)"
		Me.Label4.Text = "DNI"
		Me.Label5.Text = "RUC"
		Me.Label7.Text = "Dirección actual"
		
		Me.cmdGrabar.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(12), System.Drawing.FontStyle.Bold)
		Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(12), System.Drawing.FontStyle.Bold)
		Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdGrabar.Text = "&Grabar"
		Me.cmdCancelar.Text = "&Cancelar"
		Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
		ToolTip1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
		
        AddHandler KeyPress, AddressOf Salir
	End Sub
	
	Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
		
		Call Me.Texto()
		Call Limpiar()
		
		Call Me.Configuraciones()
		
		Call Nuevo()
		
	End Sub
	Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
		Call Grabar()
	End Sub
	
	Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
		Call Cancelar()
	End Sub
	
	Private Sub Nuevo()
		Limpiar()
		Dim ultNumero As String = Me.sentCliente.UltimoNumero(Principal.EmpCodigo)
		If Val(ultNumero) <> 0 Then
			Me.TextBox1.Text = Val(ultNumero) + 1
		End If
		
		Me.TextBox1.Focus()
	End Sub
	
	Private Sub Grabar()
		If Me.TextBox1.Text.Trim = "" Then
			Mensaje("Ingrese un código")
			Me.TextBox1.Focus()
		ElseIf Me.TextBox2.Text.Trim = "" And Me.TextBox3.Text.Trim = "" Then 
			Mensaje("Ingrese un Nombre o un Apellido")
			Me.TextBox2.Focus()
		ElseIf Me.TextBox4.Text.Trim = "" And Me.TextBox5.Text.Trim = "" Then 
			Mensaje("Ingrese un DNI o un RUC")
			Me.TextBox4.Focus()
		Else
			Me.codCobrador = funcion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", "1", Principal.EmpCodigo)
			Me.codVendedor = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", "1", Principal.EmpCodigo)
			
			Me.codTipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2' OR NUMTIPOCLIENTE = 'MIN", Principal.EmpCodigo)
			
			Me.codZona = funcion.Validar_Tabla("CODZONA", "SUCURSAL", "CODSUCURSAL", Me.codSucursal, Principal.EmpCodigo)
			If Me.sentCliente.Insertar( _
			Me.TextBox1.Text, Me.TextBox2.Text, Me.TextBox3.Text, Me.codTipoCliente, Now.ToShortDateString, Now.ToShortDateString, Me.TextBox4.Text, Me.TextBox5.Text, "", 0, Me.TextBox17.Text, Me.TextBox17.Text, Me.codZona, "", "", "", "", "", Me.codCobrador, Me.codVendedor, 0, 0, 0, 0, 0, Principal.CUENTACLIENTE, "", "Cliente Rápido ingresado por el Sistema de Servicios", codSucursal, Principal.UsuCodigo, Principal.EmpCodigo) Then
				Mensaje("Registro guardado correctamente")
			Else
				Mensaje("El registro no se ha guardado")
				Exit Sub
			End If
			Me.DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If
	End Sub
	
	Private Sub Cancelar()
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.TextBox2.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.TextBox3.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.TextBox4.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.TextBox5.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.TextBox17.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim iKey As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(iKey)) = 0 Then
			iKey = 0
		Else
			If iKey = System.Windows.Forms.Keys.Enter Then
				Me.cmdGrabar.Focus()
			End If
		End If
		If iKey = 0 Then
			e.Handled = True
		End If
	End Sub
	
	Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox17.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox2.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox1.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox3.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox2.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox4.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox3.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox5.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox4.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox17.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.Up
				Me.TextBox5.Focus()
				e.Handled = True
			Case System.Windows.Forms.Keys.Down
				Me.TextBox1.Focus()
				e.Handled = True
		End Select
	End Sub
	
	Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", Principal.EmpCodigo))
	End Sub
	
	Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
		If cmdGrabar.Enabled = True Then
			If Not Me.TextBox4.Text = "" Then
                If funcion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTES", "CODCLIENTE <> " & Val(Me.TextBox1.Tag) & " AND NUMCEDULA", Me.TextBox4.Text, Principal.EmpCodigo) Then
					Mensaje("Este numero pertenece a otro Cliente")
					Me.TextBox4.Text = ""
					Me.TextBox4.Focus()
				End If
			End If
		End If
	End Sub
	
	Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
		If cmdGrabar.Enabled = True Then
			If Not Me.TextBox5.Text = "" Then
                If funcion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTES", "CODCLIENTE <> " & Val(Me.TextBox1.Tag) & " AND RUC", Me.TextBox5.Text, Principal.EmpCodigo) Then
					Mensaje("Este numero pertenece a otro Cliente")
					Me.TextBox5.Text = ""
					Me.TextBox5.Focus()
				End If
			End If
		End If
	End Sub
	
End Class

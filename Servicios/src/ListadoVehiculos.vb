' Lets the user pick from/to ranges of branch, transport type, vehicle number, driver and brand,
' then shows a vehicle listing report built from them in a Crystal Reports viewer. On load the
' form wires shared events, clears the criteria, sets captions and restores its window state and
' gradient colors from ElriVo.xml. Closing writes the window state and colors back to the same
' file. Each criteria box filters keystrokes, opens a lookup on '*', and passes its text to a
' description check when focus leaves it. The Mostrar button runs Validaciones, then
' ArmarCondicion to fill the condiciones field, then infvehiculos, which reads that field, so the
' three must run in that order.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Public Class ListadoVehiculos
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' SQL fragment rebuilt by ArmarCondicion before each report and handed to infListadovehiculos.
	''' It is either empty or a run of clauses that each start with AND.
	''' </summary>
	Dim condiciones As String = ""
	Dim canDecimales As Integer
	''' <summary>
	''' Color1 and Color2 hold the color names captured in ColorChanged, which _Closing writes back
	''' to ElriVo.xml.
	''' </summary>
	Dim Color1 As String
	Dim Color2 As String
	Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
	Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
		' Refresh first so the gradient background is repainted with the new color pair straight
		' away.
		Refresh()
		' Name is the text that ColorDesdeNombre reads back in Configuraciones.
		Color1 = TopLeftColor.Color.Name.ToString()
		Color2 = BottomRightColor.Color.Name.ToString()
	End Sub

	''' <summary>
	''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top-left
	''' corner to BottomRightColor at the bottom-right. Any exception while building or filling the
	''' brush is swallowed, leaving the background unpainted for that pass, and the Finally block
	''' disposes the brush whenever one was created.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
		Dim brush As Brush
		Try

			brush = New Drawing2D.LinearGradientBrush(ClientRectangle, _
			TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
			e.Graphics.FillRectangle(brush, ClientRectangle)
		Catch
		Finally
			If Not brush Is Nothing Then brush.Dispose()
		End Try
	End Sub

	''' <summary>
	''' The gradient is sized to ClientRectangle, so a resize must repaint the whole form for the
	''' gradient to match the new size.
	''' </summary>
	Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Refresh()
	End Sub

	''' <summary>
	''' Reads ElriVo.xml from the folder of the executing assembly. The file and its
	''' configuration/Usuario element must exist, and each add entry needs key and value attributes,
	''' or this throws during Load.
	''' </summary>
	Private Sub Configuraciones()
		Dim oExe As Reflection.Assembly
		Dim oFile As System.IO.FileInfo
		Dim RutaFuente As String
		Dim stRutaAplicacion As String

		'aca vamos a averiguar donde esta el Xml
		oExe = System.Reflection.Assembly.GetExecutingAssembly()
		RutaFuente = oExe.Location
		stRutaAplicacion = RutaFuente
		' Only the folder is kept, because the settings file is looked for beside the executing
		' assembly.
		stRutaAplicacion = System.IO.Path.GetDirectoryName(RutaFuente)
		oFile = New FileInfo(stRutaAplicacion & "\ElriVo.xml")

		'declaramos las variables
		Dim xmlDoc As New System.Xml.XmlDocument()
		Dim nodeApp As XmlNode

		' With no resolver, loading does not fetch DTDs or other external resources the file might
		' reference.
		xmlDoc.XmlResolver = Nothing
		xmlDoc.Load(oFile.FullName)
		' Entries are matched by the form's Name. For a form named ListadoVehiculos the keys are
		' ListadoVehiculos for the window state, and ListadoVehiculosColor1 and
		' ListadoVehiculosColor2 for the colors. Child nodes other than add are skipped.
		For Each nodeApp In xmlDoc("configuration")("Usuario")
			'recorremos el archivo completo
			If nodeApp.Name = "add" Then
				'buscamos entre todos los "add" del archivo
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					' Only the exact text "1" maximizes the form. Any other value, including "0"
					' or an empty string, gives a normal window.
					If nodeApp.Attributes.GetNamedItem("value").Value = "1" Then
						Me.WindowState = FormWindowState.Maximized
					Else
						Me.WindowState = FormWindowState.Normal
					End If
				End If
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
					' The stored value is the color name saved by _Closing, turned back into a
					' Color by ColorDesdeNombre.
					TopLeftColor.Color = ColorDesdeNombre(nodeApp.Attributes.GetNamedItem("value").Value.ToString)
				End If
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
					BottomRightColor.Color = ColorDesdeNombre(nodeApp.Attributes.GetNamedItem("value").Value.ToString)
				End If
			End If

		Next
	End Sub

	''' <summary>
	''' Mirrors Configuraciones: it reloads ElriVo.xml and overwrites the value of each matching add
	''' entry with the current window state ("1" if maximized, "0" otherwise) and the Color1/Color2
	''' names. Entries are only updated, never created, so a key missing from the file is not saved.
	''' The same path and element rules apply, and any load or save error is raised while the form
	''' is closing.
	''' </summary>
	Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim oExe As Reflection.Assembly
		Dim oFile As System.IO.FileInfo
		Dim RutaFuente As String
		Dim stRutaAplicacion As String

		'aca vamos a averiguar donde esta el Xml
		oExe = System.Reflection.Assembly.GetExecutingAssembly()
		RutaFuente = oExe.Location
		stRutaAplicacion = RutaFuente
		stRutaAplicacion = System.IO.Path.GetDirectoryName(RutaFuente)
		oFile = New FileInfo(stRutaAplicacion & "\ElriVo.xml")

		'declaramos las variables
		Dim xmlDoc As New System.Xml.XmlDocument()
		Dim nodeApp As XmlNode

		xmlDoc.XmlResolver = Nothing
		xmlDoc.Load(oFile.FullName)
		For Each nodeApp In xmlDoc("configuration")("Usuario")
			'recorremos el archivo completo
			If nodeApp.Name = "add" Then
				'buscamos entre todos los "add" del archivo
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
					If Me.WindowState = FormWindowState.Maximized Then
						nodeApp.Attributes.GetNamedItem("value").Value = "1"
					Else
						nodeApp.Attributes.GetNamedItem("value").Value = "0"

					End If
				End If
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
					' Color1 and Color2 only hold a name once ColorChanged has run during this
					' session.
					nodeApp.Attributes.GetNamedItem("value").Value = Color1
				End If
				If nodeApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
					nodeApp.Attributes.GetNamedItem("value").Value = Color2
				End If
			End If


		Next
		' Saves the whole document back to the same path, replacing the file.
		xmlDoc.Save(oFile.FullName)
	End Sub

	''' <summary>
	''' Form-level KeyPress handler attached in texto. Character code 27 (Escape) closes the form,
	''' and every other key is ignored here.
	''' </summary>
	Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If KeyAscii = 27 Then
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Resets every criteria box and description label and sets the title-on-every-page check. It
	''' also zeroes the shared Campo_clave_tablas, which the lookup handlers read to decide whether
	''' a row was chosen. Called on load and by the Limpiar button.
	''' </summary>
	Public Sub Limpiar()
		TextBox1.Text = ""
		TextBox2.Text = ""
		TextBox5.Text = ""
		TextBox6.Text = ""
		TextBox7.Text = ""
		TextBox8.Text = ""
		TextBox9.Text = ""
		TextBox10.Text = ""
		TextBox4.Text = ""
		TextBox3.Text = ""

		Label15.Text = ""
		Label16.Text = ""
		Label18.Text = ""
		Label20.Text = ""
		Label22.Text = ""
		Label30.Text = ""
		Label32.Text = ""
		Label34.Text = ""

		Label9.Text = ""
		Label7.Text = ""

		FlatCheckBox1.Checked = True
		Campo_clave_tablas = 0

		' Focus returns to the branch "from" box.
		TextBox1.Focus()

	End Sub

	'SOLO EL TEXTO
	Sub texto()
		Label1.Text = "Desde Sucursal"
		Label4.Text = "Hasta Sucursal"
		Label3.Text = "Desde Transporte"
		Label10.Text = "Hasta Transporte"
		Label17.Text = "Desde Número"
		Label14.Text = "Hasta Número"
		Label5.Text = "Desde Chofer"
		Label11.Text = "Hasta Chofer"
		Label6.Text = "Desde Marca"
		Label2.Text = "Hasta Marca"
		FlatCheckBox1.Text = "Título en Todas las Páginas"

		cmdMostrar.Text = "&Mostrar"
		Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
		cmdLimpiar.Text = "&Limpiar"
		Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
		AddHandler KeyPress, AddressOf Salir
	End Sub
	''' <summary>
	''' Limpiar clears the criteria before texto sets captions, and Configuraciones runs after both
	''' so the saved window state and colors are applied once the controls are set up. Focus ends on
	''' Mostrar, replacing the focus Limpiar put on TextBox1.
	''' </summary>
	Private Sub ListadoVehiculos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AsignarEventos(Me)
		Limpiar()
		texto()
		Configuraciones()
		cmdMostrar.Focus()
	End Sub

	'Sucursal
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		' Every criteria box follows this pattern. A character not found in StringCadena becomes 0
		' and is discarded. Enter moves focus along the ring 1, 2, 5, 6, 7, 8, 9, 10, 4, 3 and
		' back to 1, and '*' (code 42) opens a lookup. Because the StringCadena test runs first,
		' '*' reaches the lookup only if StringCadena contains it; otherwise it is just dropped.
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox2.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			' The chosen row is read from the shared Campo_clave_tablas, Campo_numero_tablas and
			' Campo_descripcion_tablas right after this call.
			Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

			' A zero key is taken as no selection, leaving the box, its Tag and its label
			' unchanged. Otherwise the key goes in Tag, the number in the box and the description
			' in the branch "from" label.
			If Campo_clave_tablas <> 0 Then
				TextBox1.Tag = Campo_clave_tablas
				TextBox1.Text = Campo_numero_tablas
				Label18.Text = Campo_descripcion_tablas
			End If
			' The '*' itself is never typed into the box.
			KeyAscii = 0
		End If
		' Setting Handled stops a discarded character from reaching the TextBox.
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox5.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox2.Tag = Campo_clave_tablas
				TextBox2.Text = Campo_numero_tablas
				Label30.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
	'Transporte
	Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox6.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Transporte", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox5.Tag = Campo_clave_tablas
				TextBox5.Text = Campo_numero_tablas
				Label20.Text = Campo_descripcion_tablas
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
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox7.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Transporte", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox6.Tag = Campo_clave_tablas
				TextBox6.Text = Campo_numero_tablas
				Label32.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	'Nro Vehiculo
	Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox8.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			' RTRIM on the description and number columns means padded values come back without
			' trailing spaces.
			Buscar_Tabla("VEHICULOS", "RTRIM(DESVEHICULO)", "CODVEHICULO", "RTRIM(NUMVEHICULO)", "Buscar Vehiculos", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox7.Tag = Campo_clave_tablas
				TextBox7.Text = Campo_numero_tablas
				Label16.Text = Campo_descripcion_tablas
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
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox9.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("VEHICULOS", "RTRIM(DESVEHICULO)", "CODVEHICULO", "RTRIM(NUMVEHICULO)", "Buscar Vehiculos", "", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox8.Tag = Campo_clave_tablas
				TextBox8.Text = Campo_numero_tablas
				Label15.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	'Chofer
	Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox10.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			' The lookup joins CHOFERES to VEHICULOS, so only drivers assigned to at least one
			' vehicle are offered. A driver on several vehicles can appear once per vehicle.
			Buscar_Tabla("CHOFERES CH INNER JOIN VEHICULOS V ON V.CODCHOFER = CH.CODCHOFER", "CH.DESCHOFER", "V.CODCHOFER", "CH.NUMCHOFER", "Buscar Chofer", " V.CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox9.Tag = Campo_clave_tablas
				TextBox9.Text = Campo_numero_tablas
				Label22.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub
	Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox4.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("CHOFERES CH INNER JOIN VEHICULOS V ON V.CODCHOFER = CH.CODCHOFER", "CH.DESCHOFER", "V.CODCHOFER", "CH.NUMCHOFER", "Buscar Chofer", " V.CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox10.Tag = Campo_clave_tablas
				TextBox10.Text = Campo_numero_tablas
				Label34.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	'Marca
	Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				TextBox3.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			' Like the driver lookup, brands come through a join with VEHICULOS, so only brands
			' used by some vehicle are listed, possibly more than once.
			Buscar_Tabla("MARCA M INNER JOIN VEHICULOS V ON V.CODMARCA = M.CODMARCA", "M.DESMARCA", "V.CODMARCA", "M.NUMMARCA", "Buscar Marca", " V.CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox4.Tag = Campo_clave_tablas
				TextBox4.Text = Campo_numero_tablas
				Label9.Text = Campo_descripcion_tablas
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
			If KeyAscii = 13 Then	'si se ha pulsado ENTER
				' Enter on the brand "to" box wraps back to TextBox1, closing the ring.
				TextBox1.Focus()
			End If
		End If
		If KeyAscii = 42 Then
			Buscar_Tabla("MARCA M INNER JOIN VEHICULOS V ON V.CODMARCA = M.CODMARCA", "M.DESMARCA", "V.CODMARCA", "M.NUMMARCA", "Buscar Marca", " V.CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")

			If Campo_clave_tablas <> 0 Then
				TextBox3.Tag = Campo_clave_tablas
				TextBox3.Text = Campo_numero_tablas
				Label7.Text = Campo_descripcion_tablas
			End If
			KeyAscii = 0
		End If
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	'Sucursal
	Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
		' Up and Down arrows walk the same ring as Enter, in both directions; from this first box
		' Up wraps to the brand "to" box. Handled keeps the TextBox from also acting on the arrow
		' key.
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox3.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox2.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox1.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox5.Focus()
				e.Handled = True
		End Select
	End Sub

	'Transporte
	Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox2.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox6.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox5.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox7.Focus()
				e.Handled = True
		End Select
	End Sub

	'Nro Vehiculo
	Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox6.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox8.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox7.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox9.Focus()
				e.Handled = True
		End Select
	End Sub

	'Chofer
	Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox8.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox10.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox9.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox4.Focus()
				e.Handled = True
		End Select
	End Sub

	'Marca
	Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox10.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox3.Focus()
				e.Handled = True
		End Select
	End Sub
	Private Sub Textbox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
		Select Case e.KeyCode
			Case Windows.Forms.Keys.Up
				TextBox4.Focus()
				e.Handled = True
			Case Windows.Forms.Keys.Down
				TextBox1.Focus()
				e.Handled = True
		End Select
	End Sub

	''' <summary>
	''' Checks each from/to pair that has both ends filled and stops at the first pair whose from is
	''' greater than its to, showing a message and focusing the to box. The comparison is on
	''' strings, so numbers compare character by character: from "9" with to "10" is rejected
	''' because "9" sorts after "10", while from "10" with to "9" passes. A pair with a blank end is
	''' not checked.
	''' </summary>
	Function Validaciones() As Boolean

		If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
			If TextBox1.Text > TextBox2.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox2.Focus()
				Return False
			End If
		End If

		If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
			If TextBox5.Text > TextBox6.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox6.Focus()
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

		' For brand the from box is TextBox4 and the to box is TextBox3, unlike the other pairs,
		' where the lower-numbered box is the from.
		If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
			If TextBox4.Text > TextBox3.Text Then
				Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
				TextBox3.Focus()
				Return False
			End If
		End If

		Return True

	End Function

	'sucursal
	Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
		' descripcion_rango receives the box, its label, the number column, the table, the
		' description column and EmpCodigo, and its return value is passed straight to Mensaje.
		' Validated fires each time focus leaves the box after validation, so this runs with
		' whatever text the box holds at that moment.
		Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
	End Sub
	Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
		Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
	End Sub

	'Transporte
	Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
		Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", EmpCodigo))
	End Sub
	Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
		Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", EmpCodigo))
	End Sub

	'Nro Vehiculo
	Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
		Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
	End Sub
	Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
		Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMVEHICULO", "VEHICULOS", "DESVEHICULO", EmpCodigo))
	End Sub

	'Chofer
	Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
		Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMCHOFER", "CHOFERES", "DESCHOFER", EmpCodigo))
	End Sub
	Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
		Mensaje(funcion.descripcion_rango(TextBox10, Label34, "NUMCHOFER", "CHOFERES", "DESCHOFER", EmpCodigo))
	End Sub

	'Marca
	Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
		Mensaje(funcion.descripcion_rango(TextBox4, Label9, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
	End Sub
	Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
		Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
	End Sub

	''' <summary>
	''' Builds condiciones from the same five pairs. A pair with both ends gives a &gt;= and a &lt;=
	''' clause, a pair with one end gives only that bound, and an empty pair adds nothing. Single
	''' quotes are doubled, so a value like O'Brien becomes 'O''Brien' in the SQL text. Lengths are
	''' not trimmed here, so a box holding only spaces still adds a clause even though Validaciones
	''' skipped it.
	''' </summary>
	Private Sub ArmarCondicion()
		condiciones = ""

		' For example, from "01" and to "05" gives "AND S.NUMSUCURSAL >= '01' AND S.NUMSUCURSAL <=
		' '05' ". The fragment uses the aliases S, V, T, CH and M, so it only fits a query that
		' defines them.
		If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
			condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Replace("'", "''") + "' "
		End If
		If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
			condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Replace("'", "''") + "'"
		End If
		If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
			condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Replace("'", "''") + "' "
		End If


		' The vehicle pair is appended before the transport pair, so the clause order differs from
		' the form's order. The filter is the same either way because every clause is joined by
		' AND.
		If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
			condiciones = condiciones + "AND V.NUMVEHICULO >= '" + TextBox7.Text.Replace("'", "''") + "' AND V.NUMVEHICULO <= '" + TextBox8.Text.Replace("'", "''") + "' "
		End If
		If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
			condiciones = condiciones + "AND V.NUMVEHICULO >= '" + TextBox7.Text.Replace("'", "''") + "'"
		End If
		If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
			condiciones = condiciones + "AND V.NUMVEHICULO <= '" + TextBox8.Text.Replace("'", "''") + "' "
		End If

		If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
			condiciones = condiciones + "AND T.NUMTRANSPORTE >= '" + TextBox5.Text.Replace("'", "''") + "' AND T.NUMTRANSPORTE <= '" + TextBox6.Text.Replace("'", "''") + "' "
		End If
		If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
			condiciones = condiciones + "AND T.NUMTRANSPORTE >= '" + TextBox5.Text.Replace("'", "''") + "'"
		End If
		If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
			condiciones = condiciones + "AND T.NUMTRANSPORTE <= '" + TextBox6.Text.Replace("'", "''") + "' "
		End If

		If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
			condiciones = condiciones + "AND CH.NUMCHOFER >= '" + TextBox9.Text.Replace("'", "''") + "' AND CH.NUMCHOFER <= '" + TextBox10.Text.Replace("'", "''") + "' "
		End If
		If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
			condiciones = condiciones + "AND CH.NUMCHOFER >= '" + TextBox9.Text.Replace("'", "''") + "'"
		End If
		If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
			condiciones = condiciones + "AND CH.NUMCHOFER <= '" + TextBox10.Text.Replace("'", "''") + "' "
		End If

		If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
			condiciones = condiciones + "AND M.NUMMARCA >= '" + TextBox4.Text.Replace("'", "''") + "' AND M.NUMMARCA <= '" + TextBox3.Text.Replace("'", "''") + "' "
		End If
		If TextBox4.Text.Length <> 0 And TextBox3.Text.Length = 0 Then
			condiciones = condiciones + "AND M.NUMMARCA >= '" + TextBox4.Text.Replace("'", "''") + "'"
		End If
		If TextBox4.Text.Length = 0 And TextBox3.Text.Length <> 0 Then
			condiciones = condiciones + "AND M.NUMMARCA <= '" + TextBox3.Text.Replace("'", "''") + "' "
		End If

	End Sub

	''' <summary>
	''' Creates a new viewer form and a new report on each call, assigns them to the shared Ver and
	''' reporte, and binds the report to the data returned by infListadovehiculos. That call
	''' receives the descriptions of the branch, transport, brand and driver pairs, the vehicle
	''' numbers as typed instead of their labels, the condiciones fragment and the constant 1. The
	''' viewer is shown non-modally, so several reports can be open at once.
	''' </summary>
	Public Sub infvehiculos()
		Ver = New VerInformes
		reporte = New Reportes.inflistadovehiculos
		reporte.SetDataSource(informe.infListadovehiculos(Label18.Text, Label30.Text, Label20.Text, Label32.Text, Label9.Text, Label7.Text, Label22.Text, Label34.Text, TextBox7.Text, TextBox8.Text, condiciones, 1))
		' Hides the group tree pane so the report uses the full viewer width.
		Ver.MyCrystalReportViewer1.DisplayGroupTree = False
		Ver.MyCrystalReportViewer1.ReportSource = reporte
		Ver.WindowState = FormWindowState.Maximized
		Ver.Show()
	End Sub

	''' <summary>
	''' When Validaciones returns False no condition is built and no viewer opens; focus is already
	''' on the offending to box.
	''' </summary>
	Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
		If Validaciones() Then
			ArmarCondicion()
			infvehiculos()
		End If
	End Sub
	''' <summary>
	''' Only the criteria are cleared; any report viewer already open stays as it is.
	''' </summary>
	Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
		Limpiar()
	End Sub

End Class

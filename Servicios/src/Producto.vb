' A product maintenance form that paints its background as a diagonal gradient between two colour
' pickers, and keeps window state, both colours and the CheckBox2 choice in ElriVo.xml beside the
' running assembly. Configuraciones reads those entries at load and _Closing writes them back.
' HabilitarBotones and DeshabilitarBotones switch the toolbar between browse mode and edit mode,
' and the section buttons show one panel at a time. _Load must run Texto before VerificarDatos
' because Texto creates dtCodigo. Modificar saves the current picture to a temporary file, and
' VerificarDatos, Limpiar and _Closing each try to delete the file named by direccionTemporal.
#Region " Librerias "
Imports System.Xml
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Reflection
#End Region

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Color1 and Color2 hold the colour names that _Closing writes back. Configuraciones rebuilds
    ''' them with ColorDesdeNombre, which accepts a known name or the hex ARGB name of a custom colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole form so OnPaintBackground draws the gradient again with the
        ' new picker colours.
        Call Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' The base method is not called, so the default background is never drawn; the gradient runs
    ''' from TopLeftColor in the top-left corner to BottomRightColor in the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' br starts as Nothing, so if the brush constructor throws (for example on an empty client
        ' rectangle while minimised), the Finally block skips Dispose and the empty Catch
        ' suppresses the error.
        Dim br As Brush
        Try
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The gradient is sized to ClientRectangle, so any resize must repaint it or the old
        ' gradient would stay stretched or cropped.
        Refresh()
    End Sub

    ''' <summary>
    ''' Precondition: ElriVo.xml must exist beside the assembly and contain configuration/Usuario,
    ''' and every add child needs key and value attributes. For a form named Producto, the keys read
    ''' are Producto, ProductoColor1, ProductoColor2 and ProductoUltimo.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Asm As Assembly = Assembly.GetExecutingAssembly
        Dim Fichero As FileInfo
        Dim NodoActual As XmlNode
        Dim StrFicheroActual As String = Asm.Location
        Dim rDatos As String = StrFicheroActual

        rDatos = Path.GetDirectoryName(StrFicheroActual)

        Fichero = New FileInfo(rDatos & "\ElriVo.xml")

        Dim Datos As New XmlDocument()
        Datos.Load(Fichero.FullName)

        ' The loop visits every child of Usuario; comments and other non-add nodes are skipped by
        ' the name test, and keys that match none of the four are ignored.
        For Each NodoActual In CType(CType(Datos("configuration"), XmlNode)("Usuario"), XmlNode)
            If NodoActual.Name = "add" Then
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only the exact value "1" maximises the window; any other value, including
                    ' "0", gives a normal window.
                    If NodoActual.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(NodoActual.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(NodoActual.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Ultimo" Then
                    ' Val reads the leading number of the text, and the result becomes a Boolean,
                    ' so "1" checks the box and "0" or non-numeric text clears it. _Load tests
                    ' this box right after, so Configuraciones must run before that test.
                    CheckBox2.Checked = Val(NodoActual.Attributes.GetNamedItem("value").Value)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones with the same file and keys, but it only overwrites values of add
    ''' entries that already exist. A key missing from the file is never created, so that setting is
    ''' lost.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim Asm As Assembly = Assembly.GetExecutingAssembly
        Dim Fichero As FileInfo
        Dim NodoActual As XmlNode
        Dim StrFicheroActual As String = Asm.Location
        Dim rDatos As String = StrFicheroActual

        rDatos = Path.GetDirectoryName(StrFicheroActual)

        Fichero = New FileInfo(rDatos & "\ElriVo.xml")

        Dim Datos As New XmlDocument()
        Datos.Load(Fichero.FullName)

        For Each NodoActual In CType(CType(Datos("configuration"), XmlNode)("Usuario"), XmlNode)
            If NodoActual.Name = "add" Then
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoActual.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoActual.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    ' Color1 and Color2 are written as they stand when the form closes, so
                    ' whatever ColorChanged last stored is what the next Configuraciones reads
                    ' back.
                    NodoActual.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    NodoActual.Attributes.GetNamedItem("value").Value = Color2
                End If
                If NodoActual.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Ultimo" Then
                    If CheckBox2.Checked = True Then
                        NodoActual.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoActual.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
            End If
        Next

        ' The settings are saved before the image cleanup, so a failure in the cleanup cannot lose
        ' them.
        Datos.Save(Fichero.FullName)
        Try
            ' Dispose and Delete share one Try, so an exception from Dispose also skips the
            ' Delete; Finally clears the picture reference in every case.
            PictureBox1.Image.Dispose()
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception

        Finally
            PictureBox1.Image = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Texto attaches this handler to the form's KeyPress. Key code 27 is Escape, and closing the
    ''' form raises _Closing, which saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)

        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, report, new, modify and delete are enabled, and save and
    ''' cancel are disabled; DeshabilitarBotones sets each of the same buttons to the opposite
    ''' state.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the code table only when CargarDatos is set. Rows.Clear needs dtCodigo to exist
    ''' already, which is why Texto has to run first.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then 'he agregado un nuevo registro 
            dtCodigo.Rows.Clear()
            ' The table is rebuilt for the current company from Principal.EmpCodigo, and
            ' AsignarDataBinds then rebinds the controls to it; the flag is cleared so the next
            ' call skips the reload.
            dtCodigo = sentProducto.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
        Try
            ' A failed delete is ignored, so this step never stops the method.
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the editor to a blank record: text, Tag values of 0 on the boxes that carry one,
    ''' currency and account controls, the date, the display labels and both checkboxes, with only
    ''' Panel0 visible.
    ''' </summary>
    Private Sub Limpiar()
        direccionImagen = ""
        direccionTemporal = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox8.Tag = 0
        TextBox8.Text = ""
        TextBox9.Tag = 0
        TextBox9.Text = ""
        TextBox10.Tag = 0
        TextBox10.Text = ""
        TextBox12.Text = ""
        TextBox17.Text = ""
        TextBox19.Text = ""
        TextBox25.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        TxtConta3.Reset = True
        TxtConta4.Reset = True
        Fecha1.ResetText()

        Label8.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label31.Text = ""
        Label34.Text = ""
        Label36.Text = ""
        Label40.Text = ""
        Label42.Text = ""
        Label51.Text = ""
        Label53.Text = ""
        Label55.Text = ""
        Label57.Text = ""
        Label59.Text = ""
        Label61.Text = ""
        Label63.Text = ""
        Label65.Text = ""
        Label67.Text = ""
        Label69.Text = ""
        Label71.Text = ""
        Label75.Text = ""
        Label31.Text = ""
        Label36.Text = ""
        Label40.Text = ""
        Label74.Text = ""

        ' Panel6 is hidden here as well, which the section buttons never do.
        Panel0.Visible = True
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel6.Visible = False

        CheckBox1.Checked = False
        CheckBox3.Checked = False
        Try
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception

        Finally
            PictureBox1.Image = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Creates the two data tables and sets every caption and tooltip; captions built from
    ''' PRODUCTO1 to PRODUCTO5 come from outside this file.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código de Barra"
        Label2.Text = "Descripción"
        Label3.Text = "Código Original"
        Label4.Text = PRODUCTO1 & "*"
        Label5.Text = PRODUCTO2 & "*"
        Label6.Text = PRODUCTO3 & "*"
        Label7.Text = PRODUCTO5 & "*"
        Label9.Text = "Unidad*"
        Label11.Text = "Estado*"
        Label13.Text = "IVA*"
        Label15.Text = "Activo"
        Label20.Text = "Moneda*"
        Label22.Text = "Costo Anterior"
        Label26.Text = "Mínimo"
        Label27.Text = "Máximo"
        Label28.Text = "Último Costo"
        Label30.Text = "Fecha de Ingreso"
        Label33.Text = "% Descuento*"
        Label35.Text = "% Comisión"
        Label37.Text = "Proveedor*"
        Label39.Text = "Costo Promedio"
        Label49.Text = PRODUCTO4 & "*"

        Label16.Text = "Cuenta Mercadería*"
        Label23.Text = "Cuenta Venta Sector Privado*"
        Label29.Text = "Cuenta Costo*"

        Label50.Text = PRODUCTO1
        Label52.Text = PRODUCTO2
        Label54.Text = PRODUCTO3
        Label56.Text = "Unidad de Medida"
        Label58.Text = "Estado"
        Label60.Text = "Activo"
        Label62.Text = "Iva"
        Label64.Text = "Moneda"
        Label66.Text = "Ultimo Costo"
        Label68.Text = "Costo Promedio"
        Label70.Text = "Fecha de Ingreso"

        Label41.Text = "Cuenta Venta Publico*"
        Label43.Text = "Controla Existencia en movimientos"

        CheckBox2.Text = "Último"

        ' Only the first three amount boxes take quantity decimals here; TxtMoneda4 to TxtMoneda6
        ' are set by DecimalMoneda from the selected currency.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"

        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        ' Texto must run only once per form; a second call would attach Salir a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The DECIMALES value of the currency whose NUMMONEDA is in TextBox12 is tested only for zero.
    ''' A value of "0", or an empty or non-numeric result that Val turns into 0, gives whole
    ''' numbers; "2" or "4" both give CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        Dim decimales As Integer
        decimales = Val(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo))
        If decimales = 0 Then
            TxtMoneda4.TxtMonedaDecimales = 0
            TxtMoneda5.TxtMonedaDecimales = 0
            TxtMoneda6.TxtMonedaDecimales = 0
        Else
            TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda5.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The order matters: events are wired first, Texto creates dtCodigo, Configuraciones loads
    ''' CheckBox2, and only then does the form jump to the last record or run VerificarDatos.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel0)
        AsignarEventos(Panel1)
        AsignarEventos(Panel2)
        AsignarEventos(Panel3)
        AsignarEventos(Panel4)
        AsignarEventos(Panel6)
        ' Limpiar runs before Texto, so it must not depend on the tables Texto creates.
        Limpiar()
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        If CheckBox2.Checked = True Then
            Call Ultimo()
        Else
            Call VerificarDatos()
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReporte.Click
    End Sub

    ''' <summary>
    ''' The section buttons map as follows: cmdVistaPrevia to Panel0, cmdGenerales to Panel1,
    ''' cmdCostos to Panel2, cmdStock to Panel3 and cmdContables to Panel4. None of them changes
    ''' Panel6.
    ''' </summary>
    Private Sub cmdImagen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVistaPrevia.Click
        Panel0.Visible = True
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
    End Sub

    Private Sub cmdGenerales_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenerales.Click
        Panel0.Visible = False
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
    End Sub

    Private Sub cmdContables_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdContables.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
    End Sub

    Private Sub cmdStock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStock.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
    End Sub

    Private Sub cmdEmpresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCostos.Click
        Panel0.Visible = False
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False

    End Sub

    ''' <summary>
    ''' Only a right click asks for the report type. An answer of "2" sets tipo to 1, and any other
    ''' text, including the empty string InputBox returns on cancel, sets tipo to 0. A left click
    ''' leaves tipo as it was.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmdReporte.MouseDown
        Dim vol As String
        If e.Button = Windows.Forms.MouseButtons.Right Then
            vol = InputBox("Ingrese el tipo de reporte" & vbCrLf & "1 Datos principales" & vbCrLf & "2 Todos los datos")
            If vol = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to edit mode on a blank record, with the cursor in TextBox1 and both checkboxes
    ''' checked as the defaults for a new record.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        Panel6.Visible = False
        TextBox1.Focus()
        CheckBox1.Checked = True
        CheckBox3.Checked = True
    End Sub

    Private Sub Modificar()
        ' TextBox1 is made read-only so the record's key cannot change while it is edited, and the
        ' cursor starts in TextBox2.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()

        Try
            If Not PictureBox1.Image Is Nothing Then
                Dim nombre As String = TextBox1.Text
                ' Each character that is not allowed in a file name is replaced with an
                ' underscore, so "A/B 1" becomes "A_B 1.jpg" in the temp folder.
                For Each c As Char In Path.GetInvalidFileNameChars()
                    nombre = nombre.Replace(c, "_"c)
                Next
                direccionImagen = Path.Combine(Path.GetTempPath(), nombre & ".jpg")
                ' The temporary path is stored so that VerificarDatos, Limpiar and _Closing can
                ' delete the copy later; any error while saving is ignored.
                direccionTemporal = direccionImagen
                PictureBox1.Image.Save(direccionImagen)

            End If
        Catch ex As Exception

        End Try


    End Sub

End Class

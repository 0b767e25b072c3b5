' Collects ranges for branch, the three product groupings, product code, a cutoff date, a currency
' and its exchange rate, turns them into SQL filter text, and opens a stock valuation report in a
' new maximized viewer window. On load the captions are set, the fields are reset to defaults
' (including the default currency with its decimals and rate), and the saved window state and
' gradient colors are read from an XML file next to the assembly. That same file is rewritten when
' the form closes. Every input box has a KeyPress handler: it filters characters against
' StringCadena, moves focus on Enter and opens a lookup on '*'. Each box also has a KeyDown
' handler that moves focus around a closed ring with Up and Down. Mostrar runs Validaciones, then
' ArmarCondicion, which fills the condicion and condicionSucursal fields, then infStockValorizado,
' which reads them, so the three must run in that order.
Option Strict Off
Option Explicit On 
Imports WinPopup
Public Class StockValorizado

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " ColorPicker "
    Private i As Int32
    ''' <summary>
    ''' Product, family, line and rubro filter as a chain of "AND ..." clauses. ArmarCondicion
    ''' rebuilds it from scratch on every Mostrar click, and infStockValorizado passes it on.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Branch filter, kept apart from condicion because the report call receives it as its own
    ''' argument. It is rebuilt alongside condicion.
    ''' </summary>
    Private condicionSucursal As String
    Private orden As String
    ''' <summary>
    ''' Decimal count for amounts: 0 when the selected currency's DECIMALES column is "0", otherwise
    ''' CANDECIMALESIMPORTE. DecimalMoneda sets it and infStockValorizado sends it to the report.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Names of the two gradient colors, filled only by ColorChanged and written to the XML file by
    ''' _Closing.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' Refresh repaints the whole form so OnPaintBackground redraws the gradient with the new
    ''' colors. Color.Name gives a known color's name, or the ARGB value in hex for a custom color,
    ''' and that text is what gets saved.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient running from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right. If the client area has zero width
    ''' or height, as when the form is minimized, the brush constructor throws; the empty Catch then
    ''' leaves the background unpainted for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' We create a LinearGradientBrush and use the TopLeftColor and BottomRightColor as start and end colors.
        Dim myBackBrush As System.Drawing.Brush = Nothing
        Try
            ' The gradient is scaled to the current ClientRectangle, so its look depends on the
            ' form's size.
            myBackBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBackBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Always "destroy" this GDI+ objects when you're done!
            If Not myBackBrush Is Nothing Then
                myBackBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A resize changes the gradient's span over the entire client rectangle, not only the newly
    ''' exposed strip, so the whole form is repainted.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Force to repaint the empty area of the form when resizing:
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, an add entry
    ''' keyed with the form name holds the window state: "1" means maximized, anything else normal.
    ''' Keys ending in Color1 and Color2 hold the gradient colors by name. doc.Load throws if the
    ''' file is missing, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Direction As String
        ' The XML file is located beside the executing assembly, not in the current working
        ' directory.
        Direction = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim dinfo As New IO.FileInfo(System.IO.Path.GetDirectoryName(Direction) + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities named in the file.
        doc.XmlResolver = Nothing
        doc.Load(dinfo.FullName)
        Dim root As Xml.XmlNode
        ' The default indexer returns the first child element with the given name. If
        ' configuration or Usuario is missing, the result is Nothing and the loop throws.
        For Each root In doc("configuration")("Usuario")
            ' Only "add" elements are read; comments, text nodes and other elements in the section
            ' are passed over.
            If root.Name = "add" Then
                ' GetNamedItem returns Nothing when an attribute is absent, so every add element
                ' must carry both key and value or .Value throws here.
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If root.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Keys are built by appending a suffix to the form name. A form named
                ' StockValorizado reads the keys StockValorizado, StockValorizadoColor1 and
                ' StockValorizadoColor2.
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(root.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(root.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next


    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: reloads the file, overwrites the value of each add entry whose key
    ''' matches this form, and saves. No entry is created when a key is missing, so all three keys
    ''' must already be present. It runs on Closing, while WindowState still reflects how the user
    ''' left the form.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Direction As String
        Direction = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Actualización de Control Box
        Dim dinfo As New IO.FileInfo(System.IO.Path.GetDirectoryName(Direction) + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(dinfo.FullName)
        Dim root As Xml.XmlNode

        For Each root In doc("configuration")("Usuario")
            If root.Name = "add" Then
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Writes "1" for maximized and "0" for anything else, which Configuraciones
                    ' reads back with its "1" check. A minimized form is therefore saved as "0"
                    ' and reopens as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        root.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        root.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    root.Attributes.GetNamedItem("value").Value = Color1
                End If
                If root.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    root.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole loaded document is saved back to the same path, so entries belonging to other
        ' forms are kept.
        doc.Save(dinfo.FullName)

    End Sub
#End Region

#Region " Datos Nuevos "
    ''' <summary>
    ''' Texto attaches this to the form's own KeyPress event; Escape (ASCII 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and its description label, the cutoff date, the options and the
    ''' currency. Focus ends on TextBox9, where both the Enter chain and the Up/Down ring begin.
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
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""

        TextBox19.Text = ""
        Label21.Text = ""
        Fecha1.ResetText()
        ' Sets the date to the first of January of the current year. Day and month are both 01, so
        ' the string parses the same under day-first and month-first cultures; ToShortDateString
        ' then formats it in the current culture.
        Fecha1.Text = CDate(("01/01/" & Now.Year)).ToShortDateString

        ' Defaults: titles on every page on, zero stock shown, summary off, alphabetical order and
        ' last cost, matching the captions Texto gives these controls.
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = False
        RadioButton1.Checked = True
        RadioButton3.Checked = True
        ' Fills the currency box, its decimals and its rate last, so the cleared TextBox19 is
        ' repopulated before focus moves.
        MonedaPredeterminada()
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Sets every caption in code. Labels for the three grouping levels use PRODUCTO1, PRODUCTO2
    ''' and PRODUCTO3, so they follow whatever names those values hold.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label41.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        FlatCheckBox2.Text = "Mostrar Stock Cero(0)"
        FlatCheckBox3.Text = "Mostrar Resumen"

        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        CheckBox4.Text = "Recalcular Stock"

        'groupbox
        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Último Costo"
        RadioButton4.Text = "Costo Promedio"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Texto is called only from _Load, so Salir is attached once. Calling Texto again would
        ' attach it a second time.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Takes row 0 of the table returned for company EmpCodigo. CODMONEDA goes into TextBox19.Tag,
    ''' the key later used for decimals and rate; NUMMONEDA is shown as text and DESMONEDA as the
    ''' description. An empty table makes Rows(0) throw; the exception is swallowed, the box stays
    ''' empty, and Finally shows the "no default currency" message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtMoneda As New DataTable
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label21.Text = dtMoneda.Rows(0).Item("DESMONEDA")

            ' Both calls read TextBox19.Tag, so they must come after the Tag is set.
            DecimalMoneda()
            MonedaCotizacion()

        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the rate of the currency in TextBox19.Tag for the date in Fecha1 and loads
    ''' COTIZACION1VENTA from the first row into TxtMoneda1. On any failure, such as no row for that
    ''' date, the base is set to "0". Finally then warns when the box is empty or zero, so the user
    ''' is asked to enter a rate by hand.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtMoneda As New DataTable
            dtMoneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha1.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtMoneda.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.TxtMonedaBase = "0"
        Finally
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two independent things: the rate box's display decimals follow the company-wide
    ''' DecimalPrincipal flag, while canDecimales follows the chosen currency's own DECIMALES
    ''' column. For example, if the flag is true and DECIMALES is "0", the rate shows
    ''' CANDECIMALESIMPORTE decimals but canDecimales is 0.
    ''' </summary>
    Private Sub DecimalMoneda()
        'DecimalPrincipal
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
#End Region

#Region " Principal "

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colors override the designer values
    ''' and the defaults set just before.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Nothing is built or shown if any range is reversed. ArmarCondicion must run before
    ''' infStockValorizado because the report call reads the fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infStockValorizado()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#End Region

#Region " Validaciones "

    ''' <summary>
    ''' Shared pattern for the lookup boxes. A character not found in StringCadena zeroes the local
    ''' KeyAscii, and e.Handled = True then drops it; KeyAscii is only a copy, so Handled is what
    ''' actually stops the key. Enter (13) moves to the next box in the chain. '*' (42) opens a
    ''' lookup, and it can only get this far if '*' itself is in StringCadena.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                ' The picked row comes back through Campo_clave_tablas, Campo_numero_tablas and
                ' Campo_descripcion_tablas. A key of "0" is taken as no selection and leaves the
                ' box and label unchanged.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' Zeroing here suppresses the '*' itself, so it never appears in the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        ' Same handling as TextBox9, for the upper branch bound; Enter continues to the first
        ' family box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' Unlike the branch boxes, the '*' check sits outside the Else. It is still reached only
        ' when '*' passed the filter, since a rejected key has already been set to 0.
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Line boxes use the LINEA table and the caption held in PRODUCTO2; the family boxes
            ' above use FAMILIA and PRODUCTO1.
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Rubro boxes use the RUBRO table and the caption held in PRODUCTO3; Enter from
            ' TextBox8 continues to the product range.
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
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
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The product lookup shows two extra columns: CODIGOORIGINAL and the entry date.
            ' CONVERT style 103 turns the date into day/month/year text. The number the box
            ' receives is CODIGOBARRA, the column ArmarCondicion filters products on.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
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
    ''' <summary>
    ''' The date box has no character filter. '*' shows the date control's own message instead of
    ''' opening a lookup, and Enter moves on to the currency.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Choosing a currency here only fills the box, Tag and label. Its decimals and rate are
    ''' refreshed by TextBox19_Validated when focus leaves.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the rate jumps to the Mostrar button, the end of the Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down move focus around a closed ring: TextBox9, TextBox10, TextBox3 through TextBox8,
    ''' TextBox1, TextBox2, Fecha1, TextBox19, TxtMoneda1, then back to TextBox9. Up from here wraps
    ''' to the rate box, and Handled keeps the arrow key from reaching the control.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate box wraps back to the first branch box, closing the ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each range box checks its value against its table when it loses focus; descripcion_rango
    ''' gets the matching description label to work with, and its return value is passed to Mensaje.
    ''' Product boxes use CODIGOBARRA, the same column as the lookup and the filter.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control holds once it has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' If the box is left empty, the default currency is reloaded. Otherwise decimals and rate are
    ''' recomputed for the currency in Tag, so the rate always follows the last currency chosen.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Checks each range only when both bounds are filled, in the order branch, family, line,
    ''' rubro, product, and stops at the first reversed pair. Values are compared as text, character
    ''' by character, matching the quoted literals ArmarCondicion sends; for example, Desde "0100"
    ''' and Hasta "0099" is rejected because "0099" sorts first.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If (TextBox9.Text.Length <> 0) And (TextBox10.Text.Length <> 0) Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                ' For the branch pair, focus goes back to the Desde box; every other pair puts it
                ' on the Hasta box.
                TextBox9.Focus()
                Return False
            End If
        End If
        If (TextBox3.Text.Length <> 0) And (TextBox4.Text.Length <> 0) Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If (TextBox5.Text.Length <> 0) And (TextBox6.Text.Length <> 0) Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        If (TextBox7.Text.Length <> 0) And (TextBox8.Text.Length <> 0) Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length <> 0) Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region " Funciones "
    ''' <summary>
    ''' Doubles each single quote so it stays inside the quoted SQL literal; 12'A becomes 12''A.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' For each pair: both bounds give "&gt;= Desde AND &lt;= Hasta" (inclusive), only Desde gives
    ''' "&gt;=", only Hasta gives "&lt;=", and neither adds nothing. Every fragment starts with
    ''' "AND", so the receiving query must already have a WHERE condition, and it must use the
    ''' aliases P, F, L, R and S. For example, TextBox3 "02" with TextBox4 empty adds AND
    ''' F.NUMFAMILIA &gt;= '02'.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Both strings are reset first, so no filter from an earlier click carries over.
        condicion = ""
        condicionSucursal = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & TextoSql(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        ' Branch bounds go into condicionSucursal instead of condicion, using the same three
        ' cases.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Turns the options into the report call's flags: mostrarTitulos is 1 for titles on every
    ''' page, tip is 0 for alphabetical and 1 for numeric order, and costo is True for last cost and
    ''' False for average cost. The description labels, the date, the currency and the rate text go
    ''' along with the two filter strings.
    ''' </summary>
    Private Sub infStockValorizado()
        Dim tip As Byte
        Dim costo As Boolean
        Dim mostrarTitulos As Byte
        If FlatCheckBox1.Checked Then
            mostrarTitulos = 1
        Else
            mostrarTitulos = 0
        End If
        If RadioButton1.Checked Then
            tip = 0
        Else
            tip = 1
        End If
        If RadioButton3.Checked Then
            costo = True
        Else
            costo = False
        End If


        ' A new viewer and a new report are created on every click, so several report windows can
        ' be open at once.
        Ver = New VerInformes
        reporte = New Reportes.infStockValorizado
        ' The report gets its data from informe.InfStockValorizadoConOpciones, called with the
        ' options assembled above.
        reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha1.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, costo, FlatCheckBox2.Checked, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, mostrarTitulos, tip))
        ' Hides the viewer's group tree panel, leaving the full window for the report.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


#End Region

End Class

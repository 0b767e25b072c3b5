' Report-criteria form for currency exchange rates. The user picks an optional currency range in
' two combo boxes and an optional date range in two date fields. cmdMostrar validates them, turns
' them into an SQL condition fragment and opens the rate report in a new viewer. The background is
' a diagonal gradient between two colour pickers. The window state and both colours are read from
' ElriVo.xml on load and written back on closing.
Imports System.Drawing.Drawing2D

Partial Public Class RangoMonedaCotizacion

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub


    '******************************************************************************
    '*****************DECLARACION DE VARIABLES GLOBALES******************************
    '********************************************************************************

#Region " Declaraciones "

    ''' <summary>
    ''' Supplies the currency list that CargarMoneda binds to both combo boxes.
    ''' </summary>
    Dim Moneda As New sentMonedas.Monedas

    Dim ds1 As DataSet
    Dim ds2 As DataSet
    Dim newRow1 As DataRow

    Dim i As Integer
    Dim condicion As String

    ''' <summary>
    ''' Colour names that _Closing writes to ElriVo.xml. They are assigned only in ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#End Region

#Region " Propiedades "

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
              TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground uses the new colours, then keeps each colour's Name, the
        ' form Configuraciones reads back on the next load.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area itself instead of calling the base painter, so the gradient
    ''' replaces the plain background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'we'll use the LinearGradientBrush
        'to create a radical painting effect 
        Dim br As Brush = Nothing

        Try
            ' The LinearGradientBrush constructor throws when the rectangle has zero width or
            ' height, for example while minimized. The Catch below lets painting skip silently in
            ' that case.
            br = New LinearGradientBrush( _
                Me.ClientRectangle, _
                Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
            '(probably) ignore
        Finally
            ' The brush wraps a GDI+ resource, so it is disposed even when painting fails.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over ClientRectangle, so a resize must repaint everything, not
        ' just the newly exposed strip.
        Me.Refresh()
    End Sub

#End Region

#Region " Procedimientos "

    ''' <summary>
    ''' Applies the saved settings from ElriVo.xml next to the executing assembly. The file must
    ''' have a configuration/Usuario element, or the loop throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim archivo As String = conf.Location
        Dim path As String = archivo
        path = System.IO.Path.GetDirectoryName(archivo)
        ' The settings file is looked up beside the running assembly, not in the current
        ' directory.
        Dim arcconfig As New System.IO.FileInfo(path + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        ' With no resolver, loading never fetches external DTDs or entities referenced by the
        ' file.
        doc.XmlResolver = Nothing

        doc.Load(arcconfig.FullName)

        Dim nodo As System.Xml.XmlNode

        ' Iterates the children of configuration/Usuario. Non-"add" nodes such as comments are
        ' skipped by the Name check.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' The key equal to the form's Name holds the window state: "1" means maximized,
                ' and any other value means normal.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form name plus a suffix; for a form named
                ' RangoMonedaCotizacion the key is RangoMonedaCotizacionColor1.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colours are stored by Color.Name. Named colours come back through Color.FromName,
                    ' and custom colours from their hexadecimal ARGB name.
                    Me.TopLeftColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim conf As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim archivo As String = conf.Location
        Dim path As String = archivo
        path = System.IO.Path.GetDirectoryName(archivo)
        Dim arcconfig As New System.IO.FileInfo(path + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing

        doc.Load(arcconfig.FullName)

        Dim nodo As System.Xml.XmlNode

        ' Only existing "add" entries are overwritten. A key absent from the file is not created,
        ' so that setting is not saved.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and Normal both store "0", so a minimized form reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next

        ' Saved on every close, including when the form is closed with Escape through Salir.
        doc.Save(arcconfig.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' 27 is the Escape character. Salir is attached to the form's KeyPress in Texto.
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    Public Sub CargarMoneda()
        ds1 = Moneda.ComBoMonedas(EmpCodigo)
        ' i is one past the current row count, so Rows(i - 1) is the row just added. With 3
        ' currencies, i = 4 and the blank row is index 3.
        i = ds1.Tables("Table").Rows.Count() + 1
        newRow1 = ds1.Tables("Table").NewRow()
        ds1.Tables("Table").Rows.Add(newRow1)
        ds1.Tables("Table").Rows(i - 1)("NUMMONEDA") = ""
        ds1.Tables("Table").Rows(i - 1)("DESMONEDA") = ""
        ' The blank row with code "0" is the "no limit" choice. Validaciones and ArmarCondicion
        ' treat SelectedValue 0 as an open end of the range.
        ds1.Tables("Table").Rows(i - 1)("CODMONEDA") = "0"

        Me.FlatComboBox1.DataSource = ds1
        Me.FlatComboBox1.DisplayMember = "Table.NUMMONEDA"
        Me.FlatComboBox1.ValueMember = "Table.CODMONEDA"
        ' Selecting the last item starts the combo on the blank row, so by default there is no
        ' lower bound.
        FlatComboBox1.SelectedIndex = FlatComboBox1.Items.Count - 1

        ' Binding both combos to the same DataSet would make them share one CurrencyManager, so
        ' choosing in one would move the other. The copy gives each its own position.
        ds2 = ds1.Copy()
        Me.FlatComboBox2.DataSource = ds2
        Me.FlatComboBox2.DisplayMember = "Table.NUMMONEDA"
        Me.FlatComboBox2.ValueMember = "Table.CODMONEDA"
        FlatComboBox2.SelectedIndex = FlatComboBox2.Items.Count - 1
    End Sub

    Private Sub Limpiar()
        condicion = ""
        Label2.Text = ""
        Label4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        ' Reloading the currencies resets both combos to the blank entry.
        CargarMoneda()
    End Sub

    Private Sub Texto()
        ds1 = New DataSet("MONEDA")
        ds2 = New DataSet("MONEDA")

        Label1.Text = "Desde Moneda"
        Label3.Text = "Hasta Moneda"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia los criterios del informe")

        ' Texto is called only from _Load, so the Escape handler is attached once.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar binds the combos before Configuraciones applies the saved window state and
        ' colours.
        AsignarEventos(Me)
        Limpiar()
        Me.Texto()
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before the report call, because infRangoMonedaCotizacion passes
        ' the condicion field it fills.
        If Validaciones() Then
            ArmarCondicion()
            infRangoMonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' Enter moves to the next field; 42 is the asterisk character, which shows the field's
        ' message.
        If Tecla = 13 Then
            Fecha2.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            cmdMostrar.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub FlatComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedValueChanged
        Try
            Label2.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(FlatComboBox1.SelectedValue), EmpCodigo)
            If Label2.Text = "0" Then
                Label2.Text = "TODOS"
            End If
        Catch Ex As Exception
            Label2.Text = ""
        End Try
    End Sub

    Private Sub FlatComboBox2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectedValueChanged
        Try
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(FlatComboBox2.SelectedValue), EmpCodigo)
            If Label4.Text = "0" Then
                Label4.Text = "TODOS"
            End If
        Catch Ex As Exception
            Label4.Text = ""
        End Try
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' With only two date fields, Up and Down both go to the other one. Handled stops further
        ' processing of the key.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub infRangoMonedaCotizacion()
        ' Each click builds a new viewer and report, so several reports can be open at once.
        Ver = New VerInformes
        reporte = New Reportes.infMonedaCotizacion
        reporte.SetDataSource(informe.InfRangoMonedaCotizacion(Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Public Function Validaciones() As Boolean
        ' Code 0 means an open end, so the order is checked only when both currencies are chosen.
        If (FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue <> 0) Then
            ' The currency numbers are compared as text, so "10" sorts before "9".
            If FlatComboBox1.Text > FlatComboBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                FlatComboBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The date order is checked only when both dates have text. An empty field is an open
            ' end.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub ArmarCondicion()
        ' Every fragment starts with AND, so the caller can append the result to an existing WHERE
        ' clause. When no criteria are set, it stays empty.
        condicion = ""

        If (FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue <> 0) Then
            ' Both bounds are inclusive. From "01" to "05", it yields AND M.NUMMONEDA >= '01' AND
            ' M.NUMMONEDA <= '05'. Single quotes are doubled so the text stays inside the SQL
            ' literal.
            condicion = condicion + "AND M.NUMMONEDA >= '" + Replace(FlatComboBox1.Text, "'", "''") + "' AND M.NUMMONEDA <= '" + Replace(FlatComboBox2.Text, "'", "''") + "' "
        End If

        ' The three currency cases are mutually exclusive, so at most one range clause is added.
        If (FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue = 0) Then
            condicion = condicion + "AND M.NUMMONEDA >= '" + Replace(FlatComboBox1.Text, "'", "''") + "'"
        End If

        If (FlatComboBox1.SelectedValue = 0 And FlatComboBox2.SelectedValue <> 0) Then
            condicion = condicion + "AND M.NUMMONEDA <= '" + Replace(FlatComboBox2.Text, "'", "''") + "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The date strings are converted by the database through CAST, so FechaCadena must be
            ' in a format the server accepts as DATETIME.
            condicion = condicion + "AND C.FECHAMOVIMIENTO >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + "' AS DATETIME) AND C.FECHAMOVIMIENTO <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND C.FECHAMOVIMIENTO >= CAST('" + Replace(Fecha1.FechaCadena, "'", "''") + "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND C.FECHAMOVIMIENTO <= CAST('" + Replace(Fecha2.FechaCadena, "'", "''") + "' AS DATETIME) "
        End If

    End Sub

#End Region


End Class

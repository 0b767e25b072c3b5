#Region " Imports " 
Imports QuaneRio
Imports Reportes

#End Region

Partial Public Class Inventario

#Region " Declaraciones "

    Private sentInventario As New QuaneRio.Inventario
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private CargarDatos As Boolean = True
    Private EstadoDetalle, Linea As Integer
    Private Color1, Color2 As String
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    'para la grilla
    Private detInventario As DataTable
    'para los productos
    Private dtDatos, dtMoneda As DataTable
    Private costo, cotiproducto, cotizacion, cantidad As Decimal
    Private canDecimales As Integer
#End Region

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        MakeTable()
        limpiar()
        'Agregamos cualquier inicialización después de la llamada a InitializeComponent()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

#Region " Funciones "

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim letra As Short
        letra = Asc(e.KeyChar)
        'SI PRESIONA ESC, CIERRA EL EDITOR
        If letra = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Me.Close()

            End If
        End If

    End Sub

    Private Sub Configuraciones()
        Dim Configuracion As System.Xml.XmlNode
        Dim Doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        Dim Sist As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Sist.Location
        Dim Archivo As New IO.FileInfo(IO.Path.GetDirectoryName(Ruta) & "\ElriVo.xml")

        Doc.XmlResolver = Nothing
        Doc.Load(Archivo.FullName)

        For Each Configuracion In Doc.Item("configuration").Item("Usuario").ChildNodes

            If Configuracion.Name = "add" Then

                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(Configuracion.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(Configuracion.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Configuracion As System.Xml.XmlNode
        Dim Doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        Dim Sist As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Sist.Location
        Dim Archivo As New IO.FileInfo(IO.Path.GetDirectoryName(Ruta) & "\ElriVo.xml")

        Doc.XmlResolver = Nothing
        Doc.Load(Archivo.FullName)

        For Each Configuracion In Doc.Item("configuration").Item("Usuario").ChildNodes

            If Configuracion.Name = "add" Then

                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Configuracion.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Configuracion.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Configuracion.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        Doc.Save(Archivo.FullName)

    End Sub

    Private Sub Inventario_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brushGradient As Drawing.Brush

        Try
            ' Gradiente de color rellenando el formulario
            brushGradient = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, 2)
            e.Graphics.FillRectangle(brushGradient, ClientRectangle)
        Catch
        Finally
            If Not brushGradient Is Nothing Then brushGradient.Dispose()
        End Try

    End Sub

    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""

        Label1.Text = ""
        Label20.Text = ""
        cmdGrabar.Text = ""

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

        'para limpiar los detalles
        detInventario.Rows.Clear()
        dgDetalle.DataSource = Nothing
        RadioButton1.Checked = True
        TextBox2.Enabled = True
        EstadoDetalle = 0
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        limpiarDetalle()
    End Sub

    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Número"
        Label4.Text = "Fecha*"
        Label8.Text = "Código*"
        Label11.Text = "Moneda*"
        Label12.Text = "Cotización"
        Label10.Text = "Cantidad"
        Label6.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"

        RadioButton1.Text = "General"
        RadioButton2.Text = "Parcial"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False

        CheckBox1.Enabled = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Salir
    End Sub

    Public Sub HabilitarBotones()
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
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

#End Region

#Region " Procedimientos  "

    Private Sub Inventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Nuevo()
    End Sub

    Private Sub Nuevo()
        limpiar()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada() 'busca la Moneda Predeterminada
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        Dim rta As Integer
        rta = MsgBox("¿Desea modificar el detalle de este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Inventario")
        If rta = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If
    End Sub

    Private Sub Grabar()
        Dim Tipo As Integer
        If TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese una Sucursal")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un comprobante")
            TextBox3.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Principal.Mensaje("No existe una Moneda Predeterminada")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detInventario.Rows.Count = 0 Then
            Principal.Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
        Else
            If RadioButton1.Checked = True Then Tipo = 1 Else Tipo = 0

            If cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = sentInventario.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, _
                 TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, _
                 0, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                 Tipo, detInventario, IpMaquina)

                If CDbl(TextBox1.Text) = 0 Then
                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

                'busca el ultimo numero de comprobante para mostrar
                TextBox4.Tag = funcion.Descripcion_Tabla("NUMINVENTARIO", "INVENTARIO", "CODINVENTARIO", TextBox1.Text, EmpCodigo)
                If TextBox4.Text <> TextBox4.Tag Then
                    TextBox4.Text = TextBox4.Tag
                    Principal.Mensaje("Registro grabado con Numero " & TextBox4.Text)
                Else
                    Principal.Mensaje("Registro grabado correctamente")
                End If

            Else

                If sentInventario.Modificar(CLng(TextBox1.Text), TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, _
                Fecha1.FechaCadena, _
                0, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                Tipo, detInventario, IpMaquina) = 0 Then

                    Principal.Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Exit Sub
                End If

                Principal.Mensaje("Registro modificado correctamente")

            End If

            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(CLng(TextBox1.Text))
            End If
        End If
    End Sub

    Private Sub Cancelar()
        Dim rta As Integer
        rta = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Inventario")
        If rta = MsgBoxResult.Yes Then
            Principal.Mensaje("Operación Cancelada")
            limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim Tipo As Integer
        If RadioButton1.Checked = True Then Tipo = 1 Else Tipo = 0
        If CheckBox1.Checked Then
            Principal.Mensaje("El inventario está cerrado y no se puede eliminar")
            Exit Sub
        End If
        Dim rta As Integer
        rta = MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Inventario")
        If rta = MsgBoxResult.Yes Then
            If sentInventario.eliminar(Val(TextBox1.Text), TextBox2.Tag, detInventario, _
                                    Tipo, EmpCodigo, UsuCodigo, _
                                    TextBox3.Tag, TextBox6.Tag, _
                                    TextBox4.Text, TxtMoneda1.TxtMonedaBase, _
                                    TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena) Then
                Principal.Mensaje("Registro eliminado correctamente")

                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Principal.Mensaje("El registro no se ha eliminado")
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        Buscar_Tabla("INVENTARIO I INNER JOIN TIPOCOMPROBANTE TC ON I.CODCOMPROBANTE = TC.CODCOMPROBANTE", _
        "CASE WHEN TIPOINVENTARIO = 0 THEN 'PARCIAL' ELSE 'GENERAL' END", "CODINVENTARIO", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMINVENTARIO)", _
        "Buscar Inventario", "I.CODEMPRESA = ", "", "", _
        "CONVERT(VARCHAR(10),FECHAINVENTARIO,103)", "Fecha")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentInventario.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODINVENTARIO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentInventario.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        DecimalMoneda()
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOINVENTARIO"))
        If RadioButton1.Checked = False Then RadioButton2.Checked = True
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentInventario.DsRecorrerDescripcion(parametro_busqueda)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINVENTARIO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        DecimalMoneda()
        RadioButton1.DataBindings.Add(New Binding("Checked", dtDescripcion, "TIPOINVENTARIO"))
        If RadioButton1.Checked = False Then RadioButton2.Checked = True
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label20.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            MonedaCotizacion()
        Catch ex As Exception
            Principal.Mensaje("No existe moneda predeterminada")
            Cancelar()

        Finally
        End Try
    End Sub

    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dtCotiz As New DataSet

            DecimalMoneda()

            dtCotiz = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtCotiz, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtCotiz, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch ex As Exception
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim dtCotiz As New DataSet
        dtCotiz = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtCotiz, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub MakeTotales()
        Dim a, total As Decimal
        Dim i As Integer
        For i = 1 To detInventario.Rows.Count
            a = detInventario.Rows(i - 1).Item("Total")
            total += a
        Next

        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

#End Region

#Region " Botones "

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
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

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            TextBox3.Focus()
        End If
        If letra = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            Fecha1.Focus()
        End If

        If letra = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            TextBox9.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", _
                "", "", "CODIGOORIGINAL", "Código Original", _
                "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If letra = 13 Then
            TxtMoneda3.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            TxtMoneda3.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            TxtMoneda4.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)
        If letra = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(CType(cmdGrabar, Button), CType(TextBox2, TextBox), CType(Label1, Label), "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(CType(cmdGrabar, Button), CType(TextBox3, TextBox), CType(Label20, Label), "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                    IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                    IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                        IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If Not TextBox4.Text = "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Not Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                        IpMaquina, EmpCodigo) Then

                        Else
                            TextBox4.Text = ""
                        End If
                    End If

                Catch
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        Principal.Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Principal.Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim printDoc As New System.Drawing.Printing.PrintDocument
                            printDoc.PrinterSettings.PrinterName = nomImpresora
                            If printDoc.PrinterSettings.IsValid = False Then
                                Principal.Mensaje("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            printDoc.Dispose()
                        End If
                    End If

                End Try

            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim f As Integer
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                For f = 1 To detInventario.Rows.Count
                    If EstadoDetalle = 2 And Not f = Linea Then
                        If detInventario.Rows(f - 1).Item("codigo") = TextBox9.Text Then
                            Principal.Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detInventario.Rows(f - 1).Item("codigo") = TextBox9.Text Then
                            Principal.Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                If EstadoDetalle = 0 OrElse TextBox9.Text <> CStr(detInventario.Rows(Linea - 1)("Codigo")) Then
                    dtDatos = sentInventario.ProductoDatos(TextBox9.Tag)
                    TextBox10.Text = CType(dtDatos.Rows(0).Item("DESPRODUCTO"), String)
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    TxtMoneda4.Text = CType(dtDatos.Rows(0).Item("ULTIMOCOSTO"), Decimal)
                    TxtMoneda18.Text = CType(dtDatos.Rows(0).Item("COSTOPP"), Decimal)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    If TextBox10.Tag <> TextBox6.Tag AndAlso CDec(TxtMoneda1.Text) <> 0 AndAlso TxtMoneda15.Text <> "" Then
                        costo = CType(TxtMoneda4.Text, Decimal)
                        cotiproducto = CType(TxtMoneda15.Text, Decimal)
                        cotizacion = CType(TxtMoneda1.Text, Decimal)
                        TxtMoneda4.TextoSQL(CStr((costo * cotiproducto) / cotizacion))

                        costo = CType(TxtMoneda18.Text, Decimal)
                        TxtMoneda18.TextoSQL(CStr((costo * cotiproducto) / cotizacion))
                    End If
                End If

            Else
                Principal.Mensaje("El codigo de producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim cantidadLinea As Decimal = CDec(TxtMoneda3.Text)
        Dim costoLinea As Decimal = CDec(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(CStr(Math.Round(cantidadLinea * costoLinea, canDecimales)))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim cantidadLinea As Decimal = CDec(TxtMoneda3.Text)
        Dim costoLinea As Decimal = CDec(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(CStr(Math.Round(cantidadLinea * costoLinea, canDecimales)))
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                RadioButton1.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
#End Region

#Region " Detalle "

    Public Sub CargarDetalle()
        detInventario.Rows.Clear()
        EstadoDetalle = 0
        Dim dtDetalle As DataTable = sentInventario.DsRecorrerDetalle(Val(TextBox1.Text))
        Dim I As Integer
        limpiarDetalle()
        Dim mycell As DataGridCell
        Dim rowcount As Integer
        Try
            For I = 0 To dtDetalle.Rows.Count - 1
                TextBox9.Tag = dtDetalle.Rows(I).Item("CODPRODUCTO")
                TextBox9.Text = dtDetalle.Rows(I).Item("CODIGOBARRA")
                TextBox10.Text = dtDetalle.Rows(I).Item("DESPRODUCTO")
                TextBox10.Tag = dtDetalle.Rows(I).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CStr(CDec(dtDetalle.Rows(I).Item("CANTIDAD")))
                TxtMoneda4.Text = CStr(CDec(dtDetalle.Rows(I).Item("COSTOULTIMO")))
                TxtMoneda18.Text = CStr(CDec(dtDetalle.Rows(I).Item("COSTOPROMEDIO")))
                TxtMoneda6.Text = Math.Round(CDec(dtDetalle.Rows(I).Item("CANTIDAD")) * CDec(dtDetalle.Rows(I).Item("COSTOULTIMO")), canDecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detInventario
            If detInventario.Rows.Count <> 0 Then
                rowcount = detInventario.Rows.Count - 1
                mycell = New DataGridCell(rowcount, 0)
                Me.dgDetalle.CurrentCell = mycell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        detInventario = New DataTable("detInventario")
        Dim LIN As New DataColumn("Lin", GetType(Long))
        Dim CODIGO As New DataColumn("Codigo", GetType(String))
        Dim PRODUCTO As New DataColumn("CodProducto", GetType(Long))
        Dim DESCRIPCION As New DataColumn("Descripcion", GetType(String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ULTIMOCOSTO As New DataColumn("UltimoCosto", GetType(String))
        Dim COSTOPROMEDIO As New DataColumn("CostoPromedio", GetType(String))
        Dim TOTAL As New DataColumn("Total", GetType(String))
        detInventario.Columns.Add(LIN)
        detInventario.Columns.Add(CODIGO)
        detInventario.Columns.Add(DESCRIPCION)
        detInventario.Columns.Add(colCantidad)
        detInventario.Columns.Add(PRODUCTO)
        detInventario.Columns.Add(COSTOPROMEDIO)
        detInventario.Columns.Add(ULTIMOCOSTO)
        detInventario.Columns.Add(TOTAL)
    End Sub

    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detInventario.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(Linea - 1)("UltimoCosto") = TxtMoneda4.Text
            detInventario.Rows(Linea - 1)("CostoPromedio") = TxtMoneda18.Text
            detInventario.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detInventario.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            Linea = Nothing
            EstadoDetalle = Nothing
        Else

            Dim dr As DataRow
            Dim I As Integer
            I = detInventario.Rows.Count + 1
            dr = detInventario.NewRow
            dr.Item("Lin") = I
            detInventario.Rows.Add(dr)
            detInventario.Rows(I - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(I - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(I - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(I - 1)("UltimoCosto") = TxtMoneda4.Text
            detInventario.Rows(I - 1)("CostoPromedio") = TxtMoneda18.Text
            detInventario.Rows(I - 1)("CodProducto") = TextBox9.Tag
            detInventario.Rows(I - 1)("Total") = TxtMoneda6.Text
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim MyTableStyle As New DataGridTableStyle
        MyTableStyle.MappingName = "detInventario"
        MyTableStyle.AlternatingBackColor = Color.LightGray
        '---Columna Id-----
        Dim LIN As New DataGridTextBoxColumn
        LIN.MappingName = "Lin"
        LIN.HeaderText = "Nº"
        LIN.Width = 50
        MyTableStyle.GridColumnStyles.Add(LIN)

        Dim CODIGO As New DataGridTextBoxColumn
        CODIGO.MappingName = "Codigo"
        CODIGO.HeaderText = "Producto"
        CODIGO.Width = 150
        MyTableStyle.GridColumnStyles.Add(CODIGO)

        Dim DESCRIPCION As New DataGridTextBoxColumn
        DESCRIPCION.MappingName = "Descripcion"
        DESCRIPCION.HeaderText = "Descripción"
        DESCRIPCION.Width = Me.Width - 620
        MyTableStyle.GridColumnStyles.Add(DESCRIPCION)

        Dim colCantidad As New DataGridTextBoxColumn
        colCantidad.MappingName = "Cantidad"
        colCantidad.HeaderText = "Cantidad"
        colCantidad.Width = 100
        colCantidad.Alignment = HorizontalAlignment.Right
        MyTableStyle.GridColumnStyles.Add(colCantidad)

        Dim ULTIMOCOSTO As New DataGridTextBoxColumn
        ULTIMOCOSTO.MappingName = "UltimoCosto"
        ULTIMOCOSTO.HeaderText = "Costo"
        ULTIMOCOSTO.Width = 100
        ULTIMOCOSTO.Alignment = HorizontalAlignment.Right
        MyTableStyle.GridColumnStyles.Add(ULTIMOCOSTO)

        Dim TOTAL As New DataGridTextBoxColumn
        TOTAL.MappingName = "Total"
        TOTAL.HeaderText = "Sub Total"
        TOTAL.Width = 100
        TOTAL.Alignment = HorizontalAlignment.Right
        MyTableStyle.GridColumnStyles.Add(TOTAL)

        MyTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(MyTableStyle)

    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()

    End Sub

    Private Sub CargarLinea()
        TextBox9.Text = CType(detInventario.Rows(Linea - 1)("Codigo"), String)
        TextBox9.Tag = detInventario.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = CType(detInventario.Rows(Linea - 1)("Descripcion"), String)
        TxtMoneda3.TextoSQL(CType(detInventario.Rows(Linea - 1)("Cantidad"), Decimal))
        TxtMoneda4.TextoSQL(CType(detInventario.Rows(Linea - 1)("UltimoCosto"), Decimal))
        TxtMoneda18.TextoSQL(CType(detInventario.Rows(Linea - 1)("CostoPromedio"), Decimal))
        TxtMoneda6.TextoSQL(CType(detInventario.Rows(Linea - 1)("Total"), Decimal))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        Dim f As Long
        Dim mycell As DataGridCell
        Dim rowcount As Integer
        If TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Producto")
            TextBox9.Focus()
        ElseIf Not IsNumeric(TxtMoneda3.Text) Then
            Principal.Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Principal.Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
        ElseIf Not IsNumeric(TxtMoneda4.Text) Then
            Principal.Mensaje("El Producto no tiene costo")
            TxtMoneda4.Focus()
        ElseIf CDec(TxtMoneda4.Text) = 0 Then
            Principal.Mensaje("El Producto no tiene costo")
            TxtMoneda4.Focus()
        Else
            For f = 1 To detInventario.Rows.Count
                If EstadoDetalle = 2 And Not f = Linea Then
                    If detInventario.Rows(f - 1).Item("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                ElseIf EstadoDetalle = 0 Then
                    If detInventario.Rows(f - 1).Item("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Next
            MakeDataSet()
            MakeDataStyle()
            limpiarDetalle()

            If detInventario.Rows.Count <= 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
            Else
                dgDetalle.DataSource = detInventario
                rowcount = detInventario.Rows.Count - 1
                mycell = New DataGridCell(rowcount, 0)
                Me.dgDetalle.CurrentCell = mycell
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
            End If
        End If
    End Sub

    Private Sub EliminarDetalle()
        Dim mycell As DataGridCell
        Dim rowcount As Integer

        If Linea <> 0 Then
            Dim rta As Integer
            rta = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Inventario")
            If rta = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim a As Integer = Linea - 1
                Dim f As Long
                Linea = Nothing
                Try
                    detInventario.Rows(a).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!")
                End Try
                For a = 0 To detInventario.Rows.Count - 1
                    detInventario.Rows(a)("Lin") = a + 1
                Next
                EstadoDetalle = Nothing
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
        End If
        If Not detInventario.Rows.Count = 0 Then
            dgDetalle.DataSource = detInventario
            rowcount = detInventario.Rows.Count - 1
            mycell = New DataGridCell(rowcount, 0)
            Me.dgDetalle.CurrentCell = mycell
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = True Then
            Try
                Dim hti As DataGrid.HitTestInfo = CType(sender, DataGrid).HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
            Catch
            Finally
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub _CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        TextBox2.Focus()
    End Sub

#End Region

End Class

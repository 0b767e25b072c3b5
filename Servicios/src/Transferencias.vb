' Records transfers of vehicles between two branches: a header (origin, destination, voucher type
' and number, date, currency and exchange rates) plus detail lines of vehicle, driver and current
' kilometres. The constructor builds the in-memory detail table and reads the gradient colours
' from ElriVo.xml, and Load sets the captions and starts a new entry. Detail lines go through
' TextBox6, TextBox9 and TxtMoneda3 into detTransferencias, which dgDetalle shows; Grabar sends
' the header and that table to SentTransferencias.Insertar. Browsing walks dtCodigo through
' BindingContext, and each record is copied into the fields by binding the controls and then
' clearing the bindings. cmdGrabar.Enabled marks edit mode throughout, cmdGrabar.Text tells a new
' voucher from a modification, and Linea with EstadoDetalle decide whether a line is appended or
' overwrites a row.
Imports System.Drawing.Printing

Public Class Transferencias

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' MakeTable must come before Limpiar, because Limpiar clears detTransferencias.Rows and
        ' would hit a null table otherwise. Configuraciones runs last so the colours it loads are
        ' in place before the first paint.
        MakeTable()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Declaraciones"
    ''' <summary>
    ''' Data-access object behind every database operation on this screen: insert, delete, the list
    ''' of transfer codes, one header, its detail lines and vehicle data.
    ''' </summary>
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Colour names kept for _Closing to write back to ElriVo.xml; ColorChanged is the only place
    ''' that sets them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' One-based Lin number of the detail row picked in the grid; 0 means no row is picked.
    ''' CargarLinea, MakeDataSet and EliminarDetalle read it as the row index plus one.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Detail entry mode: 0 appends a new row, 2 overwrites row Linea. CargarLinea sets 2, and
    ''' MakeDataSet and the navigation methods set it back to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads the list of transfer codes. Saving, cancelling,
    ''' deleting and searching set it so the list picks up changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of transfer codes for the company; its BindingContext position is the record shown
    ''' while browsing.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Header row of the transfer being shown, reloaded by AsignarDataBinds and
    ''' AsignarDataBindsBuscar.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Detail lines of the voucher being edited or shown. It is the table handed to Insertar and
    ''' Eliminar and the data source of dgDetalle.
    ''' </summary>
    Dim detTransferencias As DataTable
    Dim dtDatos As New DataTable()
    Dim dtMoneda As DataTable
    Dim Estado As Integer
    ''' <summary>
    ''' Never placed on the form; DecimalMonedas only sets its decimal count.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim Candecimales As Integer
    Dim decimales As Integer
#End Region
#Region "Propiedades de Conexion"

    ''' <summary>
    ''' Repaints at once so the new gradient shows, then stores the colour names that _Closing
    ''' saves.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the whole client
    ''' area in place of the default background. The brush constructor throws for an empty
    ''' rectangle, for example while the form is minimised; the empty Catch drops that paint, and
    ''' Finally disposes the brush only when one was made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' MakeDataStyle rebuilds the grid columns from the current form width. Any error from it is
    ''' ignored so that a resize never fails, and the Refresh repaints the gradient at the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads per-form colors from ElriVo.xml beside the assembly. It uses "add" entries under
    ''' configuration/Usuario whose key is the form name plus "Color1" or "Color2". With XmlResolver
    ''' set to Nothing, the document does not fetch external resources while loading.
    ''' </summary>
    Private Sub Configuraciones()
        ' Nothing here catches errors, so a missing ElriVo.xml or a missing configuration/Usuario
        ' element raises out of the constructor.
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim refFile As System.IO.FileInfo
        Dim cAppSettings As System.Xml.XmlNode
        Dim Ruta As String = objAssembly.Location
        Dim RutaAppSettings As String = Ruta
        RutaAppSettings = System.IO.Path.GetDirectoryName(Ruta)
        refFile = New System.IO.FileInfo(RutaAppSettings & "\ElriVo.xml")
        Dim refDoc As New System.Xml.XmlDocument()
        refDoc.XmlResolver = Nothing
        refDoc.Load(refFile.FullName)
        ' Only "add" nodes whose key is this form's Name plus "Color1" or "Color2" are used; other
        ' keys and other forms' entries are skipped.
        For Each cAppSettings In refDoc("configuration")("Usuario")
            If cAppSettings.Name = "add" Then
                If cAppSettings.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorDesdeNombre(cAppSettings.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If cAppSettings.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorDesdeNombre(cAppSettings.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run first: it creates dtCodigo, dtDescripcion and dtDatos, and Nuevo can reach
    ''' VerificarDatos (through MonedaPredeterminada and Cancelar), which needs dtCodigo to exist.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Loads the same file as Configuraciones, overwrites the value of this form's Color1 and
    ''' Color2 entries, and saves the whole document back. Missing keys are not added, so colours
    ''' persist only for forms that already have entries.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim refFile As System.IO.FileInfo
        Dim cAppSettings As System.Xml.XmlNode
        Dim Ruta As String = objAssembly.Location
        Dim RutaAppSettings As String = Ruta
        RutaAppSettings = System.IO.Path.GetDirectoryName(Ruta)
        refFile = New System.IO.FileInfo(RutaAppSettings & "\ElriVo.xml")
        Dim refDoc As New System.Xml.XmlDocument()
        refDoc.XmlResolver = Nothing
        refDoc.Load(refFile.FullName)
        For Each cAppSettings In refDoc("configuration")("Usuario")
            If cAppSettings.Name = "add" Then
                If cAppSettings.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    cAppSettings.Attributes.GetNamedItem("value").Value = Color1
                End If
                If cAppSettings.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    cAppSettings.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        refDoc.Save(refFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Esc (27) cancels the current edit when cmdCancelar
    ''' is enabled, that is in edit mode; otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27
                If cmdCancelar.Enabled Then
                    Cancelar()
                Else
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resets the header, the detail entry fields and the grid, and clears cmdGrabar.Text. Grabar
    ''' depends on that caption, so Nuevo must set it again before saving. TextBox8, which holds the
    ''' loaded transfer code, is left untouched.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox6.Text = ""

        ' Clearing rows keeps the table's columns, so the grid can be rebound later without
        ' calling MakeTable again.
        detTransferencias.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""

        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Removes every binding set by AsignarDataBinds. The controls keep the values they showed, as
    ''' plain text that can be edited freely.
    ''' </summary>
    Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

        Fecha1.DataBindings.Clear()
        ' Refreshed so the date control redraws with the value it kept after unbinding.
        Fecha1.Refresh()

        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Puts the normal-state add and delete icons back in front of their hover versions, then
    ''' empties the line entry fields: vehicle, driver, description and kilometres.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox9.Text = ""
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda8.Text = ""
    End Sub

    ''' <summary>
    ''' Creates fresh empty tables for the code list, header and vehicle data, and sets the
    ''' captions. An asterisk marks the fields Grabar requires.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Origen" & "*"
        Label4.Text = "Destino" & "*"
        Label6.Text = "Comprobante" & "*"
        Label7.Text = "Número"
        Label8.Text = "Fecha" & "*"
        Label10.Text = "Moneda" & "*"
        Label11.Text = "Cotizacion"
        Label17.Text = "Vehiculo" & "*"
        Label15.Text = "Km Actual"
        ' The kilometre field uses the quantity decimal count, not the amount one.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' These stay hidden: TextBox8 holds the transfer code, and the TxtMoneda fields hold the
        ' second rate and per-vehicle values. Grabar still requires TxtMoneda2 to be non-zero even
        ' though it is hidden.
        TextBox8.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#End Region
#Region "Botonera"
    ''' <summary>
    ''' Browse mode: saving and cancelling are off and navigation is on. Other handlers treat
    ''' cmdGrabar.Enabled = False as "not editing".
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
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

    ''' <summary>
    ''' Edit mode: only save and cancel stay active, and the detail add and delete icons appear.
    ''' </summary>
    Sub DeshabilitarBotones()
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

    ''' <summary>
    ''' Starts a new voucher with this branch (SucCodigo) as origin. The date must be set before
    ''' MonedaPredeterminada, because the exchange rate lookup uses Fecha1.FechaCadena. The txtFocus
    ''' marker is set so the next time the hidden field gets focus it clears the line fields.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Estado = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Only switches to edit mode and changes the save caption to "&amp;Grabar Mod.", which is how
    ''' Grabar knows this is a modification.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia") = vbYes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the required fields in screen order and stops at the first one that fails, with a
    ''' message and focus on that field. Val reads only the leading number, so a rate typed as
    ''' "0,00" gives 0 and is rejected.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal de Origen") : TextBox1.Focus() : Exit Sub
        ElseIf TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Destino") : TextBox2.Focus() : Exit Sub
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante") : TextBox3.Focus() : Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número") : TextBox3.Focus() : Exit Sub
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha") : Fecha1.Focus() : Exit Sub
        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda") : TextBox5.Focus() : Exit Sub
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion") : TxtMoneda1.Focus() : Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0") : TxtMoneda1.Focus() : Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion") : TxtMoneda2.Focus() : Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0") : TxtMoneda2.Focus() : Exit Sub
        ElseIf detTransferencias.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ") : TextBox6.Focus() : Exit Sub
        Else
            If cmdGrabar.Text = "&Grabar" Then
                ' Insertar returns the new transfer code, which goes into the hidden TextBox8; 0
                ' means nothing was stored.
                TextBox8.Text = SentTransferencias.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, TxtMoneda6.TxtMonedaBase)
                If TextBox8.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo") : Exit Sub
                Else
                    ' Reads back the number stored for the new code. For example, if 15 was typed
                    ' but 16 was stored, the field changes to 16 and the user is told the assigned
                    ' number.
                    TextBox4.Tag = funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
                    If TextBox4.Text <> TextBox4.Tag Then
                        TextBox4.Text = TextBox4.Tag
                        Mensaje("Registro grabado con Numero " & TextBox4.Text)
                    Else
                        Mensaje("Registro grabado correctamente")
                    End If
                End If
            Else
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' After a modification only the caption is restored. After an insert the saved record
            ' is reloaded from the database by its new code, which also looks up the printer for
            ' ImprimirComprobante.
            If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar" Else AsignarDataBindsBuscar(TextBox8.Text)
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation it clears everything, returns to browse mode and, with CargarDatos set,
    ''' reloads the code list and shows the record at the current position.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia") = vbYes Then
            Mensaje("Operación Cancelada")
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        ' A zero code means no stored transfer is loaded, so there is nothing to delete.
        If Val(TextBox8.Text) = 0 Then
        Else
            ' The code is formatted through CLng(Val()) so only digits reach the query. A positive
            ' result means an accounting entry in MOVIASIENTOMOVI references this transfer, and
            ' deleting is refused.
            If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " + CLng(Val(TextBox8.Text)).ToString() + " ") > 0 Then
                Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente")
            Else
                If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia") = vbYes Then
                    If SentTransferencias.Eliminar(TextBox8.Text, detTransferencias, TextBox1.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase) Then
                        Mensaje("Registro eliminado correctamente")
                        CargarDatos = True
                        Limpiar()
                        LimpiarDetalle()
                        VerificarDatos()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation step leaves any line edit, reloads the code list if CargarDatos asks for it,
    ''' moves the position and shows that record. The CurrencyManager keeps Position between 0 and
    ''' Count - 1, so stepping past either end stays on the first or last record.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared lookup over transfers joined to their voucher type, destination branch and
    ''' detail table. Because of the inner join on the detail table, only transfers that have detail
    ''' rows appear. A Campo_clave_tablas of 0 means the user chose nothing.
    ''' </summary>
    Sub Buscar()
        Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON T.SUCURSALDESTINO = S.CODSUCURSAL INNER JOIN TRANSFERENCIASDETALLETALLER TD ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA ", "RTRIM(S.DESSUCURSAL)", "T.CODTRANSFERENCIA", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(T.NUMTRANSFERENCIA)", "Buscar Transferencia", "T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then
            TextBox8.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, then shows the current record and clears the
    ''' flag. Repeated navigation therefore does not query the list every time.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 is bound first so it receives the code of the current dtCodigo row, and that code
    ''' then selects the header to load. With no code (0), the header fields keep whatever they held
    ''' before.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox8.DataBindings.Add((New Binding("Text", dtCodigo, "CODTRANSFERENCIA")))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        If Val(TextBox8.Text) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add((New Binding("Tag", dtDescripcion, "CODSUCURSAL")))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add((New Binding("Tag", dtDescripcion, "SUCURSALDESTINO")))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add((New Binding("Tag", dtDescripcion, "CODCOMPROBANTE")))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            ' TextBox5.Tag must be bound before DecimalMonedas runs, because that method looks up
            ' the currency's decimals by this tag.
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            ' Unbinding straight after binding leaves the first header row's values as plain,
            ' editable text. The rates are then passed to TextoSQL, after DecimalMonedas has set
            ' their decimal count.
            LimpiarDatabinds()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, except that it skips the dtCodigo binding and also looks up the
    ''' printer for this branch, voucher type and machine IP. The code is read from TextBox8, which
    ''' callers fill in before calling.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        If Val(TextBox8.Text) <> 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox1.DataBindings.Add((New Binding("Tag", dtDescripcion, "CODSUCURSAL")))
            Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))
            TextBox2.DataBindings.Add((New Binding("Tag", dtDescripcion, "SUCURSALDESTINO")))
            Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add((New Binding("Tag", dtDescripcion, "CODCOMPROBANTE")))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
            DecimalMonedas()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            LimpiarDatabinds()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Takes row 0 of the default currency query and loads its exchange rates. Any failure,
    ''' including an empty result where row 0 does not exist, shows a message and offers to cancel
    ''' the entry.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox5.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox5.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label9.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()
        Catch ex As Exception
            Mensaje("No existe moneda predeterminada") : Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sets decimal counts first, then fetches the rates for the currency in TextBox5.Tag on the
    ''' current date. Binding to "Table.Cotizacion1Venta" and unbinding at once copies that column
    ''' from the first row. Finally runs on both success and failure and warns when either rate
    ''' ended up empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMonedas()
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same bind-and-clear copy to put the selling rate of the currency in TextBox7.Tag
    ''' into the hidden TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsproducto As New DataSet
        dsproducto = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsproducto, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Rate fields get CANDECIMALESIMPORTE decimals only when DecimalPrincipal is true for the
    ''' company. Amount fields depend on the DECIMALES column of the chosen currency: "0" gives 0
    ''' decimals, and any other value, such as "2", gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMonedas()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Same rule as the amount part of DecimalMonedas, applied to the per-vehicle fields and keyed
    ''' by TextBox7.Tag.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub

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

    ''' <summary>
    ''' The "linea" marker makes txtFocus_GotFocus add the typed line when the hidden field receives
    ''' focus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Hover swap: each icon pair shows its highlighted version while the mouse is over it and the
    ''' normal one once the mouse leaves.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed by setting KeyAscii to 0, which marks the
    ''' event handled. Enter moves to the destination branch, and "*" opens the branch lookup; a key
    ''' of 0 from the lookup means nothing was picked.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    TextBox2.Focus()
                Case 42
                    Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox1.Tag = Campo_clave_tablas
                        TextBox1.Text = Campo_numero_tablas
                        Label2.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filtering as TextBox1, for the destination branch. The lookup result fills TextBox2 and
    ''' Label3, and Enter moves on to the voucher type.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    TextBox3.Focus()
                Case 42
                    Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label3.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' No character filter here. "*" opens the voucher type lookup and is always swallowed, and
    ''' Enter moves on to the date.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Fecha1.Focus()
            Case 42
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox6.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox6.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox6.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The vehicle lookup opens only in edit mode, but "*" is swallowed either way. The chosen
    ''' vehicle's description goes into TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42
                If cmdGrabar.Enabled Then
                    Buscar_Tabla("VEHICULOS V INNER JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER", "V.DESVEHICULO", "V.CODVEHICULO", "V.NUMVEHICULO", "Buscar Vehiculo", "V.CODEMPRESA = ", "", "", "CH.DESCHOFER", "Chofer", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox6.Tag = Campo_clave_tablas
                        TextBox6.Text = Campo_numero_tablas
                        TextBox7.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            Case 13
                TextBox9.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Filtered like the branch fields. Enter moves to the kilometre field and is swallowed, and
    ''' "*" opens the driver lookup.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    TxtMoneda3.Focus()
                    KeyAscii = 0
                Case 42
                    Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox9.Tag = Campo_clave_tablas
                        TextBox9.Text = Campo_numero_tablas
                    End If
                    KeyAscii = 0
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter in the kilometre field commits the line: the "linea" marker plus focus on txtFocus
    ''' lead to agregarDetalle.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
        End Select
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move through the fields in screen order, so the user can step back and
    ''' forth without the mouse.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case (e.KeyCode)
            Case Keys.Up
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The shared validator checks the typed branch number against SUCURSAL, fills the tag and
    ''' description, and returns a message text that Mensaje shows.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        ' Origin and destination are compared by their codes. For example, if both tags hold 3,
        ' the destination is cleared and focus returns to it.
        If TextBox2.Tag = TextBox1.Tag Then
            Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen")
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Runs only in edit mode while the voucher type can be edited. It fetches the printer and the
    ''' last number used for this branch, voucher type and machine IP in DETPC, and proposes the
    ''' next number.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim PrintDoc2 As PrintDocument
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If TextBox3.Tag <> 0 Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If (TextBox4.Text <> "") Then
                        ' The next number is ULTIMO + 1, and it is dropped when it goes past
                        ' RANGO2. For example, ULTIMO 150 with RANGO2 200 gives 151, while ULTIMO
                        ' 200 gives 201, which is dropped.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If

                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Runs after the Catch path too, and there TextBox4 is already empty, so a
                    ' lookup failure shows both messages. An empty number clears the voucher type
                    ' so the user must choose again.
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida")
                        Else
                            ' The configured printer name is accepted only when
                            ' PrinterSettings.IsValid confirms it exists on this machine.
                            PrintDoc2 = New PrintDocument
                            PrintDoc2.PrinterSettings.PrinterName = nomImpresora

                            If Not PrintDoc2.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            PrintDoc2.Dispose()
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
        ' The tag takes whatever Validar_Tabla returns for the driver number; a negative value
        ' only produces a warning, and the typed text stays.
        TextBox9.Tag = funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox9.Text, EmpCodigo)
        If Val(TextBox9.Tag) < 0 Then
            Mensaje("El codigo de CHOFER no existe")
        End If
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' In edit mode, an empty currency falls back to the default one; otherwise the rates are
    ''' fetched again for the typed currency on the current date.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text = "" Then Exit Sub
        TextBox6.Tag = funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox6.Text, EmpCodigo)
        ' A key of 0 means the vehicle number was not found.
        If Val(TextBox6.Tag) = 0 Then
            Mensaje("El codigo de VEHICULO no existe")
            TextBox6.Text = ""
            TextBox6.Focus()
            Exit Sub
        End If
        If Val(TextBox6.Tag) <> 0 Then
            ' Duplicate check over the one-based line numbers. When adding (mode 0), every row is
            ' compared. When editing (mode 2), the row being edited is skipped, so keeping a
            ' line's own vehicle is allowed while matching another line is not. "codigo" finds the
            ' "Codigo" column because DataTable column lookup falls back to a case-insensitive
            ' match.
            For li As Integer = 1 To detTransferencias.Rows.Count
                If EstadoDetalle = 2 And Not li = Linea Then
                    If detTransferencias.Rows(li - 1)("codigo") = TextBox6.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!")
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detTransferencias.Rows(li - 1)("codigo") = TextBox6.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            dtDatos = SentTransferencias.ProductoDatos(Val(TextBox6.Tag))
        End If
    End Sub
    ''' <summary>
    ''' After a save, asks whether to print. While no printer name is known, each OK repeats the
    ''' same DETPC lookup and IsValid check, so the loop ends only on Cancel or once that lookup
    ''' gives a valid name. It finishes by telling the user whether a printer is available.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim nb As MsgBoxResult
        Dim PrintDoc2 As PrintDocument
        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia") = vbYes Then
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                nb = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                Select Case (nb)
                    Case MsgBoxResult.Ok
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        PrintDoc2 = New PrintDocument
                        PrintDoc2.PrinterSettings.PrinterName = nomImpresora

                        If Not PrintDoc2.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        PrintDoc2.Dispose()
                    Case Else
                        Exit Do
                End Select
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")
            End If
        End If

    End Sub
    ''' <summary>
    ''' This rebuilds detTransferencias by pushing each stored line through the entry fields and
    ''' MakeDataSet. EstadoDetalle is reset to 0 here so that every line is appended rather than
    ''' overwriting one.
    ''' </summary>
    Sub CargarDetalle()
        ' Linea is cleared along with EstadoDetalle, so no earlier grid selection can point
        ' MakeDataSet at a row that no longer exists.
        detTransferencias.Rows.Clear()
        EstadoDetalle = 0
        Linea = 0
        Dim dtDetalle As DataTable
        dtDetalle = SentTransferencias.DsRecorrerDetalle(Val(TextBox8.Text))
        LimpiarDetalle()
        Try
            Dim i As Integer
            ' Each stored line is loaded into the entry fields, with decimals and the vehicle rate
            ' set, and then appended by MakeDataSet. The fields are cleared between lines so no
            ' value carries over into the next one.
            For i = 0 To dtDetalle.Rows.Count - 1
                TextBox6.Tag = dtDetalle.Rows(i)("CODPRODUCTO")
                TextBox6.Text = dtDetalle.Rows(i)("CODIGO")
                TextBox9.Tag = dtDetalle.Rows(i)("CODCHOFER")
                TextBox9.Text = dtDetalle.Rows(i)("NUMCHOFER")
                TextBox7.Text = dtDetalle.Rows(i)("DESCRIPCION")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dtDetalle.Rows(i)("CANTIDAD"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next i
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detTransferencias
            If detTransferencias.Rows.Count <> 0 Then
                Dim col As Integer = detTransferencias.Rows.Count - 1
                Dim myDataGridCell As New DataGridCell(col, 0)
                dgDetalle.CurrentCell = myDataGridCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Lin is the one-based line number and CodProducto holds the vehicle key taken from
    ''' TextBox6.Tag. Quantity and cost values are kept as strings, and the columns shown and their
    ''' order come from MakeDataStyle, not from this order.
    ''' </summary>
    Private Sub MakeTable()
        detTransferencias = New DataTable("detTransferencias")
        Dim col1 As New DataColumn("Lin", GetType(Long))
        Dim col3 As New DataColumn("Codigo", GetType(String))
        Dim col14 As New DataColumn("CodProducto", GetType(Long))
        Dim col13 As New DataColumn("CodChofer", GetType(Long))
        Dim col15 As New DataColumn("NumChofer", GetType(String))
        Dim col16 As New DataColumn("Deschofer", GetType(String))
        Dim col5 As New DataColumn("Descripcion", GetType(String))
        Dim col7 As New DataColumn("Cantidad", GetType(String))
        Dim col11 As New DataColumn("CostoUltimo", GetType(String))
        Dim col12 As New DataColumn("CostoPromedio", GetType(String))
        Dim col6 As New DataColumn("Total", GetType(String))

        detTransferencias.Columns.Add(col1)
        detTransferencias.Columns.Add(col5)
        detTransferencias.Columns.Add(col14)
        detTransferencias.Columns.Add(col13)
        detTransferencias.Columns.Add(col15)
        detTransferencias.Columns.Add(col16)
        detTransferencias.Columns.Add(col3)
        detTransferencias.Columns.Add(col7)
        detTransferencias.Columns.Add(col11)
        detTransferencias.Columns.Add(col12)
        detTransferencias.Columns.Add(col6)
    End Sub

    Private Sub MakeDataSet()

        ' Overwrite mode replaces the fields of row Linea and then returns to append mode, so the
        ' next line goes at the end.
        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1)("CodChofer") = TextBox9.Tag
            detTransferencias.Rows(Linea - 1)("NumChofer") = TextBox9.Text
            detTransferencias.Rows(Linea - 1)("DesChofer") = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox9.Text, EmpCodigo)
            detTransferencias.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            Linea = 0
            EstadoDetalle = 0
        Else

            ' A new row's Lin is the row count plus one. For example, with 3 rows the new row gets
            ' Lin 4 and sits at index 3, which the following assignments address.
            Dim lineaDT As Integer = detTransferencias.Rows.Count + 1
            Dim nRow As DataRow = detTransferencias.NewRow()
            nRow("Lin") = lineaDT
            detTransferencias.Rows.Add(nRow)
            detTransferencias.Rows(lineaDT - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(lineaDT - 1)("CodChofer") = TextBox9.Tag
            detTransferencias.Rows(lineaDT - 1)("NumChofer") = TextBox9.Text
            detTransferencias.Rows(lineaDT - 1)("DesChofer") = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox9.Text, EmpCodigo)
            detTransferencias.Rows(lineaDT - 1)("Descripcion") = TextBox7.Text

            detTransferencias.Rows(lineaDT - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(lineaDT - 1)("CodProducto") = TextBox6.Tag

        End If
    End Sub

    ''' <summary>
    ''' The style applies only because its MappingName matches the table name given in MakeTable.
    ''' The description and driver columns share whatever width is left: at a form width of 1000
    ''' each gets 380 pixels.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TextCol As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detTransferencias"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Vehiculo"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = ""
        TextCol.Width = Me.Width - 620
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesChofer"
        TextCol.HeaderText = "Chofer"
        TextCol.Width = Me.Width - 620
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Km.Actual "
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right


        TableStyle.GridColumnStyles.Add(TextCol)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps the collection from holding two styles for the same table, since
        ' this method runs on every resize and every line change.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Public so the txtFocus marker text can name it; it empties the line fields ready for a new
    ''' vehicle.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea into the entry fields and switches to overwrite mode (EstadoDetalle = 2),
    ''' so the next commit replaces this row instead of adding one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detTransferencias.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Linea - 1)("CodProducto")

        TextBox9.Text = detTransferencias.Rows(Linea - 1)("NumChofer")
        TextBox9.Tag = detTransferencias.Rows(Linea - 1)("CodChofer")

        TextBox7.Text = detTransferencias.Rows(Linea - 1)("Descripcion")
        Dim dato As Decimal = detTransferencias.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.TextoSQL(dato)
        TxtMoneda8.TextoSQL(0)

        MakeTotales()
        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Requires a vehicle and a numeric, non-zero kilometre value, then runs the same duplicate
    ''' check as TextBox6_Validated. It then adds or replaces the row, restyles the grid and selects
    ''' the last row.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Vehiculo")
            TextBox6.Focus()
            Exit Sub
        End If

        If (IsNumeric(TxtMoneda3.Text)) = False Then
            Mensaje("Ingrese una cantidad de KM")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad de KM")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        For li As Long = 1 To detTransferencias.Rows.Count
            If EstadoDetalle = 2 And Not li = Linea Then
                If detTransferencias.Rows(li - 1)("codigo") = TextBox6.Text Then
                    Mensaje("Ya existe este codigo en el detalle")
                    TextBox6.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detTransferencias.Rows(li - 1)("codigo") = TextBox6.Text Then
                        Mensaje("Ya existe este codigo en el detalle")
                        TextBox6.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()
        If detTransferencias.Rows.Count > 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim col As Integer = detTransferencias.Rows.Count - 1
            Dim myDataGridCell As New DataGridCell(col, 0)
            dgDetalle.CurrentCell = myDataGridCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' With no row picked (Linea = 0), it only refreshes the grid. Linea is cleared before the
    ''' delete so a failed delete cannot leave a stale selection behind.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Not Linea = 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia") = vbYes Then
                Dim dsEliminardetalle As New DataSet()
                Dim Linea_temp As Integer = Linea - 1
                Linea = 0
                Try
                    ' A row added with Rows.Add and not yet accepted is removed outright by
                    ' Delete, so the loop below renumbers the remaining rows 1, 2, 3 and so on.
                    ' This keeps Lin equal to row index plus one, which MakeDataSet and
                    ' CargarLinea rely on.
                    detTransferencias.Rows(Linea_temp).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For Linea_temp2 As Integer = 0 To detTransferencias.Rows.Count - 1
                    detTransferencias.Rows(Linea_temp2)("Lin") = Linea_temp2 + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
                Exit Sub
            End If
            LimpiarDetalle()
        End If
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim col As Integer = detTransferencias.Rows.Count - 1
            Dim myDataGridCell As New DataGridCell(col, 0)
            dgDetalle.CurrentCell = myDataGridCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Rows can be picked only in edit mode and with the left button.
        If cmdGrabar.Enabled = False Or e.Button = MouseButtons.Right Then cmdNuevo.Focus() : Exit Sub
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Linea takes the Lin value in column 0 of the clicked row. A click outside the rows
            ' gives a row of -1, the Item lookup throws, and the empty Catch ignores the click.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps focus off the read-only grid: it returns to the vehicle field while editing and to
    ''' cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then TextBox6.Focus() Else cmdNuevo.Focus()
    End Sub

    Private Sub MakeTotales()

    End Sub
    ''' <summary>
    ''' The hidden txtFocus acts as a dispatcher, and its text names the action to run on focus.
    ''' With "linea", the marker is switched to "agregarNuevoDetalle()" before agregarDetalle runs,
    ''' so the second check below also matches and the line fields are cleared for the next entry.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
#End Region
End Class

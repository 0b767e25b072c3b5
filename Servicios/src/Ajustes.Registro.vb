' Runs an adjustment-voucher form that switches between a browsing state (HabilitarBotones) and an
' editing state (DeshabilitarBotones). Grabar checks the header and the detail rows, then inserts
' or modifies through sentAjustes. The caption of cmdGrabar is what chooses between those two
' branches. Record navigation goes through the BindingContext of dtCodigo. VerificarDatos reloads
' that table only when the shared CargarDatos flag has been set by a save, cancel, delete or
' search. The two gradient colours come from an XML file beside the executing assembly, keyed by
' the form's Name: Configuraciones reads them and _Closing writes them back.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repainting right away makes OnPaintBackground redraw the gradient with the colours just
        ' picked.
        Me.Refresh()
        ' The colour name is what _Closing writes to the settings file and what Configuraciones
        ' reads back with ColorDesdeNombre.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a vertical gradient, TopLeftColor at the top edge and
    ''' BottomRightColor at the bottom. The base implementation is not called, so this gradient
    ''' replaces the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' If building or drawing the brush throws, for example on a zero-height client area while
        ' the form is minimized, the error is swallowed and the background stays unpainted for
        ' that pass.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The null check covers a constructor that threw. Disposing in Finally frees the
            ' brush's GDI+ resources even when FillRectangle fails.
            If brush IsNot Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from MakeDataStyle is discarded, so a resize always goes on to repaint the
    ''' gradient at the new size.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The settings file is looked up next to the executing assembly. Keys are the form's Name plus
    ''' a suffix: a form named "Ajustes" reads "AjustesColor1" and "AjustesColor2". A missing file,
    ''' a missing configuration/Usuario element, or an add node without a key attribute throws here,
    ''' because nothing is caught.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Z As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim RUTA As String = Z.Location
        Dim RUTA1 As String = RUTA
        RUTA1 = Path.GetDirectoryName(RUTA)
        Dim Archivo As New System.IO.FileInfo(RUTA1 & "\" & "ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(Archivo.FullName)
        Dim xmlNodo As XmlNode
        ' Only "add" children are examined, so comments or other elements inside Usuario are
        ' skipped.
        For Each xmlNodo In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorDesdeNombre(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorDesdeNombre(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto runs first so the captions, the empty DataTables and the Escape handler exist before
    ''' Nuevo puts the form into a blank voucher ready for input.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Only the value attributes of add entries that already exist are overwritten. If the keys are
    ''' absent, nothing is added and the colours are not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Z As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim RUTA As String = Z.Location
        Dim RUTA1 As String = RUTA
        RUTA1 = Path.GetDirectoryName(RUTA)
        Dim Archivo As New System.IO.FileInfo(RUTA1 & "\" & "ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(Archivo.FullName)
        Dim xmlNodo As XmlNode
        For Each xmlNodo In xmlDoc.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back over the same file. A failure here surfaces from the
        ' Closing handler.
        xmlDoc.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Salir is attached to KeyPress in Texto. Asc of the Escape character is 27, the same value as
    ''' Keys.Escape. While an edit is open (cmdCancelar enabled), Escape goes through Cancelar's
    ''' confirmation; otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)
        Select Case nAscii
            Case Windows.Forms.Keys.Escape 'Presionó la tecla esc.
                If cmdCancelar.Enabled = True Then
                    Cancelar()
                Else
                    Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resets the header, the detail table and the grid to an empty voucher with the "+" sign
    ''' selected.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        detAjustes.Rows.Clear()
        ' Clearing the styles and detaching the data source leaves dgDetalle blank until it is
        ' bound again.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label1.Text = ""
        Label7.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        RadioButton1.Checked = True

        ' Grabar reads this caption as its insert/modify flag, so it is blanked here; Nuevo and
        ' Modificar set it again.
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        limpiarDetalle()
    End Sub

    ''' <summary>
    ''' Removes the header bindings so the controls can be bound again. Adding a second binding for
    ''' the same property would throw.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The currency boxes have their own clearing routine, so their bindings can be dropped
    ''' separately from the header controls.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the detail-entry inputs and puts Volcar1 in front of Volcar2. The header and the
    ''' rows already in detAjustes are left alone.
    ''' </summary>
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
        ' The tables are created empty so VerificarDatos can call Rows.Clear on dtCodigo before
        ' the first load without hitting Nothing.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label28.Text = "Concepto*"
        RadioButton1.Text = "En mas (+)"
        RadioButton2.Text = "En menos (-)"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' TextBox1 is hidden: it holds the voucher code that Grabar fills after an insert and that
        ' Eliminar reads. TxtMoneda2 is also hidden, yet Grabar still requires it to be non-empty
        ' and non-zero.
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Each call to Texto attaches Salir again, so a second call would make Escape run twice.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Public Sub HabilitarBotones()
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

    ''' <summary>
    ''' TextBox2 keeps the branch code in Tag and its number in Text, with the description shown in
    ''' Label1. The date defaults to today.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' The sign buttons are disabled, so the sign chosen at insert time is passed unchanged to
    ''' sentAjustes.Modificar.
    ''' </summary>
    Private Sub Modificar()
        Dim Estado As MsgBoxResult
        Estado = MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste")
        If Estado = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, focusing the offending control. A Tag
    ''' of 0 means nothing was picked. Val reads only a leading number, so text such as "abc" gives
    ''' 0 and is rejected like a literal zero.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf TextBox7.Tag = 0 Then
            Mensaje("Ingrese un concepto")
            TextBox7.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
        Else
            Dim signo As Integer
            ' The sign is 1 for "En mas (+)" and 0 for "En menos (-)".
            If RadioButton1.Checked Then
                signo = 1
            Else
                signo = 0
            End If
            If cmdGrabar.Text = "&Grabar" Then
                TextBox1.Text = sentAjustes.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, signo, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina)
                ' A result of 0 is treated as a failed insert. The form stays in editing state so
                ' the user can retry.
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Return
                End If
                ' The stored number is read back by the new code. If it differs from the one
                ' shown, for example 16 stored while 15 was on screen, Textbox4 is updated and the
                ' message reports 16.
                Textbox4.Tag = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
                If Textbox4.Text <> Textbox4.Tag Then
                    Textbox4.Text = Textbox4.Tag
                    Mensaje("Registro grabado con Numero " + Textbox4.Text)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            Else
                If Not sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(TextBox2.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, signo, TxtMoneda12.TxtMonedaBase, detAjustes) Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Return
                Else
                    Mensaje("Registro modificado correctamente")
                End If
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' This test must come after the save and before the caption is reset. An insert
            ' rebinds to the new record, while a modification only restores the "&Grabar" caption.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(TextBox1.Text)
            End If
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation the form is cleared, set back to browsing, and reloaded from the database
    ''' with the first record bound.
    ''' </summary>
    Private Sub Cancelar()
        Dim Estado As MsgBoxResult
        Estado = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste")
        If Estado = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada")
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        ' An empty or zero code means no saved voucher is shown, so there is nothing to delete.
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        Dim signo As Integer
        If RadioButton1.Checked Then
            signo = 1
        Else
            signo = 0
        End If
        Dim Estado As MsgBoxResult
        Estado = MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste")
        If Estado = MsgBoxResult.Yes Then
            ' The header values, sign and detAjustes rows are passed along with the code. On
            ' success the form is cleared and dtCodigo is reloaded.
            If sentAjustes.Eliminar(Val(TextBox1.Text), Val(TextBox2.Tag), detAjustes, signo, EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) Then
                Mensaje("Registro eliminado correctamente")
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        VerificarDatos()
        ' Each move calls VerificarDatos first, so a save or delete since the last move is
        ' reflected before repositioning.
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the list range, so Siguiente on the last record
        ' and Anterior on the first leave the position unchanged.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' With 10 rows the last position is 9.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE)", "Buscar Ajuste", "A.CODSUCURSAL = " & SucCodigo & "  AND A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "", "", "", "", "", "", "")
        ' A key of "0" means the search was closed without a choice, so the current record is
        ' kept.
        If Not Campo_clave_tablas = "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        ' dtCodigo is replaced by a new table, so BindingContext hands out a fresh CurrencyManager
        ' for it. Clearing CargarDatos keeps later moves from querying again until the next
        ' change.
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo, SucCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

End Class

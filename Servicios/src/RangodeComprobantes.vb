''' <summary>
''' The numbering ranges of documents (Procesos > Rango de Comprobante): for each branch, document
''' type and workstation (the IP that the documents read as Principal.IpMaquina), the first and
''' last number of the range, the last number used and the printer. The data goes through
''' SentRangoComprobante; the record buttons work as in the catalog screens.
''' </summary>
Public Class RangodeComprobantes

    Dim sentRango As New SentRangoComprobante.RangoComprobante
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim Color1 As String
    Dim Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            ' An empty client area (a minimised window) makes the brush throw: that pass stays blank.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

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
    End Sub

    ''' <summary>A Tag of 0 in TextBox1 means no range is shown.</summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox2.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        Label2.Text = ""
        Label4.Text = ""
    End Sub

    Private Sub Texto()
        Label1.Text = "Sucursal"
        Label3.Text = "Comprobante"
        Label5.Text = "Puesto (IP)"
        Label6.Text = "Impresora"
        Label7.Text = "Desde Número"
        Label8.Text = "Hasta Número"
        Label9.Text = "Último Número"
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
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        HabilitarBotones()
        Recargar()
        Primero()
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>A new range starts on this workstation, at number 1.</summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox3.Text = IpMaquina
        TextBox5.Text = "1"
        TextBox1.Focus()
    End Sub

    ''' <summary>The branch, document type and workstation name the range and stay as they are.</summary>
    Private Sub Modificar()
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox3.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' The branch, document type and workstation are required, the range may not be reversed and
    ''' the last number used lies between the number before the first and the last. An empty last
    ''' number is the one before the first (nothing used yet).
    ''' </summary>
    Function Validaciones() As Boolean
        If Val(TextBox1.Tag) = 0 Then
            Mensaje("Ingrese una sucursal")
            TextBox1.Focus()
            Return False
        End If
        If Val(TextBox2.Tag) = 0 Then
            Mensaje("Ingrese un tipo de comprobante")
            TextBox2.Focus()
            Return False
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese el puesto (IP)")
            TextBox3.Focus()
            Return False
        End If
        If TextBox5.Text.Trim = "" Or TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese el rango de números")
            TextBox6.Focus()
            Return False
        End If
        If Val(TextBox6.Text) < Val(TextBox5.Text) Then
            Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
            TextBox6.Focus()
            Return False
        End If
        If TextBox7.Text.Trim = "" Then
            TextBox7.Text = CStr(Val(TextBox5.Text) - 1)
        End If
        If Val(TextBox7.Text) < Val(TextBox5.Text) - 1 Or Val(TextBox7.Text) > Val(TextBox6.Text) Then
            Mensaje("El último número debe estar dentro del rango")
            TextBox7.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>The caption of cmdGrabar tells an insert ("&amp;Grabar") from an update.</summary>
    Private Sub Grabar()
        If Not Validaciones() Then Exit Sub
        If cmdGrabar.Text = "&Grabar" Then
            If sentRango.Insertar(CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), TextBox3.Text.Trim, TextBox4.Text, CLng(Val(TextBox5.Text)), CLng(Val(TextBox6.Text)), CLng(Val(TextBox7.Text)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado: ya hay un rango para esa sucursal, comprobante y puesto")
                Exit Sub
            End If
        Else
            If sentRango.Modificar(CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), TextBox3.Text.Trim, TextBox4.Text, CLng(Val(TextBox5.Text)), CLng(Val(TextBox6.Text)), CLng(Val(TextBox7.Text)), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        Dim sucursal As Long = CLng(Val(TextBox1.Tag))
        Dim comprobante As Long = CLng(Val(TextBox2.Tag))
        Dim ip As String = TextBox3.Text.Trim
        TerminarEdicion()
        Recargar()
        Ubicar(sucursal, comprobante, ip)
    End Sub

    Private Sub Cancelar()
        TerminarEdicion()
        Mostrar()
    End Sub

    Private Sub TerminarEdicion()
        TextBox1.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        cmdNuevo.Focus()
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        Dim FrmM As New frmMensaje
        FrmM.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
        FrmM.ShowDialog()
        If FrmM.DialogResult = DialogResult.Yes Then
            If sentRango.Eliminar(CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), TextBox3.Text.Trim, UsuCodigo, EmpCodigo) Then
                Recargar()
                Mostrar()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        FrmM.Dispose()
        cmdNuevo.Focus()
    End Sub

    Private Sub Recargar()
        dtCodigo = sentRango.DsRecorrerCodigo(EmpCodigo)
    End Sub

    Private Sub Primero()
        Me.BindingContext(dtCodigo).Position = 0
        Mostrar()
    End Sub
    Private Sub Anterior()
        ' The position stays within the rows, so stepping past either end stays on the end row.
        Me.BindingContext(dtCodigo).Position -= 1
        Mostrar()
    End Sub
    Private Sub Siguiente()
        Me.BindingContext(dtCodigo).Position += 1
        Mostrar()
    End Sub
    Private Sub Ultimo()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Mostrar()
    End Sub

    ''' <summary>The search lists the ranges by document type; the chosen one is shown.</summary>
    Private Sub Buscar()
        Buscar_Tabla("DETPC D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE", _
                     "TC.DESCOMPROBANTE", "D.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Rango de Comprobante", "D.CODEMPRESA = ", "", "", _
                     "D.CODCOMPROBANTE", "Código Comprobante", "D.IP", "Puesto", "S.DESSUCURSAL", "Sucursal", "", "", "")
        If Val(Campo_clave_tablas) <> 0 Then
            Ubicar(CLng(Val(Campo_clave_tablas)), CLng(Val(Campo1_clave)), Campo2_clave)
        End If
    End Sub

    ''' <summary>Moves to the range of that branch, document type and workstation and shows it.</summary>
    Public Sub Ubicar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String)
        For i As Integer = 0 To dtCodigo.Rows.Count - 1
            If dtCodigo.Rows(i)("CODSUCURSAL") = codSucursal And dtCodigo.Rows(i)("CODCOMPROBANTE") = codComprobante And dtCodigo.Rows(i)("IP") = ip Then
                Me.BindingContext(dtCodigo).Position = i
                Exit For
            End If
        Next
        Mostrar()
    End Sub

    ''' <summary>Shows the range at the current position, or clears the screen when there is none.</summary>
    Private Sub Mostrar()
        Limpiar()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        Dim clave As DataRow = dtCodigo.Rows(Me.BindingContext(dtCodigo).Position)
        dtDescripcion = sentRango.DsRecorrerDescripcion(clave("CODSUCURSAL"), clave("CODCOMPROBANTE"), clave("IP"), EmpCodigo)
        If dtDescripcion.Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = dtDescripcion.Rows(0)
        TextBox1.Tag = fila("CODSUCURSAL")
        TextBox1.Text = fila("NUMSUCURSAL")
        Label2.Text = fila("DESSUCURSAL")
        TextBox2.Tag = fila("CODCOMPROBANTE")
        TextBox2.Text = fila("NUMCOMPROBANTE")
        Label4.Text = fila("DESCOMPROBANTE")
        TextBox3.Text = fila("IP")
        TextBox4.Text = fila("IMPRESORA")
        TextBox5.Text = CLng(fila("RANGO1"))
        TextBox6.Text = CLng(fila("RANGO2"))
        TextBox7.Text = CLng(fila("ULTIMO"))
    End Sub

    ''' <summary>Enter moves on; in branch and document type, '*' opens the search.</summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            SelectNextControl(CType(sender, Control), True, True, False, True)
            e.Handled = True
        End If
        If KeyAscii = 42 And cmdGrabar.Enabled And Not CType(sender, TextBox).ReadOnly Then
            If sender Is TextBox1 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Val(Campo_clave_tablas) <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            ElseIf sender Is TextBox2 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Val(Campo_clave_tablas) <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>While editing, a typed branch or document number takes its code and description.</summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.ReadOnly Then Exit Sub
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.ReadOnly Then Exit Sub
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

End Class

' Lets the user pick a workshop work order, by typing its number or pressing '*' to search, and,
' after a Yes confirmation, change its state through the SentOrdenTrabajoTaller object.
' TextBox3.Text holds the visible order number and TextBox3.Tag the internal order code; Limpiar
' resets the Tag to 0 and blanks the other fields. Leaving TextBox3 or choosing from the search
' sets the Tag and fills the vehicle and date fields. The button then checks the REVISADO flag for
' that code before asking. The form background is a diagonal gradient between two color pickers,
' repainted on color change and resize.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports SentOrdenTrabajoTaller.SentOrdenTrabajoTaller
Imports WinPopup

Partial Public Class AbrirOrdenTrabajo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Shared by every run of AbrirOrdendeTrabajo; its cambiaestadoordentrabajo call performs the
    ''' state change.
    ''' </summary>
    Dim ordenTaller As New SentOrdenTrabajoTaller.SentOrdenTrabajoTaller
    Dim color1 As String
    Dim color2 As String

    'Codigo para cambiar el color del Formulario
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Keeps the chosen colors' names as text in the form-level fields color1 and color2.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString


    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            ' LinearGradientBrush throws on a rectangle with zero width or height, such as a
            ' minimized window, so the empty Catch just skips painting and br stays Nothing.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try

    End Sub


    'Codigo para salir con ESC y asignar combinaciones de Teclas
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so the gradient is recomputed for the new client size.
        Me.Refresh()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub AbrirOrdenTrabajo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()              'llama rutina limpiar
        Configuraciones()      ' llama rutina para colocar la informacion de la empres en el formulario

        TextBox3.Focus()

        AddHandler Me.KeyPress, AddressOf Salir 'reconoce la tecla ESC
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no order is selected; the rest of the form reads the order code from
        ' here, not from the Text.
        TextBox3.Tag = 0 'limpio las cajas e textos de la pantalla 
        TextBox3.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
    End Sub
    Private Sub AbrirOrdendeTrabajo()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese el Numero de la Orden de Trabajo")
            TextBox3.Focus()
        Else
            '== Inicio Verificar que la transaccion no esta liberada
            If (funcion.Validar_Tabla("REVISADO", "ORDENTRABAJOTALLER", "CODORDENTALLER", Val(TextBox3.Tag), EmpCodigo) <> 1) Then
                ' Any Validar_Tabla result other than 1 for REVISADO ends the process here, before
                ' the confirmation dialog is built.
                Mensaje("Este proceso ya fue liberado")
                Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If
            '== Fin Verificar que la transaccion no esta liberada
            Dim r As New frmMensaje
            r.lblMensaje.Text = "Esta seguro de realizar este Proceso "
            r.ShowDialog()
            ' Only a Yes answer changes the state; any other result just disposes the dialog and
            ' refocuses.
            If r.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' The internal code from the Tag is passed, not the order number typed in the box.
                If ordenTaller.cambiaestadoordentrabajo(Val(TextBox3.Tag)) Then
                    Mensaje("Proceso realizado correctamente")

                    ' Clears the form only on success, so after a failure the same order stays
                    ' loaded for a retry.
                    Limpiar()
                Else
                    Mensaje("El registro no se realizo")
                End If

            End If
            r.Dispose()
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) moves focus to the button, which makes TextBox3 lose focus and run its
        ' Validated lookup.
        If KeyAscii = 13 Then
            bt_abrir.Focus()
        End If
        If KeyAscii = 42 Then 'Llama al formbuscador
            ' The search lists only orders with REVISADO = 1, and the chosen row comes back in the
            ' Campo_*_tablas variables.
            Buscar_Tabla("ORDENTRABAJOTALLER OT INNER JOIN VEHICULOS V ON OT.CODVEHICULO = V.CODVEHICULO ", "V.DESVEHICULO", _
                       "OT.CODORDENTALLER", "OT.NUMORDENTALLER", "Buscar Orden Trabajo Taller", _
                       "OT.REVISADO = 1 AND OT.CODEMPRESA = ", "", "", "OT.TOTAL", "Total", _
                       "CONVERT(VARCHAR, OT.FECHAENTRADA, 103)", "Fecha Entrada", "CONVERT(VARCHAR, OT.SALIDAREAL, 103)", "Fecha Salida", "", "", "")
            ' A key of "0" means the search closed with no row chosen, so the fields are left
            ' untouched.
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                TextBox1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(20),FECHAENTRADA,103)", "ORDENTRABAJOTALLER", "NUMORDENTALLER", Campo_numero_tablas, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(20),SALIDAREAL,103)", "ORDENTRABAJOTALLER", "NUMORDENTALLER", Campo_numero_tablas, EmpCodigo)
            End If
            ' Marks the '*' key as handled so the asterisk is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text <> "" Then
            ' Turns the typed number into the internal code; a result of 0 or less is treated as
            ' not found.
            TextBox3.Tag = funcion.Validar_Tabla("CODORDENTALLER", "ORDENTRABAJOTALLER", "NUMORDENTALLER", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag > 0 Then
                TextBox3.Text = funcion.Descripcion_Tabla("NUMORDENTALLER", "ORDENTRABAJOTALLER", "CODORDENTALLER", Val(TextBox3.Tag), EmpCodigo)
                Dim CodVehi As Long
                Dim NumVehi As String
                ' The vehicle description takes three lookups: order number to vehicle code, code
                ' to vehicle number, number to description.
                CodVehi = funcion.Validar_Tabla("CODVEHICULO", "ORDENTRABAJOTALLER", "NUMORDENTALLER", TextBox3.Text, EmpCodigo)
                NumVehi = funcion.Descripcion_Tabla("NUMVEHICULO", "VEHICULOS", "CODVEHICULO", CodVehi, EmpCodigo)
                Label2.Text = funcion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "NUMVEHICULO", NumVehi, EmpCodigo)
                TextBox1.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(20),FECHAENTRADA,103)", "ORDENTRABAJOTALLER", "NUMORDENTALLER", TextBox3.Text, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(20),SALIDAREAL,103)", "ORDENTRABAJOTALLER", "NUMORDENTALLER", TextBox3.Text, EmpCodigo)
                bt_abrir.Focus()
            Else
                Mensaje("La orden de trabajo no existe o esta liberada verifique")
                Limpiar()
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_abrir.Click
        AbrirOrdendeTrabajo()


    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class

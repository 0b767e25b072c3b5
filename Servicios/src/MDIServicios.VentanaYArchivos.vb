' Menu handlers of the main MDI window open child forms, check the logged-in user's access,
' arrange and close windows, and end or restart the session. Most catalog entries follow one path:
' set the shared ModuloCodigo, ask sentFuncion.Entrar_OpciondeMenu whether the user may enter,
' open the form through AbreForm, then pass the form's buttons to a permission routine. Every
' check reads the shared values UsuCodigo, EmpCodigo and NumSistemas, and UsuNivel decides which
' menu items a user may reach. The load handler fills the title and status labels and starts
' Timer1, whose ticks show Panel2 only while no child is open.
Imports System.Windows.Forms
Imports Servicios.BD
Imports WinPopup
Partial Public Class MDIServicios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a child inside this window unless an open child already has the same Name. In that
    ''' case the new instance is disposed and the existing child gets focus, so callers create the
    ''' instance first and must not count on it being shown.
    ''' </summary>
    Public Sub AbreForm(ByVal formulario As Form)
        For i As Integer = 0 To Me.MdiChildren.Length - 1
            Dim Formu As Form = Me.MdiChildren(i)
            If Formu.Name Is formulario.Name Then
                formulario.Dispose()
                Formu.Focus()
                Exit Sub
            End If
        Next
        ' Setting MdiParent before Show makes the form appear inside this window's client area
        ' instead of as a separate top-level window.
        formulario.MdiParent = Me
        formulario.Show()
        Me.Refresh()
    End Sub

    Private Sub MDIStock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Forces a full repaint of the main window each time it is resized.
        Me.Refresh()
    End Sub

    Private Sub MenuMadre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuMadre.Click
        ' The form is built before the access check, so a denied user still causes one instance to
        ' be created and then dropped.
        Dim madre = New Madre
        ModuloCodigo = "Madre"
        ' ModuloCodigo is shared state and must be set before this call, which receives it with
        ' the user, company and system codes; False keeps the form from opening.
        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' Unlike most catalog entries, no button permissions are applied after this form
            ' opens.
            Call AbreForm(madre)
        End If
    End Sub

    Private Sub MenuSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSalir.Click
        ' Collection, Close and Dispose run first; End then stops the process at once, without
        ' raising further form events.
        GC.Collect()
        Me.Close()
        Me.Dispose(True)
        End
    End Sub

    Private Sub MenuConfiguracion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuConfiguracion.Click
        Dim frm As New Configuracion
        ' Only level 1 users get the configuration dialog. For any other level the click does
        ' nothing and shows no message.
        If UsuNivel = 1 Then
            frm.ShowDialog()
            ' The modal dialog has returned by this point, so the instance can be disposed right
            ' away.
            frm.Dispose()
        End If
    End Sub


    Private Sub MenuEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEmp.Click
        Dim Empresa = New Empresa
        ModuloCodigo = "Empresa"
        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' The form is opened first, and then its navigation, delete, search, new and modify
            ' buttons go to Otorgarpermisos_sin_reporte with the module code, user, company and
            ' the four table-name strings.
            Call AbreForm(Empresa)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Empresa.cmdAnterior, Empresa.cmdPrimero, Empresa.cmdSiguiente, Empresa.cmdUltimo, Empresa.cmdEliminar, Empresa.cmdBuscar, Empresa.cmdNuevo, Empresa.cmdModificar, EmpCodigo) = False Then
                ' A False result only shows this notice. The form stays open.
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEmpresa.Click
        ' The session ends by closing and disposing this window, then calling Main again from
        ' inside this handler.
        Me.Close()
        Me.Dispose()
        ' The closed window's pending messages are handled first, so that they don't end the
        ' login's own message loop.
        Application.DoEvents()
        Main()
    End Sub

    Private Sub MenuCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCerrar.Click
        ' The upper bound is read once from the starting count, and index 0 is closed on every
        ' pass because each Close removes that child and shifts the rest down. With three children
        ' open, MdiChildren(0) is closed three times.
        For i As Integer = 0 To Me.MdiChildren.Length - 1
            Me.MdiChildren(0).Close()
        Next
        Me.Refresh()
    End Sub

    Private Sub MenuCascada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCascada.Click
        ' The three layout entries only rearrange the open children; none of them opens or closes
        ' a form.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub MenuHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub MenuVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub MenuAcercaDe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuAcercaDe.Click
        ' The about box is modal and is disposed as soon as the user closes it.
        Dim frm As New AcercaDe
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    Private Sub MDIStock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Moves WinPopup1 to the front of the z-order so other controls on the main window don't
        ' cover it.
        Me.WinPopup1.BringToFront()
        ' The item is shown only to level 1 users, the same level that Configuracion requires.
        If UsuNivel = 1 Then
            Me.MenuItem39.Visible = True
        Else
            Me.MenuItem39.Visible = False
        End If

        Me.Text = "TALLER" & " - " & EmpDescripcion
        ' The branch name comes from funcion.Descripcion_Tabla, given the description column, the
        ' table, the key column, the current branch code as text and the company code.
        Me.Label1.Text = "SUCURSAL = " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)

        Me.Label2.Text = "USUARIO  = " & UsuDescripcion & " - "
        ' Levels 1 to 3 get a role name. Any other level leaves the label ending in " - ".
        Select Case UsuNivel
            Case 1
                Me.Label2.Text = Me.Label2.Text & "ADMINISTRADOR"
            Case 2
                Me.Label2.Text = Me.Label2.Text & "SUPERVISOR"
            Case 3
                Me.Label2.Text = Me.Label2.Text & "OPERADOR"
        End Select
        ' Enabling Timer1 starts the periodic check that shows or hides Panel2.
        Me.Timer1.Enabled = True

    End Sub

    Private Sub MenuItem31_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        ' This report form follows the same access check as the catalogs. The module code here is
        ' a full phrase, and it must match the module name used by the access check.
        Dim Rango_Moneda_Cotizacion = New RangoMonedaCotizacion
        ModuloCodigo = "Rango de Monedas y Cotizaciones"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(Rango_Moneda_Cotizacion)
            ' Report forms go to Otorgarpermisos_reportes with only their cmdMostrar button
            ' instead of the eight record buttons.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Rango_Moneda_Cotizacion.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If

        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The panel is visible only while no child window is open. Each tick polls the child
        ' count, because this class has no handler for a child closing.
        If Me.MdiChildren.Length = 0 Then
            Panel2.Visible = True
        Else
            Panel2.Visible = False
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' This entry uses the same check, open and permissions sequence as the company entry, with
        ' the module code Producto.
        Dim Producto = New Producto
        ModuloCodigo = "Producto"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(Producto)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Producto.cmdAnterior, Producto.cmdPrimero, Producto.cmdSiguiente, Producto.cmdUltimo, Producto.cmdEliminar, Producto.cmdBuscar, Producto.cmdNuevo, Producto.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If

        End If
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        ' The module code keeps its accent and is passed to both permission calls exactly as
        ' written.
        Dim pais = New Pais
        ModuloCodigo = "País"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(pais)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", pais.cmdAnterior, pais.cmdPrimero, pais.cmdSiguiente, pais.cmdUltimo, pais.cmdEliminar, pais.cmdBuscar, pais.cmdNuevo, pais.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        ' This entry follows the same sequence, for the Departamento module.
        Dim depart = New Departamento
        ModuloCodigo = "Departamento"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(depart)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", depart.cmdAnterior, depart.cmdPrimero, depart.cmdSiguiente, depart.cmdUltimo, depart.cmdEliminar, depart.cmdBuscar, depart.cmdNuevo, depart.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' This entry follows the same sequence, for the Cliente module.
        Dim cliente = New Cliente
        ModuloCodigo = "Cliente"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(cliente)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cliente.cmdAnterior, cliente.cmdPrimero, cliente.cmdSiguiente, cliente.cmdUltimo, cliente.cmdEliminar, cliente.cmdBuscar, cliente.cmdNuevo, cliente.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        ' This entry follows the same sequence, for the Ciudad module.
        Dim ciudad = New Ciudad
        ModuloCodigo = "Ciudad"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(ciudad)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ciudad.cmdAnterior, ciudad.cmdPrimero, ciudad.cmdSiguiente, ciudad.cmdUltimo, ciudad.cmdEliminar, ciudad.cmdBuscar, ciudad.cmdNuevo, ciudad.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        ' This entry follows the same sequence for the Sucursal module, the same branch table
        ' whose description appears in Label1.
        Dim Sucursal = New Sucursal
        ModuloCodigo = "Sucursal"
        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(Sucursal)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Sucursal.cmdAnterior, Sucursal.cmdPrimero, Sucursal.cmdSiguiente, Sucursal.cmdUltimo, Sucursal.cmdEliminar, Sucursal.cmdBuscar, Sucursal.cmdNuevo, Sucursal.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ' This entry follows the same sequence, for the Zona module.
        Dim zona = New Zona
        ModuloCodigo = "Zona"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(zona)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", zona.cmdAnterior, zona.cmdPrimero, zona.cmdSiguiente, zona.cmdUltimo, zona.cmdEliminar, zona.cmdBuscar, zona.cmdNuevo, zona.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        ' The module code is a phrase with spaces. It is sent unchanged to both the access check
        ' and the button permission routine.
        Dim TiposComprobantes = New TipoComprobante
        ModuloCodigo = "Tipo de Comprobante"

        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(TiposComprobantes)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", TiposComprobantes.cmdAnterior, TiposComprobantes.cmdPrimero, TiposComprobantes.cmdSiguiente, TiposComprobantes.cmdUltimo, TiposComprobantes.cmdEliminar, TiposComprobantes.cmdBuscar, TiposComprobantes.cmdNuevo, TiposComprobantes.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The module code combines two words with a dash and accents, and it is passed as written
        ' to both permission calls.
        Dim Tecnico = New Tecnico
        ModuloCodigo = "Técnico - Recepción"
        If (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False) Then
            MsgBox("Acceso Denegado", +MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' If a Tecnico child is already open, AbreForm disposes this instance, yet the
            ' permission call below still receives its buttons.
            Call AbreForm(Tecnico)
            ' alta
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Tecnico.cmdAnterior, Tecnico.cmdPrimero, Tecnico.cmdSiguiente, Tecnico.cmdUltimo, Tecnico.cmdEliminar, Tecnico.cmdBuscar, Tecnico.cmdNuevo, Tecnico.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", +MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

End Class

' Handlers for the main window's menu items, each opening one maintenance or report form only
' after checking the current user's rights. Every handler follows the same sequence. It writes a
' module name into the shared ModuloCodigo field, then asks sentFuncion.Entrar_OpciondeMenu
' whether the user (UsuCodigo) of company EmpCodigo under system NumSistemas may enter that
' module. If so, it opens the form and passes that form's command buttons to an Otorgarpermisos
' routine. Data-entry forms hand over eight navigation and editing buttons; report forms hand over
' a single button.
Partial Public Class MDIServicios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the material-returns form, which has the full set of record buttons. ModuloCodigo is
    ''' assigned first so that the entry check and the permission call below receive the same module
    ''' name.
    ''' </summary>
    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        Dim ofrm As DevolucionMateriales = New DevolucionMateriales
        ModuloCodigo = "Devolucion de Materiales"

        ' Entrar_OpciondeMenu grants entry on any non-zero result; only a result of exactly 0
        ' leads to the "Acceso Denegado" branch.
        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            ' Here AbreForm receives the form before the button permissions are applied. The
            ' buttons are read from this same ofrm instance afterwards.
            AbreForm(ofrm)
            ' The four literal strings are table names for the permission lookup and are the same
            ' in every handler. The eight buttons are listed in a fixed order: Anterior, Primero,
            ' Siguiente, Ultimo, Eliminar, Buscar, Nuevo, Modificar. A False result only produces
            ' the message below.
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                ' The form opened above is not closed in this branch. It stays open with its
                ' buttons in whatever state the permission call left them.
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            ' Reached only when Entrar_OpciondeMenu returned 0. In that case the form object
            ' created above is never opened.
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Report-style form: it uses Otorgarpermisos_reportes, which controls a single button,
    ''' cmdMostrar, instead of the eight record buttons.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        Dim ofrm As ControlCargaDevolucionMateriales = New ControlCargaDevolucionMateriales
        ModuloCodigo = "ControlCargaDevolucionMateriales"
        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            ' Only cmdMostrar and EmpCodigo follow the table names, because the report form
            ' exposes just this one action button to the permission routine.
            If Not (sentFuncion.Otorgarpermisos_reportes( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdMostrar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub


    ''' <summary>
    ''' Same report flow as the handler above, applied to the returns-movement form. Its only
    ''' controlled button is again cmdMostrar.
    ''' </summary>
    Private Sub MenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem49.Click
        Dim ofrm As MovimientoDevolucionMateriales = New MovimientoDevolucionMateriales
        ModuloCodigo = "Movimiento de Productos por Devolucion"
        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_reportes( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdMostrar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Report-style handler for the ConsultaESN form, which has no Handles clause in this file. Its
    ''' single controlled button is cmdConsultar rather than cmdMostrar.
    ''' </summary>
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ofrm As ConsultaESN = New ConsultaESN
        ModuloCodigo = "Consultar ESN"
        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            ' The permission routine receives cmdConsultar, the button this consultation form
            ' exposes in place of cmdMostrar.
            If Not (sentFuncion.Otorgarpermisos_reportes( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdConsultar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub


    ''' <summary>
    ''' Vehicle catalogue. It uses the same eight-button data-entry flow as the material-returns
    ''' handler, differing only in the form class and module name.
    ''' </summary>
    Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem56.Click
        Dim ofrm As Vehiculos = New Vehiculos
        ModuloCodigo = "Vehiculos"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Transport-type catalogue, using the eight-button data-entry flow. The module name here
    ''' equals the form class name.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        Dim ofrm As TipoTransporte = New TipoTransporte
        ModuloCodigo = "TipoTransporte"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Brand catalogue, using the eight-button data-entry flow with module name "Marca".
    ''' </summary>
    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click
        Dim ofrm As Marca = New Marca
        ModuloCodigo = "Marca"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Position (Cargo) catalogue, using the eight-button data-entry flow.
    ''' </summary>
    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem55.Click
        Dim ofrm As Cargo = New Cargo
        ModuloCodigo = "Cargo"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Driver catalogue, using the eight-button data-entry flow with module name "Choferes".
    ''' </summary>
    Private Sub MenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem53.Click
        Dim ofrm As Choferes = New Choferes
        ModuloCodigo = "Choferes"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Opens the Mecanico form through the eight-button data-entry flow, using the module name
    ''' assigned on the next line for both the entry check and the permissions.
    ''' </summary>
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        Dim ofrm As Mecanico = New Mecanico
        ModuloCodigo = "Marca"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Service-type catalogue, using the eight-button data-entry flow.
    ''' </summary>
    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click
        Dim ofrm As TipoServicio = New TipoServicio
        ModuloCodigo = "TipoServicio"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub


    ''' <summary>
    ''' Purchase form. Unlike the AbreForm handlers, it applies the permissions before showing the
    ''' form and then shows it modally.
    ''' </summary>
    Private Sub MenuItem33_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        Dim ofrm As Compra = New Compra
        ModuloCodigo = "Compra"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            ' This must run before ShowDialog. ShowDialog blocks until the form is closed, so any
            ' permission settings applied afterwards would reach a form the user has already left.
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            ' On a permission failure the message above is shown, but the form still opens modally
            ' with the button states the call produced.
            ofrm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly once the dialog returns.
            ofrm.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Purchasing-responsible catalogue, which returns to the AbreForm flow: open first, then apply
    ''' the eight-button permissions.
    ''' </summary>
    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        Dim ofrm As ResponsableCompra = New ResponsableCompra
        ModuloCodigo = "ResponsableCompra"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            AbreForm(ofrm)
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub


    ''' <summary>
    ''' Inventory form, which uses the same modal sequence as Compra: set permissions, ShowDialog,
    ''' then Dispose.
    ''' </summary>
    Private Sub MenuItem25_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        Dim ofrm As Inventario = New Inventario
        ModuloCodigo = "Inventario"

        If Not (sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0) Then
            ' The permissions are set on the buttons while the form is not yet visible, because
            ' the ShowDialog below does not return until the user closes the form.
            If Not (sentFuncion.Otorgarpermisos_sin_reporte( _
                            ModuloCodigo, NumSistemas, UsuCodigo, _
                            "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", _
                            ofrm.cmdAnterior, ofrm.cmdPrimero, ofrm.cmdSiguiente, ofrm.cmdUltimo, ofrm.cmdEliminar, _
                            ofrm.cmdBuscar, ofrm.cmdNuevo, ofrm.cmdModificar, EmpCodigo)) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            ' The handler waits here until the inventory form is closed. Dispose then releases the
            ' modal form, which closing alone does not free.
            ofrm.ShowDialog()
            ofrm.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

End Class

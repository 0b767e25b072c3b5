' Stock-menu handlers of the main MDI window all apply the same two-step access gate before
' opening a form. Each one builds the target form, stores the form's module code in the shared
' ModuloCodigo, and asks sentFuncion.Entrar_OpciondeMenu whether user UsuCodigo may enter it in
' company EmpCodigo and system NumSistemas. A NoPermisos answer ends with a critical message.
' Otherwise the form is opened and its buttons go to a second permission call that names the
' MODULOS, USUARIO, SISTEMAS and MODULOUSUARIO tables. Maintenance forms pass eight buttons to
' Otorgarpermisos_sin_reporte; report and closing forms pass one action button to
' Otorgarpermisos_reportes.
Partial Public Class MDIServicios

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the Ajustes maintenance form modally, and disposes it here after it closes.
    ''' </summary>
    Private Sub MenuItem13_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim f As New Ajustes
        ' The string here is the module key both permission calls receive. ModuloCodigo is shared
        ' state, so it keeps this value until the next menu handler overwrites it.
        ModuloCodigo = "Ajustes"
        ' Only the NoPermisos result blocks entry; any other Usuario_CAT value falls through to
        ' the Else branch and opens the form.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' Hands over the four navigation buttons plus delete, search, new and modify. A False
            ' result only shows an information message, and the form is still shown on the next
            ' lines.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                 f.cmdAnterior, f.cmdPrimero, f.cmdSiguiente, f.cmdUltimo, f.cmdEliminar, f.cmdBuscar, f.cmdNuevo, f.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            ' ShowDialog blocks until the user closes the form, so the permission call has to run
            ' before it for the button states to be in place while the form is in use.
            f.ShowDialog()
            ' A form closed after ShowDialog is hidden rather than disposed, so this call releases
            ' its resources once the dialog returns.
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the Concepto maintenance form through AbreForm instead of ShowDialog; this handler
    ''' never disposes f.
    ''' </summary>
    Private Sub MenuItem50_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        Dim f As New Concepto
        ModuloCodigo = "Concepto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' AbreForm runs before the permission call. The eight buttons are therefore passed on
            ' the same instance only after AbreForm returns.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                 f.cmdAnterior, f.cmdPrimero, f.cmdSiguiente, f.cmdUltimo, f.cmdEliminar, f.cmdBuscar, f.cmdNuevo, f.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the Ajustes pattern for Transferencias: buttons are handed over first, then the form
    ''' is shown modally and disposed.
    ''' </summary>
    Private Sub MenuItem4_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim f As New Transferencias
        ModuloCodigo = "Transferencias"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                 f.cmdAnterior, f.cmdPrimero, f.cmdSiguiente, f.cmdUltimo, f.cmdEliminar, f.cmdBuscar, f.cmdNuevo, f.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            f.ShowDialog()
            f.Dispose()
        End If

    End Sub

    Private Sub MenuItem78_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Opens the general inventory close form. Being a closing form, it exposes a single cmdCierre
    ''' button instead of the navigation and edit set.
    ''' </summary>
    Private Sub MenuItem82_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem82.Click
        Dim f As New CierreInventarioGeneral
        ModuloCodigo = "CierreInventarioGeneral"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            ' Otorgarpermisos_reportes takes just one control. Here that is cmdCierre, the only
            ' button this handler hands to the permission check.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdCierre, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the partial inventory close form, with the same flow and single cmdCierre button as
    ''' the general close above.
    ''' </summary>
    Private Sub MenuItem81_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem81.Click
        Dim f As New CierreInventarioParcial
        ModuloCodigo = "CierreInventarioParcial"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdCierre, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the product range report. From here to the end of the file, every handler passes only
    ''' cmdMostrar to Otorgarpermisos_reportes.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Dim f As New RangoProducto
        ModuloCodigo = "RangoProducto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Opens the adjustments load-control report under module code ControlCargaAjustes.
    ''' </summary>
    Private Sub MenuItem61_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem61.Click
        Dim f As New ControlCargaAjustes
        ModuloCodigo = "ControlCargaAjustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the inventory load-control report under module code ControlCargaInventario.
    ''' </summary>
    Private Sub MenuItem63_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem63.Click
        Dim f As New ControlCargaInventario
        ModuloCodigo = "ControlCargaInventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the transfers load-control report under module code ControlCargaTransferencias.
    ''' </summary>
    Private Sub MenuItem65_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem65.Click
        Dim f As New ControlCargaTransferencias
        ModuloCodigo = "ControlCargaTransferencias"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Opens the adjustment movements report.
    ''' </summary>
    Private Sub MenuItem62_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem62.Click

        Dim f As New MovimientoAjuste
        ' The module key is "MovimientoAjustes" while the class is MovimientoAjuste. The
        ' permission lookups use this string, not the class name.
        ModuloCodigo = "MovimientoAjustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem64_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem64.Click


        ' Opens the inventory movements report under module code MovimientoInventario.
        Dim f As New MovimientoInventario
        ModuloCodigo = "MovimientoInventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If


    End Sub

    Private Sub MenuItem66_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem66.Click

        ' Opens the transfer movements report under module code MovimientoTransferencia.
        Dim f As New MovimientoTransferencia
        ModuloCodigo = "MovimientoTransferencia"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the vehicle listing report, gated like the other report handlers under module code
    ''' ListadoVehiculos.
    ''' </summary>
    Private Sub MenuItem10_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim f As New ListadoVehiculos
        ModuloCodigo = "ListadoVehiculos"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the revisions sheet report, gated under module code PlanillaRevisiones.
    ''' </summary>
    Private Sub MenuItem44_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem44.Click
        Dim f As New PlanillaRevisiones
        ModuloCodigo = "PlanillaRevisiones"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the purchases load-control report under module code ControlCargaCompras.
    ''' </summary>
    Private Sub MenuItem68_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem68.Click
        Dim f As New ControlCargaCompras
        ModuloCodigo = "ControlCargaCompras"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the purchase movements report under module code MovimientoCompras.
    ''' </summary>
    Private Sub MenuItem69_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem69.Click
        Dim f As New MovimientoCompras
        ModuloCodigo = "MovimientoCompras"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the stock age range report under module code RangoAntiguedadStock.
    ''' </summary>
    Private Sub MenuItem71_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem71.Click
        Dim f As New RangoAntiguedadStock
        ModuloCodigo = "RangoAntiguedadStock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the stock replenishment range report under module code RangoReposicionStock.
    ''' </summary>
    Private Sub MenuItem72_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem72.Click
        Dim f As New RangoReposicionStock
        ModuloCodigo = "RangoReposicionStock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the per-branch product range report under module code RangoProductoPorSucursal.
    ''' </summary>
    Private Sub MenuItem74_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem74.Click
        Dim f As New RangoProductoPorSucursal
        ModuloCodigo = "RangoProductoPorSucursal"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the valued stock report under module code StockValorizado, the last handler in this
    ''' part of the class.
    ''' </summary>
    Private Sub MenuItem75_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem75.Click
        Dim f As New StockValorizado
        ModuloCodigo = "StockValorizado"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = Principal.Usuario_CAT.NoPermisos Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(f)
            ' As in every report handler, a False result leaves the already opened form in place
            ' and only reports the missing permission.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                f.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
End Class

' Opens the report and maintenance screens from the main MDI window's menu, each behind the same
' access check. Every handler stores its module name in the shared ModuloCodigo field, asks
' sentFuncion.Entrar_OpciondeMenu whether the user may enter, and on success opens the form
' through AbreForm. It then passes the form's buttons to a permission routine, and warns the user
' if that routine returns False. Closing the window reports the exit through
' Principal.funcion.SalirSistemas.
Imports System.Data.SqlClient

Partial Public Class MDIServicios
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem76.Click

        ' The form is built before the access check, so a denied click still creates an instance
        ' that is never shown.
        Dim FA As New FichaArticulo
        ' ModuloCodigo is set first because both the menu check and the button-permission call
        ' read this value, and each click overwrites the previous one.
        ModuloCodigo = "FichaArticulo"
        ' A result of 0 means access denied; any other value lets the form open.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(FA)
            ' Permissions are applied only after AbreForm, so the form is already open when the
            ' warning appears; report screens hand over just their cmdMostrar button.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", FA.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If


    End Sub

    Private Sub MenuItem73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem73.Click

        Dim ListPrec As New ListaPrecios
        ModuloCodigo = "ListaPrecios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ListPrec)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ListPrec.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub


    Private Sub MenuItem77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem79.Click
        Dim OT As New RangoOrdenTrabajoCliente
        ModuloCodigo = "RangoOrdenTrabajoCliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(OT)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", OT.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    Private Sub MenuItem83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem83.Click

        Dim Prove As New Proveedor
        ModuloCodigo = "Proveedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(Prove)
            ' This maintenance form uses the variant without reports and passes eight navigation
            ' and editing buttons instead of cmdMostrar.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Prove.cmdAnterior, Prove.cmdPrimero, Prove.cmdSiguiente, Prove.cmdUltimo, Prove.cmdEliminar, Prove.cmdBuscar, Prove.cmdNuevo, Prove.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub

    Private Sub MenuItem84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem84.Click

    End Sub

    Private Sub MenuItem85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem85.Click

        Dim AOT As New AbrirOrdenTrabajo
        ' The module code here contains spaces and differs from the form's class name, unlike the
        ' other handlers.
        ModuloCodigo = "Abrir Orden de Trabajo"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' This screen only passes the menu check; no button permissions are applied after it
            ' opens.
            AbreForm(AOT)
        End If

    End Sub

    Private Sub MDIServicios_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Nothing here sets e.Cancel, so this handler never stops the window from closing.
        Principal.funcion.SalirSistemas(sistema, UsuDescripcion)

    End Sub
End Class

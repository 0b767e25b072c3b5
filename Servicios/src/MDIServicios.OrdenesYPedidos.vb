' Menu click handlers of the main MDI window that open the service module's forms: work orders,
' voucher ranges, currencies, material requests and their reports. Most handlers follow one
' sequence. They write a module name into the shared Principal.ModuloCodigo and ask
' sentFuncion.Entrar_OpciondeMenu whether the current user, company and system may enter that
' module, stopping with an access-denied message on 0. They then open the form through AbreForm
' and pass the form's buttons to a permission routine that reads the same module name again.
' Editing forms hand their eight navigation and edit buttons to Otorgarpermisos_sin_reporte, while
' report and query forms hand only cmdMostrar to Otorgarpermisos_reportes. The help handlers
' instead launch an external help viewer on a file kept in the application's directory.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing 'para imares 
Imports System.Collections.Specialized 'PARA imprimir
Imports Reportes
Imports Printing = System.Drawing.Printing
Imports Funcion

Partial Public Class MDIServicios
    Inherits System.Windows.Forms.Form

    '//////////////MANEJO DE MENU 

#Region "menu operaciones/ordenesdetrabajo"

    '//////////////////////////        ORDEN DE TRABAJO TALLER       //////////////////////////////////////////
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        'Orden de Trabajo
        Dim oOrden As New OrdenTrabajoTaller

        ' The module name must be set before the access check, because both Entrar_OpciondeMenu
        ' and the later permission call read Principal.ModuloCodigo. It is the only thing that
        ' ties this menu entry to its access and permission settings.
        Principal.ModuloCodigo = "Orden de Trabajo"

        ' A result of 0 means the user may not enter this module. The form object has already been
        ' constructed above, but in that case it is never shown.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The form is opened before the button permissions are applied, so the permission routine
        ' receives the buttons of the same instance the user now sees.
        AbreForm(oOrden)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oOrden.cmdAnterior, oOrden.cmdPrimero, _
                                    oOrden.cmdSiguiente, oOrden.cmdUltimo, oOrden.cmdEliminar, oOrden.cmdBuscar, oOrden.cmdNuevo, oOrden.cmdModificar, Principal.EmpCodigo) = False Then
            ' A False result only shows this notice. The form opened above stays open, with its
            ' buttons in whatever state Otorgarpermisos_sin_reporte left them.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub

#End Region

#Region "menu configuraciones/datosbasicos"

    '//////////////////////////        RANGO COMPROBANTE     //////////////////////////////////////////
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'Rango de Comprobante
        Dim objfrmlistacomp As New RangodeComprobantes

        ' This is the same module name the MenuItem27 handler uses, so both menu entries are
        ' checked under one name even though they open different forms.
        Principal.ModuloCodigo = "Rango de Comprobante"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' RangodeComprobantes is opened here, while MenuItem27 opens RangoComprobante under the
        ' identical module name.
        AbreForm(objfrmlistacomp)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmlistacomp.cmdAnterior, objfrmlistacomp.cmdPrimero, _
                                    objfrmlistacomp.cmdSiguiente, objfrmlistacomp.cmdUltimo, objfrmlistacomp.cmdEliminar, objfrmlistacomp.cmdBuscar, objfrmlistacomp.cmdNuevo, objfrmlistacomp.cmdModificar, Principal.EmpCodigo) = False Then
            ' Unlike MenuItem27, this path treats the form as an editing form and passes its eight
            ' navigation and edit buttons rather than a single show button.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub


#End Region

#Region "menu consultas"

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

#Region "menu reportes"
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Orden de Trabajo por Cliente
        Dim objfrmListaClientes As New RangoOrdenTrabajoCliente

        ' Report form: after the access check, only one button is subject to per-user permission.
        Principal.ModuloCodigo = "Orden de Trabajo por Cliente"


        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' This follows the same order as the editing forms: the access gate first, then the form
        ' is shown, then permissions are applied to the shown instance.
        AbreForm(objfrmListaClientes)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmListaClientes.cmdMostrar, Principal.EmpCodigo) = False Then
            ' Otorgarpermisos_reportes receives only cmdMostrar, the button that produces the
            ' report. A False result shows this notice and leaves the form open.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If

    End Sub
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        'Autorizacion de Orden de Trabajo
        Dim oAuto As New AutorizacionOrdenTrabajo

        ' The access check is keyed on this string, not on the form type, so changing the text
        ' changes which permission entry governs the authorization form.
        Principal.ModuloCodigo = "Autorizar Orden de Trabajo"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' No button-permission step follows. Once access is granted, the form's controls stay as
        ' the form itself sets them.
        AbreForm(oAuto)

    End Sub

    '16-10-07
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Cierre de Orden de Trabajo
        Dim oCierre As New CierreOrdenTrabajo

        ' This handler uses the same gate-then-open pattern as the authorization handler, under
        ' its own module name.
        Principal.ModuloCodigo = "Cerrar Orden de Trabajo"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' Like the authorization handler, this one stops after opening the form and applies no
        ' per-button permissions.
        AbreForm(oCierre)

    End Sub


    '##############################################################################################################
    '######                                         POR FECHA DE CIERRE                                    ########
    '##############################################################################################################
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Dim objfrmsolucionxfecha As New RangoOrdenTrabajoCerradaFecha
        ' The module name here is the form's class name rather than a descriptive title. Both the
        ' access check and the report permission call receive this exact string.
        Principal.ModuloCodigo = "RangoOrdenTrabajoCerradaFecha"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ' The form is shown before its cmdMostrar button is passed to the permission routine
        ' below.
        AbreForm(objfrmsolucionxfecha)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmsolucionxfecha.cmdMostrar, Principal.EmpCodigo) = False Then
            ' The report form remains open even when this notice appears.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If

    End Sub

    '//////////////////////////        RANGO COMPROBANTE     //////////////////////////////////////////
    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        'Rango de Comprobante
        Dim oFrm As New RangoComprobante

        ' This module name matches the MenuItem6 handler, but this form is treated as a report:
        ' only cmdMostrar goes through Otorgarpermisos_reportes.
        Principal.ModuloCodigo = "Rango de Comprobante"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' RangoComprobante is a different class from the RangodeComprobantes form opened under the
        ' same module name by MenuItem6.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub


#End Region

#Region "menu transacciones/datosventas"

    '//////////////////////////        SOLUCIONES      //////////////////////////////////////////
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Solucion de Orden de trabajo
        Dim objfrmSolucion As New OrdenTrabajoSolucion

        'Mostrar la ventana que se desea abrir
        Principal.ModuloCodigo = "Solución de Orden de Trabajo"

        ' The accented module name set just above is what both this check and the permission call
        ' below read from Principal.ModuloCodigo.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' This is an editing form, so after opening, its full set of record buttons is passed to
        ' the permission routine.
        AbreForm(objfrmSolucion)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmSolucion.cmdAnterior, objfrmSolucion.cmdPrimero, _
                                   objfrmSolucion.cmdSiguiente, objfrmSolucion.cmdUltimo, objfrmSolucion.cmdEliminar, objfrmSolucion.cmdBuscar, objfrmSolucion.cmdNuevo, objfrmSolucion.cmdModificar, Principal.EmpCodigo) = False Then
            ' The notice does not close the solution form. Access to it was already granted by the
            ' menu check.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If

    End Sub

    '//////////////////////////    MANO DE OBRA        //////////////////////////////////////////
    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Mano de Obra de Orden de Trabajo
        Dim objfrmManoObra As New OrdenTrabajoManoObra

        'Mostrar la ventana que se desea abrir
        Principal.ModuloCodigo = "Mano de Obra por Técnico"

        ' The module name refers to labor per technician, while the form is the work-order labor
        ' form. The gate is decided by the string alone.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The same form instance is used in the permission call, so its navigation and edit
        ' buttons are the ones adjusted.
        AbreForm(objfrmManoObra)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmManoObra.cmdAnterior, objfrmManoObra.cmdPrimero, _
                                   objfrmManoObra.cmdSiguiente, objfrmManoObra.cmdUltimo, objfrmManoObra.cmdEliminar, objfrmManoObra.cmdBuscar, objfrmManoObra.cmdNuevo, objfrmManoObra.cmdModificar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If

    End Sub

#End Region

#Region "menu transacciones/convertir"
    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        'Moneda
        Dim objfrmMonedas As New Monedas

        'Mostrar la ventana que se desea abrir
        Principal.ModuloCodigo = "Moneda"

        ' Currency maintenance is gated and permissioned like the other editing forms.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(objfrmMonedas)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", objfrmMonedas.cmdAnterior, objfrmMonedas.cmdPrimero, _
                                   objfrmMonedas.cmdSiguiente, objfrmMonedas.cmdUltimo, objfrmMonedas.cmdEliminar, objfrmMonedas.cmdBuscar, objfrmMonedas.cmdNuevo, objfrmMonedas.cmdModificar, Principal.EmpCodigo) = False Then
            ' The currency form stays open when this notice appears.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If

    End Sub

    Private Sub MenuMonedas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonedas.Click
        'COTIZACION DE MONEDAS
        Dim objfrmCotizacion As New Cotizacion

        Principal.ModuloCodigo = "Cotización de Monedas"

        ' Access is the only gate for the exchange-rate form. No per-button permission call
        ' follows the opening below.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' After this call the handler ends, and the rate form manages its own controls.
        AbreForm(objfrmCotizacion)

    End Sub

#End Region

#Region "menu consultas2/ordenesdetrabajo"
    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        Dim oFrm As New OrdenTrabajoConsulta
        ' This is a query form, so it is treated like a report: only cmdMostrar is subject to the
        ' permission routine.
        Principal.ModuloCodigo = "Consultar Orden de Trabajo"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(oFrm)
        ' The check runs on the already opened form instance and reads the module name set three
        ' lines above.
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub

#End Region

#Region "menu ayuda"

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Try

            Dim strAyudaPath As String

            Dim objfuncion As New Funcion.Sistema
            ' The help file is looked for in the directory returned by AppPath(False), joined with
            ' a backslash and a fixed file name.
            strAyudaPath = objfuncion.AppPath(False) & "\ELRIVO.HLP"
            ' Checking for the file first turns a missing help file into an informational message
            ' instead of an exception.
            If System.IO.File.Exists(strAyudaPath) Then
                ' Shell starts the viewer from a fixed Windows path and returns without waiting
                ' for it to close. The help path is wrapped in quotes so that a directory
                ' containing spaces reaches the viewer as one argument.
                Shell("C:\WINDOWS\winhlp32.exe """ & strAyudaPath & """", AppWinStyle.NormalFocus)
            Else
                MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
            End If

        Catch ex As Exception
            ' Any exception raised while building the path or starting the viewer ends here, for
            ' example when the viewer executable is not at that path. It is reduced to a generic
            ' message, and the exception detail is discarded.
            MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
        Finally

        End Try

    End Sub

    Private Sub MenuContenido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuContenido.Click
        Try

            Dim strAyudaPath As String


            Dim objfuncion As New Funcion.Sistema
            ' This is the same routine as the MenuItem28 handler, with a different help file name.
            ' Everything else, including the viewer path and the error handling, is identical.
            strAyudaPath = objfuncion.AppPath(False) & "\SERVICIOS.HLP"
            If System.IO.File.Exists(strAyudaPath) Then
                Shell("C:\WINDOWS\winhlp32.exe """ & strAyudaPath & """", AppWinStyle.NormalFocus)
            Else
                MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
            End If

        Catch ex As Exception
            ' As in the other help handler, the caught exception is not shown, only this fixed
            ' text.
            MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
        Finally

        End Try
    End Sub

    Private Sub MenuModulos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModulos.Click
        ' No ModuloCodigo update or access check happens here. The handler delegates entirely to
        ' Principal.VerificarModulos.
        Principal.VerificarModulos()
    End Sub

#End Region

#Region "pedidomateriales"
    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        Dim oFrm As New PedidoMateriales

        ' The material request form is an editing form and follows the full pattern: set the name,
        ' check access, open the form, then permission its eight buttons.
        Principal.ModuloCodigo = "Pedido de Materiales"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The form is shown before Otorgarpermisos_sin_reporte adjusts its buttons. When access is
        ' denied, execution never reaches this line.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdAnterior, oFrm.cmdPrimero, _
                                    oFrm.cmdSiguiente, oFrm.cmdUltimo, oFrm.cmdEliminar, oFrm.cmdBuscar, oFrm.cmdNuevo, oFrm.cmdModificar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub
#End Region

#Region "controlcarga"
    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click

        ' This is the load-control view for material requests, handled as a report form with a
        ' single show button.
        Dim oFrm As New ControlCargaPedidoMateriales

        Principal.ModuloCodigo = "Control de Carga de Pedido de Materiales"


        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The permission call below reads the module name set earlier, so nothing may reassign
        ' Principal.ModuloCodigo between these steps.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            ' A denial here only affects cmdMostrar as Otorgarpermisos_reportes decides. The form
            ' itself remains open.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub
#End Region

#Region "Movimiento de Pedido de Materiales"
    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        Dim oFrm As New MovimientoPedidoMateriales

        ' The module name speaks of product movement per request, while the form is
        ' MovimientoPedidoMateriales. The gate is keyed on this string, not on the form.
        Principal.ModuloCodigo = "Movimiento de Productos por Pedido"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' This report form receives the same open-then-permission treatment as the load-control
        ' view.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If


    End Sub

#End Region

    Private Sub MenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Report of work-order solutions: gated by module name, with only cmdMostrar passed on for
        ' permissions.
        Dim oFrm As New RangoSoluciones

        Principal.ModuloCodigo = "Soluciones de Orden de Trabajo"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' It opens through AbreForm like every other gated form in this class, after the access
        ' check has passed.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub

    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Report of work-order labor, following the same report pattern as the solutions report
        ' above.
        Dim oFrm As New RangoManoObra

        Principal.ModuloCodigo = "Mano de Obra de Orden de Trabajo"

        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' At this point access has been granted under the labor module name set above.
        AbreForm(oFrm)

        'limitar a los usuarios permisos a tablas/botones/reportes segun Modulo Usuario 21/03/07
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", oFrm.cmdMostrar, Principal.EmpCodigo) = False Then
            ' The labor report stays open after this notice, and only its cmdMostrar button is
            ' affected by the permission result.
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
    End Sub
End Class

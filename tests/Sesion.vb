Imports Servicios

''' <summary>
''' Logs the seeded user into company 1 as Principal.Main does after the login, so that a test
''' can open the program's screens: settings, configuration, the report object and the main
''' window (not shown) whose popup the screens' messages use.
''' </summary>
Public Module Sesion

    Public Sub Ingresar()
        Using acceso As New Acceso
            Assert.True(acceso.Ingresar("ADMIN", "admin", 1))
        End Using
        Principal.Configuraciones()
        Principal.CargarConfiguraciones()
        Principal.informe = New SentInformes.Informes
        Principal.informe.empCodigo = Principal.EmpCodigo
        Principal.informe.empDescripcion = Principal.EmpDescripcion
        If Principal.MDI Is Nothing OrElse Principal.MDI.IsDisposed Then
            Principal.MDI = New MDIServicios
        End If
    End Sub

End Module

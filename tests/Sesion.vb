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

    ''' <summary>
    ''' The first column of the first row of a query on the test database; parametros holds
    ''' name, value, name, value...
    ''' </summary>
    Public Function Sql(ByVal texto As String, ByVal ParamArray parametros() As Object) As Object
        Dim cnn As New SqlConnection
        Dim ser As New BD.ABD
        ser.Abrir(cnn)
        Try
            Dim cmd As New SqlCommand(texto, cnn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Return cmd.ExecuteScalar()
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Module

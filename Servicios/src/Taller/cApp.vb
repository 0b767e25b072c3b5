Namespace Global.Taller
    ''' <summary>
    ''' The ODBC connection that Form5 reads Auto_servicio through.
    ''' </summary>
    Public Module cApp
        Public cnnBdD As New System.Data.Odbc.OdbcConnection("Dsn=myodbc3-test;database=datos1;description=MySQL ODBC 3.51 TEST DSN;option=3;port=3306;server=localhost;uid=root")
    End Module

    Public Module Conexion
        ''' <summary>Opens cApp.cnnBdD (abrir = True) or closes it (False).</summary>
        Public Sub AbreConexion(ByVal abrir As Boolean)
            If abrir Then
                If cApp.cnnBdD.State <> System.Data.ConnectionState.Open Then cApp.cnnBdD.Open()
            Else
                cApp.cnnBdD.Close()
            End If
        End Sub
    End Module
End Namespace

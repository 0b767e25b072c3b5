''' <summary>
''' The company's configuration row (currencies, decimals, date format, colours, font sizes and
''' accounting settings) that Principal.CargarConfiguraciones reads.
''' </summary>
Public Class Configuracion

    Dim ser As New BD.ABD

    ''' <summary>
    ''' The reader closes its connection when it is closed.
    ''' </summary>
    Public Function BuscarConfiguracion(ByVal codEmpresa As Long) As SqlClient.SqlDataReader
        Dim sqlc As New SqlClient.SqlConnection
        ser.Abrir(sqlc)
        Dim cmd As New SqlClient.SqlCommand("SELECT * FROM CONFIGURACION WHERE CODEMPRESA = @CODEMPRESA", sqlc)
        cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class

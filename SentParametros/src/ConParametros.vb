''' <summary>
''' The company's accounting parameters that Principal.CargarParametrosContables reads.
''' </summary>
Public Class ConParametros

    Dim ser As New BD.ABD

    ''' <summary>
    ''' The reader closes its connection when it is closed.
    ''' </summary>
    Public Function BuscarParametro(ByVal codEmpresa As Long) As SqlClient.SqlDataReader
        Dim sqlc As New SqlClient.SqlConnection
        ser.Abrir(sqlc)
        Dim cmd As New SqlClient.SqlCommand("SELECT * FROM PARAMETROS WHERE CODEMPRESA = @CODEMPRESA", sqlc)
        cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class

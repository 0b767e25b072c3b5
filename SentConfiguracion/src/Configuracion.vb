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

    ''' <summary>
    ''' Writes the settings that the system screen edits into the company's row; the accounting
    ''' settings and the colours and sizes after the fourth keep their values. False when nothing
    ''' was written (no row for the company, or an error).
    ''' </summary>
    Public Function Modificar(ByVal codEmpresa As Long, ByVal moneda1 As String, ByVal moneda2 As String, ByVal decimalesImporte As Integer, ByVal decimalesCantidad As Integer, ByVal formatoFecha As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String, ByVal producto4 As String, ByVal producto5 As String, ByVal calcIva As Integer, ByVal calcDesc As Integer, ByVal costoPP As Integer, ByVal color1 As String, ByVal color2 As String, ByVal color3 As String, ByVal color4 As String, ByVal tamano1 As String, ByVal tamano2 As String, ByVal tamano3 As String, ByVal tamano4 As String, ByVal codUsuario As Long) As Boolean
        Dim sqlc As New SqlClient.SqlConnection
        ser.Abrir(sqlc)
        Try
            Dim cmd As New SqlClient.SqlCommand("UPDATE CONFIGURACION SET MONEDA1 = @MONEDA1, MONEDA2 = @MONEDA2, " &
                "CANDECIMALESIMPORTE = @CANDECIMALESIMPORTE, CANDECIMALESCANTIDAD = @CANDECIMALESCANTIDAD, FORMATOFECHA = @FORMATOFECHA, " &
                "PRODUCTO1 = @PRODUCTO1, PRODUCTO2 = @PRODUCTO2, PRODUCTO3 = @PRODUCTO3, PRODUCTO4 = @PRODUCTO4, PRODUCTO5 = @PRODUCTO5, " &
                "CALCIVA = @CALCIVA, CALCDESC = @CALCDESC, COSTOPP = @COSTOPP, " &
                "COLOR1 = @COLOR1, COLOR2 = @COLOR2, COLOR3 = @COLOR3, COLOR4 = @COLOR4, " &
                "TAMANO1 = @TAMANO1, TAMANO2 = @TAMANO2, TAMANO3 = @TAMANO3, TAMANO4 = @TAMANO4, " &
                "CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() WHERE CODEMPRESA = @CODEMPRESA", sqlc)
            cmd.Parameters.AddWithValue("@MONEDA1", Val(moneda1))
            cmd.Parameters.AddWithValue("@MONEDA2", Val(moneda2))
            cmd.Parameters.AddWithValue("@CANDECIMALESIMPORTE", decimalesImporte)
            cmd.Parameters.AddWithValue("@CANDECIMALESCANTIDAD", decimalesCantidad)
            cmd.Parameters.AddWithValue("@FORMATOFECHA", If(formatoFecha, String.Empty))
            cmd.Parameters.AddWithValue("@PRODUCTO1", If(producto1, String.Empty))
            cmd.Parameters.AddWithValue("@PRODUCTO2", If(producto2, String.Empty))
            cmd.Parameters.AddWithValue("@PRODUCTO3", If(producto3, String.Empty))
            cmd.Parameters.AddWithValue("@PRODUCTO4", If(producto4, String.Empty))
            cmd.Parameters.AddWithValue("@PRODUCTO5", If(producto5, String.Empty))
            cmd.Parameters.AddWithValue("@CALCIVA", calcIva)
            cmd.Parameters.AddWithValue("@CALCDESC", calcDesc)
            cmd.Parameters.AddWithValue("@COSTOPP", costoPP)
            cmd.Parameters.AddWithValue("@COLOR1", If(color1, String.Empty))
            cmd.Parameters.AddWithValue("@COLOR2", If(color2, String.Empty))
            cmd.Parameters.AddWithValue("@COLOR3", If(color3, String.Empty))
            cmd.Parameters.AddWithValue("@COLOR4", If(color4, String.Empty))
            cmd.Parameters.AddWithValue("@TAMANO1", If(tamano1, String.Empty))
            cmd.Parameters.AddWithValue("@TAMANO2", If(tamano2, String.Empty))
            cmd.Parameters.AddWithValue("@TAMANO3", If(tamano3, String.Empty))
            cmd.Parameters.AddWithValue("@TAMANO4", If(tamano4, String.Empty))
            cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            Return cmd.ExecuteNonQuery() > 0
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class

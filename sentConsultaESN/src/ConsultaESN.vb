' Finds the sale that included a given equipment unit for a given company and returns client,
' seller, branch, sale number and date through a data reader. drconsulta runs on a connection and
' command shared across calls, and the reader it returns holds that connection open until the
' caller closes it.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

Public Class ConsultaESN
    Private funcion As New Funcion.Funcion
    Private ser As New BD.ABD()
    Private sqlc As New SqlConnection()
    Private cmd As New SqlCommand()
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Function drconsulta(ByVal codigo As Long, ByVal empcodigo As Long) As SqlDataReader
        ' A reader left open by the previous call still holds the shared connection, so it is
        ' closed before the connection is reused.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, "
        sql = sql & " RTRIM(RTRIM(C.NOMBRE)+' '+RTRIM(C.APELLIDO)) AS DESCLIENTE, "
        sql = sql & " RTRIM(VE.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VE.DESVENDEDOR) AS DESVENDEDOR, "
        sql = sql & " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, "
        ' Style 103 renders the date as dd/mm/yyyy.
        sql = sql & " V.NUMVENTA AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA "
        sql = sql & " FROM VENTASSUBDETALLE VS "
        sql = sql & " INNER JOIN VENTAS V ON VS.CODVENTA = V.CODVENTA "
        sql = sql & " INNER JOIN PRODUCTOS P ON VS.CODPRODUCTO = P.CODPRODUCTO "
        sql = sql & " INNER JOIN EQUIPOSSTOCK ES ON VS.CODEQUIPO = ES.CODEQUIPO "
        sql = sql & " INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE "
        sql = sql & " INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL "
        sql = sql & " INNER JOIN VENDEDOR VE ON V.CODVENDEDOR = VE.CODVENDEDOR "
        ' Several rows can come back if the equipment appears on more than one sale detail line.
        sql = sql & " WHERE ES.CODEQUIPO = " & codigo & " AND V.CODEMPRESA = " & empcodigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' With CloseConnection, closing the returned reader also closes sqlc.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            ' No reader owns the connection after a failure, so it is closed here.
            dr = Nothing
            sqlc.Close()
            MsgBox(ex.ToString)
        Finally
        End Try
        ' If the query throws, dr is Nothing.
        Return dr
    End Function

End Class

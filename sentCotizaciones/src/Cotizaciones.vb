' Saves, changes and deletes exchange-rate rows in COTIZACION and loads the currency and rate
' lists used by combo boxes. Each write method opens the shared connection through ser and starts
' a named transaction. It runs its statement and then an audit row on the same shared cmd, so both
' commit or roll back together, and it closes the connection in Finally. The connection, command,
' transaction and SQL text are instance fields, so one instance must not run two of these methods
' at the same time.
Imports System.Data.SqlClient
Imports System.Management

Public Class Cotizaciones

#Region "DEFINICION DE VARIABLES"

    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD

    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As System.Data.SqlClient.SqlTransaction

    Private sql As String

    ''' <summary>
    ''' Each read method clears and refills the same DataTable object and returns it, so a table a
    ''' caller got earlier is emptied and refilled by the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Private auxdecimal As Integer

    Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection

    End Sub

#End Region

    ''' <summary>
    ''' Returns True only after the commit. On any exception it shows the exception text in a
    ''' message box, tries to roll back to the named transaction and returns False.
    ''' </summary>
    Public Function Insertar(ByVal codMoneda As Long, ByVal moneda As String, ByVal fecha As String, ByVal compra As String, ByVal venta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadUncommitted, "InsertarCotizacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The Long codes are concatenated in, so only digits reach the SQL. fecha, compra and
            ' venta go in as string parameters, so SQL Server converts them to the column types.
            ' Note that venta is stored in FACTORVENTA and compra in FACTORCOBRO.
            sql = "INSERT INTO COTIZACION(CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codMoneda & ", @fecha, @venta, @compra, " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@fecha", fecha)
            cmd.Parameters.AddWithValue("@venta", venta)
            cmd.Parameters.AddWithValue("@compra", compra)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The IP is the first address that DNS returns for this machine's own host name. If
            ' that list is empty, indexing it throws, and the Catch rolls back the insert.
            Dim mac As String = GetMacAddress()
            Dim nomPC As String
            Dim dIP As System.Net.IPHostEntry
            nomPC = System.Net.Dns.GetHostName()
            dIP = System.Net.Dns.GetHostByName(nomPC)
            Dim ip As String = dIP.AddressList(0).ToString

            ' cmd is still bound to myTrans, so the audit row is committed or rolled back together
            ' with the rate. The three numeric flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1
            ' in Eliminar.
            Call auditoria.InsertarTabla("Cotización de Monedas", fecha, moneda & " Compra = " & compra & " - Venta = " & venta, 1, 0, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)
            ' Rollback can itself throw if the transaction has already ended. The inner Catch
            ' swallows that, and every path out of this block returns False.
            Try
                myTrans.Rollback("InsertarCotizacion")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally

            ' Finally runs even after a Return, so the connection is closed on both success and
            ' failure.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codMoneda As Long, ByVal moneda As String, ByVal fecha As String, ByVal compra As String, ByVal venta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadUncommitted, "ModificarCotizacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The row is matched by currency and by fecha cast to DATETIME. codEmpresa is used
            ' only in the audit entry. If no row matches, zero rows change and the method still
            ' returns True.
            sql = "UPDATE COTIZACION SET FACTORVENTA = @venta, FACTORCOBRO = @compra, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE()" & " WHERE CODMONEDA = " & codMoneda & " AND FECHAMOVIMIENTO = CAST(@fecha AS DATETIME)"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@venta", venta)
            cmd.Parameters.AddWithValue("@compra", compra)
            cmd.Parameters.AddWithValue("@fecha", fecha)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim nomPC As String
            Dim dIP As System.Net.IPHostEntry
            nomPC = System.Net.Dns.GetHostName()
            dIP = System.Net.Dns.GetHostByName(nomPC)
            Dim ip As String = dIP.AddressList(0).ToString

            Call auditoria.InsertarTabla("Cotización de Monedas", fecha, moneda & " Compra = " & compra & " - Venta = " & venta, 0, 1, 0, ip, mac, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarCotizacion")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally

            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Unlike Insertar and Modificar, a failure here is not shown to the user. The method only
    ''' rolls back and returns False.
    ''' </summary>
    Public Function Eliminar(ByVal codMoneda As Long, ByVal moneda As String, ByVal fecha As String, ByVal compra As String, ByVal venta As String, ByVal codUsuario As Long, ByVal codempresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadUncommitted, "EliminarCotizacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            cmd.Parameters.Clear()

            ' When fecha is empty (VB's = also treats Nothing as equal to ""), every rate of the
            ' currency is deleted. The audit entry then says "Todas las cotizaciones" instead of
            ' giving a date.
            If fecha = "" Then
                sql = "DELETE FROM COTIZACION WHERE CODMONEDA = " & codMoneda & " "
            Else
                sql = "DELETE FROM COTIZACION WHERE CODMONEDA = " & codMoneda & " AND FECHAMOVIMIENTO = CAST(@fecha AS DATETIME)"
                cmd.Parameters.AddWithValue("@fecha", fecha)
            End If


            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim nomPC As String
            Dim dIP As System.Net.IPHostEntry
            nomPC = System.Net.Dns.GetHostName()
            dIP = System.Net.Dns.GetHostByName(nomPC)
            Dim ip As String = dIP.AddressList(0).ToString

            If fecha = "" Then
                Call auditoria.InsertarTabla("Cotización de Monedas", moneda & " - Todas las cotizaciones", "", 0, 0, 1, ip, mac, codUsuario, codempresa, cmd)
            Else

                Call auditoria.InsertarTabla("Cotización de Monedas", fecha, moneda & " Compra = " & compra & " - Venta = " & venta, 0, 0, 1, ip, mac, codUsuario, codempresa, cmd)
            End If


            myTrans.Commit()

            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarCotizacion")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally

            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Asks WMI for the IP-enabled adapter configurations. It returns the MacAddress of the first
    ''' one, in enumeration order, that has a non-null value, or "" if none does. The Using blocks
    ''' dispose the searcher, the collection and each object, even when Return leaves early.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim moc As ManagementObjectCollection
        Dim mc As ManagementObject
        Dim strMacAddress As String
        Dim strQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using searcher As New ManagementObjectSearcher(strQuery)
            moc = searcher.Get
            Using moc
                For Each mc In moc
                    Using mc
                        strMacAddress = CStr(mc.Item("MacAddress"))
                        If (Not strMacAddress Is Nothing) Then
                            Return strMacAddress
                        End If
                    End Using
                Next
            End Using
        End Using

        Return ""
    End Function

#Region "RECORRIENDO COMBO CODIGO"

    ''' <summary>
    ''' Lists the currencies of company codigo. RTRIM strips trailing padding so the combo shows
    ''' clean text. Errors are rethrown unchanged after Finally closes the connection.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()
        Call ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODMONEDA, RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA " & _
              "FROM MONEDA WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally

            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

#End Region

#Region "RECORRIENDO COMBO DESCRIPCION"

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        Call ser.Abrir(sqlc)

        sql = ""
        ' Here codigo is a currency code. Style 103 turns the date into day/month/year text with
        ' two-digit day and month. The inner join keeps only rates whose currency exists in
        ' MONEDA.
        sql = "SELECT CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
              "C.FACTORVENTA AS VENTA, " & _
              "C.FACTORCOBRO AS COBRO " & _
              "FROM COTIZACION C INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              "WHERE C.CODMONEDA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally

            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

#End Region

End Class

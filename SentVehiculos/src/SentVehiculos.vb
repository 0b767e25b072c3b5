' Inserts, updates and deletes vehicle rows in a SQL Server table, writes an audit record for each
' change, and reads vehicle codes and vehicle detail. Each write method opens the shared
' connection through ser and starts a serializable transaction with a name. It runs its statement
' on the shared command, collects this machine's MAC and first IP address, and hands the same
' command to auditoria.InsertarTabla so the audit row joins the transaction. It then commits, or
' rolls back on any error, and always closes the connection in Finally. The connection, command,
' transaction and result tables are instance fields reused by every call, so an instance serves
' one call at a time.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Net
Imports Funcion
Imports VelneLin
Imports BD

Public Class SentVehiculos

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD


    ''' <summary>
    ''' Shared by every method: each call reopens sqlc through ser and rebinds cmd to it, and the
    ''' write methods also bind myTrans.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction

    Dim sql As String
    ''' <summary>
    ''' Each read method returns this same DataTable object, so a later call clears rows that an
    ''' earlier caller may still be holding.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal numvehiculo As String, ByVal codtransporte As Long, ByVal codchofer As Long, ByVal desvehiculo As String, ByVal chapanro As String, ByVal chasis As String, ByVal codsucursal As Long, ByVal nromotor As String, ByVal observacion As String, ByVal matricula As String, ByVal modelo As String, ByVal codmarca As Long, ByVal propiedad As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        ' The name given here is passed again to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "InsertarVehiculo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new code is the highest existing CODVEHICULO plus one, computed on the server:
            ' with codes 1, 2 and 7 the row gets 8, and an empty table gives 1. Serializable
            ' isolation keeps the range read by MAX locked until commit. Numeric arguments are
            ' concatenated into the text; string arguments go in as parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " + _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODVEHICULO), 0) + 1 FROM VEHICULOS) " + _
            "INSERT INTO VEHICULOS(CODVEHICULO, NUMVEHICULO, CODTRANSPORTE , CODCHOFER ,DESVEHICULO ,PROPIEDAD , CHAPANRO , CHASIS, CODSUCURSAL , NROMOTOR,OBSERVACION,MATRICULA,CODMARCA,MODELO,CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" + _
            "@CODIGO, @NUMVEHICULO," & codtransporte & "," & codchofer & " ,@DESVEHICULO," & propiedad & ",@CHAPANRO,@CHASIS," & codsucursal & ",  @NROMOTOR,@OBSERVACION,@MATRICULA," & codmarca & ",@MODELO," & codUsuario & "," & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            ' cmd is reused across calls, so parameters left from an earlier statement are removed
            ' before these are added.
            cmd.Parameters.Clear()
            ' If(x, "") turns Nothing into an empty string, so every parameter carries a value.
            cmd.Parameters.AddWithValue("@NUMVEHICULO", If(numvehiculo, ""))
            cmd.Parameters.AddWithValue("@DESVEHICULO", If(desvehiculo, ""))
            cmd.Parameters.AddWithValue("@CHAPANRO", If(chapanro, ""))
            cmd.Parameters.AddWithValue("@CHASIS", If(chasis, ""))
            cmd.Parameters.AddWithValue("@NROMOTOR", If(nromotor, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@MATRICULA", If(matricula, ""))
            cmd.Parameters.AddWithValue("@MODELO", If(modelo, ""))
            cmd.ExecuteNonQuery()
            ' Cleared after execution so the audit call receives the command without these
            ' parameters, still bound to the open transaction.
            cmd.Parameters.Clear()

            Dim MAC As String = GetMacAddress()


            Dim hostName As String = Dns.GetHostName()
            Dim hostentry As IPHostEntry = Dns.GetHostByName(hostName)
            ' Takes the first resolved address. An empty list throws, which lands in Catch and
            ' rolls back the insert.
            Dim IP_adress As String = hostentry.AddressList(0).ToString

            ' The three flags mark the kind of change: 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in
            ' Eliminar.
            auditoria.InsertarTabla("Vehiculos", numvehiculo, desvehiculo, 1, 0, 0, IP_adress, MAC, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            ' Shows the error before the rollback is attempted. Modificar shows it after its
            ' rollback.
            MsgBox(ex.ToString)
            ' A failing rollback is swallowed, and every error path returns False.
            Try
                myTrans.Rollback("InsertarVehiculo")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally : ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numvehiculo As String, ByVal codtransporte As Long, ByVal codchofer As Long, ByVal desvehiculo As String, ByVal chapanro As String, ByVal chasis As String, ByVal codsucursal As Long, ByVal nromotor As String, ByVal observacion As String, ByVal matricula As String, ByVal modelo As String, ByVal codmarca As Long, ByVal propiedad As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sucursal As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "ModificarVehiculos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        
        Try
            sql = ""
            ' CODSUCURSAL is set from the sucursal argument, and numvehiculo is not written to the
            ' row. numvehiculo only reaches the audit call.
            sql = "UPDATE VEHICULOS SET DESVEHICULO = @DESVEHICULO, CODTRANSPORTE = " & codtransporte & ", CODCHOFER = " & codchofer & ", CODMARCA = " & codmarca & ", OBSERVACION = @OBSERVACION, CODUSUARIO = " & codUsuario & ", CODSUCURSAL = " & sucursal & ", PROPIEDAD = " & propiedad & ", CHAPANRO = @CHAPANRO, CHASIS = @CHASIS, NROMOTOR = @NROMOTOR, MATRICULA = @MATRICULA, MODELO = @MODELO, FECGRA = GETDATE() WHERE CODVEHICULO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESVEHICULO", If(desvehiculo, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@CHAPANRO", If(chapanro, ""))
            cmd.Parameters.AddWithValue("@CHASIS", If(chasis, ""))
            cmd.Parameters.AddWithValue("@NROMOTOR", If(nromotor, ""))
            cmd.Parameters.AddWithValue("@MATRICULA", If(matricula, ""))
            cmd.Parameters.AddWithValue("@MODELO", If(modelo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim MAC As String = GetMacAddress()
            Dim hostName As String = Dns.GetHostName()
            Dim hostentry As IPHostEntry = Dns.GetHostByName(hostName)
            Dim IP_adress As String = hostentry.AddressList(0).ToString

            ' Audits as a modification, using the same command and transaction as the UPDATE.
            auditoria.InsertarTabla("Vehiculos", numvehiculo, desvehiculo, 0, 1, 0, IP_adress, MAC, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarVehiculos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Shown after the rollback attempt, so the transaction is already resolved while the
            ' message box waits.
            MsgBox(ex.ToString)
            Return False
        Finally : ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Obtiene la dirección MAC del primer adaptador de red con IP habilitada.
    ''' </summary>
    ''' <returns>Dirección MAC del adaptador, o una cadena vacía si no se halla.</returns>
    Private Shared Function GetMacAddress() As String

        ' WMI query limited to network adapters that have IP enabled.
        Dim consulta As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using objetos As New ManagementObjectSearcher(consulta)
            Using hallado As ManagementObjectCollection = objetos.Get()
                Dim res As String

                For Each wmi As ManagementObject In hallado

                    res = CStr(wmi("MacAddress"))

                    ' Adapters with no MAC yield Nothing and are skipped. The first non-null value
                    ' wins, and the Using blocks dispose the searcher and collection on that early
                    ' return too.
                    If Not res Is Nothing Then Return res

                Next
            End Using
        End Using

        ' Reached when no IP-enabled adapter reports a MAC. The audit record then gets an empty
        ' string.
        Return ""

    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal desvehiculo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)


        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "EliminarVehiculos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Runs without parameters, and with no check on how many rows were affected: a code
            ' that matches nothing still commits and writes the audit row.
            sql = "DELETE FROM VEHICULOS WHERE CODVEHICULO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim MAC As String = GetMacAddress()
            Dim hostName As String = Dns.GetHostName()
            Dim hostentry As IPHostEntry = Dns.GetHostByName(hostName)
            Dim IP_adress As String = hostentry.AddressList(0).ToString

            ' Audits as a deletion with the number and description supplied by the caller, since
            ' the row itself is no longer read.
            auditoria.InsertarTabla("Vehiculos", numcodigo, desvehiculo, 0, 0, 1, IP_adress, MAC, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarVehiculos")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally : ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' Only the rows are cleared. Columns created by the first Fill stay and are reused by
        ' later fills.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Despite the parameter name, the filter is on CODEMPRESA, so the result lists every
        ' vehicle code belonging to that company.
        sql = "SELECT CODVEHICULO FROM VEHICULOS WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any failure is swallowed, and the method then returns the cleared, empty table.
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally : ser.Cerrar(sqlc)
        End Try
        Return dtCodigo

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The inner joins drop a vehicle whose branch, driver, transport type or brand has no
        ' matching row. RTRIM strips trailing spaces from the text columns, and a null PROPIEDAD
        ' comes back as 0.
        sql = " SELECT RTRIM(V.NUMVEHICULO) AS NUMVEHICULO,  " & _
        " V.CODSUCURSAL AS CODSUCURSAL ," & _
        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL , " & _
        "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL ,  " & _
        "V.CODCHOFER AS CODCHOFER, " & _
        "RTRIM(CH.NUMCHOFER) AS NUMCHOFER," & _
        "RTRIM(CH.DESCHOFER) AS DESCHOFER, " & _
        "V.CODTRANSPORTE AS CODTRANSPORTE," & _
        "RTRIM(T.NUMTRANSPORTE) AS NUMTRANSPORTE," & _
        "RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, " & _
        "V.CODMARCA AS CODMARCA , " & _
        "RTRIM(M.NUMMARCA) AS NUMMARCA," & _
        "RTRIM(M.DESMARCA) AS DESMARCA , " & _
        "RTRIM(V.DESVEHICULO) AS DESVEHICULO," & _
        "RTRIM(V.CHAPANRO) AS CHAPANRO," & _
        "RTRIM(V.NROMOTOR) AS NROMOTOR, " & _
        "RTRIM(V.CHASIS) AS CHASIS," & _
        "RTRIM(V.OBSERVACION)AS OBSERVACION," & _
        "RTRIM(V.MATRICULA)AS MATRICULA,  " & _
        "RTRIM(V.MODELO) AS MODELO, " & _
        "ISNULL(V.PROPIEDAD,0) AS PROPIEDAD  " & _
        "FROM VEHICULOS V  " & _
        "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL  " & _
        "INNER JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER  " & _
        "INNER JOIN TIPOTRANSPORTE T ON T.CODTRANSPORTE = V.CODTRANSPORTE  " & _
        "INNER JOIN MARCA M ON M.CODMARCA = V.CODMARCA  WHERE V.CODVEHICULO =  " & codigo & "  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' As in DsRecorrerCodigo, an error leaves the table empty rather than propagating.
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally : ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion

    End Function


End Class

' Inserts, updates and deletes rows of the TIPOSERVICIOS table and reads them back by company or
' by service code. Each write method opens the shared connection through ser, starts a named
' ReadCommitted transaction on it and runs its statement on the shared command. It then writes an
' audit row through auditoria on that same command before committing, so the data change and its
' audit entry commit or roll back together. The audit call also carries the local IP address from
' DNS and the first MAC address found by GetMacAddress. All methods share one connection, command
' and SQL string per instance, so calls on one instance must not overlap.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Dns
Public Class SentTipoServicios
#Region "Metodos Generador"
#Region "Declarar Variables"
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Each read clears and refills these same tables, so a table returned by an earlier call is
    ''' overwritten by the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
#End Region

    ''' <summary>
    ''' The connection and command are created once here and rebound to each new transaction in the
    ''' write methods.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, _
    ByVal costo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir has to run first; the name given
        ' here is the one Rollback uses in the catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoServicio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is MAX(CODSERVICIO)+1, or 1 on an empty table: with keys 1 to 7 it
            ' becomes 8. UPDLOCK and HOLDLOCK hold the lock until commit, so two concurrent
            ' inserts cannot compute the same key. The codigo argument is stored in NUMSERVICIO,
            ' not in CODSERVICIO.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODSERVICIO), 0) + 1 FROM TIPOSERVICIOS WITH (UPDLOCK, HOLDLOCK))" & _
            " INSERT INTO TIPOSERVICIOS(CODSERVICIO, NUMSERVICIO, DESSERVICIO,COSTOUNITARIO , CODUSUARIO, CODEMPRESA, FECGRA)" & _
            " VALUES(@CODIGO, @NUMSERVICIO, @DESSERVICIO, @COSTOUNITARIO, " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument is stored as an empty string instead of reaching the command as a
            ' parameter without a value.
            cmd.Parameters.AddWithValue("@NUMSERVICIO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESSERVICIO", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@COSTOUNITARIO", If(costo, ""))
            cmd.ExecuteNonQuery()
            ' cmd is handed to auditoria next, so it goes there with no leftover parameters.
            cmd.Parameters.Clear()

            Dim macAdress As String = GetMacAddress()
            Dim strNonmbreMaquina As String = System.Net.Dns.GetHostName()
            Dim strHostMaquina As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strNonmbreMaquina)
            ' The address recorded is the first one DNS returns for this host name; on a machine
            ' with several addresses, only that one is kept.
            Dim strDireccionIP As String = strHostMaquina.AddressList(0).ToString

            ' The 1 in the fourth position marks an insert; Modificar and Eliminar put it in the
            ' fifth and sixth positions instead. cmd still carries myTrans when it is passed here.
            auditoria.InsertarTabla("TipoServicio", codigo, descripcion, 1, Nothing, Nothing, strDireccionIP, macAdress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The rollback uses the same name given to BeginTransaction; whether or not it
                ' succeeds, the method returns False.
                myTrans.Rollback("InsertarTipoServicio")
            Catch exRoll As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally runs after every Return, so ser.Cerrar is called on success and on failure
            ' alike.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo selects the row by CODSERVICIO, while numcodigo is only copied into the audit entry;
    ''' NUMSERVICIO and CODEMPRESA are not changed by this update.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, _
    ByVal costo As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTipoServicio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE TIPOSERVICIOS SET DESSERVICIO = @DESSERVICIO,COSTOUNITARIO  = @COSTOUNITARIO ,CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODSERVICIO = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESSERVICIO", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@COSTOUNITARIO", If(costo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim macAdress As String = GetMacAddress()
            Dim strNonmbreMaquina As String = System.Net.Dns.GetHostName()
            Dim strHostMaquina As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strNonmbreMaquina)
            Dim strDireccionIP As String = strHostMaquina.AddressList(0).ToString

            ' The 1 in the fifth position marks this audit row as an update.
            auditoria.InsertarTabla("TipoServicio", numcodigo, descripcion, Nothing, 1, Nothing, strDireccionIP, macAdress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTipoServicio")
            Catch exRoll As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            ' The error is shown only after the rollback has been attempted.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the MAC address of the first adapter that
    ''' reports one, or an empty string when none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Const wmiQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using moSearcher As New System.Management.ManagementObjectSearcher(wmiQuery)
            Using moReturn As System.Management.ManagementObjectCollection = moSearcher.Get()
                Dim moItem As System.Management.ManagementObject
                Dim sReturn As String

                For Each moItem In moReturn
                    'Solo soportan una targeta de red a la vez 
                    'Si se va a manejar mas targetas es necesario
                    'ver como capturar y nombrar cada una de las MacAddress
                    sReturn = CStr(moItem("MacAddress"))
                    ' Adapters with a null MacAddress are skipped, and the loop moves on to the
                    ' next adapter.
                    If sReturn IsNot Nothing Then
                        Return sReturn
                    End If

                Next
            End Using
        End Using

        Return ""
    End Function

    ''' <summary>
    ''' Only codigo picks the row to delete; numcodigo and descripcion are just copied into the
    ''' audit entry.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, _
        ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoServicio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM TIPOSERVICIOS WHERE CODSERVICIO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim macAdress As String = GetMacAddress()
            Dim strNonmbreMaquina As String = System.Net.Dns.GetHostName()
            Dim strHostMaquina As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(strNonmbreMaquina)
            Dim strDireccionIP As String = strHostMaquina.AddressList(0).ToString

            ' The 1 in the sixth position marks this audit row as a delete.
            auditoria.InsertarTabla("TipoServicio", numcodigo, descripcion, Nothing, Nothing, 1, strDireccionIP, macAdress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTipoServicio")
            Catch exRoll As Exception
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            ' This path shows no message, so the caller only sees False.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

#Region "Recorride las tablas"
    ''' <summary>
    ''' Here codigo is a company code: the result has one CODSERVICIO column holding every service
    ''' of that company.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODSERVICIO FROM TIPOSERVICIOS WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' If the query fails, the error is shown and the table comes back empty.
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Here codigo is a CODSERVICIO; number and description come back without trailing spaces,
        ' and a null cost is returned as 0.
        sql = " SELECT RTRIM(NUMSERVICIO) AS NUMSERVICIO, RTRIM(DESSERVICIO) AS DESSERVICIO , ISNULL(COSTOUNITARIO,0) AS COSTOUNITARIO  FROM TIPOSERVICIOS WHERE CODSERVICIO = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' When the query fails, the error has already been shown and the cleared table is returned
        ' empty.
        Return dtDescripcion
    End Function
#End Region
#End Region
End Class

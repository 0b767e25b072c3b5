' Maintains rows of the OTTECNICO table. Inserts, updates and deletes each run in their own named
' transaction on a shared connection and command, write an audit entry through that same command,
' and commit only when both steps succeed. The audit entry carries the first IP address the local
' host name resolves to and the MAC address returned by GetMacAddress. Two lookup methods fill
' reusable DataTables, one listing technician codes for a company value and one reading a single
' technician's fields. All calls on one instance share the connection, command, transaction and
' SQL fields, so they must not overlap.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Net

Public Class Tecnico

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria

    Dim ser As New BD.ABD
    ''' <summary>
    ''' Created once in the constructor and reused by every method, which hands it to ser.Abrir
    ''' before use and to ser.Cerrar in a Finally block.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Holds the transaction of the current write call and is replaced on each call to Insertar,
    ''' Modificar or Eliminar.
    ''' </summary>
    Dim myTrans As SqlTransaction

    Dim sql As String

    ''' <summary>
    ''' Each call returns this same object, so its rows are cleared and refilled rather than a new
    ''' table being built, and a caller still holding an earlier result sees it change.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal recepcion As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' A recepcion of -1 is stored as 1, and any other value, including 0, is written
        ' unchanged.
        If (recepcion = -1) Then
            recepcion = 1
        End If

        ser.Abrir(sqlc)

        ' The command is bound to this transaction, so the insert and the audit write commit or
        ' roll back together, and the catch block rolls back by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTecnico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new code is MAX(CODTECNICO)+1, or 1 on an empty table because ISNULL gives 0;
            ' with codes 3 and 7 present it becomes 8. UPDLOCK with HOLDLOCK keeps the read range
            ' locked until commit, so a concurrent insert cannot compute the same value.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODTECNICO), 0) + 1 FROM OTTECNICO WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO OTTECNICO(CODTECNICO, NUMTECNICO, DESTECNICO, RECEPCION, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMTECNICO, @DESTECNICO, " & recepcion & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            ' Clearing before and after keeps parameters from this statement out of the next one
            ' run on the shared command, including the audit write.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTECNICO", codigo)
            cmd.Parameters.AddWithValue("@DESTECNICO", descripcion)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            Dim macaddress As String
            Dim hostname As String
            macaddress = GetMacAddress()
            hostname = Dns.GetHostName()
            Dim hnetwork As Net.IPHostEntry = Dns.GetHostByName(hostname)
            ' If the host name resolves to no address, this index throws, which rolls the insert
            ' back.
            Dim ipAddress As String = hnetwork.AddressList(0).ToString()

            ' Receives cmd while it is still bound to myTrans. The three numeric flags are 1,0,0
            ' here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Técnico - Recepción", codigo, descripcion, 1, 0, 0, ipAddress, macaddress, codUsuario, codEmpresa, cmd)

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            myTrans.Commit()
            Insertar = True

        Catch ex As Exception

            MsgBox(ex.ToString)

            ' A failing rollback is swallowed, so the method still returns False and the Finally
            ' block still runs.
            Try
                myTrans.Rollback("InsertarTecnico")
            Catch
                If (Not myTrans.Connection Is Nothing) Then
                    Insertar = False
                End If
            End Try

            Insertar = False

        Finally
            ser.Cerrar(sqlc)

        End Try

    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal recepcion As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        If (recepcion = -1) Then
            recepcion = 1
        End If

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTecnico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Only DESTECNICO, CODUSUARIO, RECEPCION and FECGRA change, while NUMTECNICO and
            ' CODEMPRESA keep their stored values; numcodigo is used only in the audit entry. If
            ' no row has this code, nothing is updated, yet the audit entry is still written and
            ' True is returned.
            sql = "UPDATE OTTECNICO " & _
                  "SET DESTECNICO = @DESTECNICO, CODUSUARIO = " & codUsuario & ", RECEPCION = " & recepcion & ", FECGRA = GETDATE() " & _
                  "WHERE CODTECNICO = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTECNICO", descripcion)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            Dim macaddress As String
            Dim hostname As String
            macaddress = GetMacAddress()
            hostname = Dns.GetHostName()
            Dim hnetwork As Net.IPHostEntry = Dns.GetHostByName(hostname)
            Dim ipAddress As String = hnetwork.AddressList(0).ToString()

            auditoria.InsertarTabla("Técnico - Recepción", numcodigo, descripcion, 0, 1, 0, ipAddress, macaddress, codUsuario, codEmpresa, cmd)

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            myTrans.Commit()
            Modificar = True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarTecnico")
            Catch
                If (Not myTrans.Connection Is Nothing) Then
                    Modificar = False
                End If
            End Try

            MsgBox(ex.ToString)

            Modificar = False

        Finally
            ser.Cerrar(sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Asks WMI for IP-enabled network adapter configurations and returns the MacAddress of the
    ''' first one that has a value, or an empty string when none does.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim Wmi As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim Key As String
        Using searcher As New ManagementObjectSearcher(Wmi)
            Using moc As ManagementObjectCollection = searcher.Get()
                For Each MngObj As ManagementObject In moc
                    ' Each adapter object is disposed as soon as its MacAddress has been read.
                    Using MngObj
                        Key = CStr(MngObj("MacAddress"))
                    End Using
                    If Not (Key Is Nothing) Then
                        Return Key
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTecnico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Deletes by internal code only and reads nothing from the row, so the caller supplies
            ' the number and description recorded in the audit entry.
            sql = "DELETE FROM OTTECNICO WHERE CODTECNICO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            Dim macaddress As String
            Dim hostname As String
            macaddress = GetMacAddress()
            hostname = Dns.GetHostName()
            Dim hnetwork As Net.IPHostEntry = Dns.GetHostByName(hostname)
            Dim ipAddress As String = hnetwork.AddressList(0).ToString()

            auditoria.InsertarTabla("Técnico - Recepción", numcodigo, descripcion, 0, 0, 1, ipAddress, macaddress, codUsuario, codEmpresa, cmd)

            ' ####################################################
            ' Auditoría: Recepción / Técnico
            ' ####################################################

            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarTecnico")
            Catch
                If (Not myTrans.Connection Is Nothing) Then
                    Eliminar = False
                End If
            End Try

            Eliminar = False

        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' Without this, Fill would append new rows to those left by the previous call.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' The argument is compared with CODEMPRESA, so the result lists every technician code
        ' stored for that company.
        sql = "SELECT CODTECNICO " & _
              "FROM OTTECNICO " & _
              "WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            ' Rethrows to the caller after Finally has run, and the table is not returned in that
            ' case.
            Throw

        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        ' RTRIM strips trailing padding from the stored text, and a code with no matching row
        ' leaves the table empty.
        sql = "SELECT RTRIM(NUMTECNICO) AS NUMTECNICO, RTRIM(DESTECNICO) AS DESTECNICO, RECEPCION " & _
              "FROM OTTECNICO " & _
              "WHERE CODTECNICO = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            Throw

        Finally
            Call ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function
End Class

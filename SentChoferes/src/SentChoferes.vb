' Keeps the CHOFERES table in step with an audit trail, and reads its rows back. Insertar,
' Modificar and Eliminar each open the shared connection, start a named transaction and run their
' statement through the shared command. Each then passes that same command to
' auditoria.InsertarTabla along with the local IP and MAC address, and commits. Every public
' method closes the connection in Finally. Because the connection, command, transaction, SQL text
' and adapter are instance fields, calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports System.String
Imports System.Management
Imports System.Net
Imports System.Net.Dns
Imports System.Net.IPHostEntry
Imports System.Net.IPAddress
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports System.Net.NetworkInformation.PhysicalAddress

Public Class SentChoferes

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    'Variable Transaccion
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction

    Dim sql As String
    ''' <summary>
    ''' Each of these tables is reused: its rows are cleared at the start of its method and the same
    ''' object is returned, so a caller's earlier result changes on the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Here codigo is the visible number stored in NUMCHOFER, not the key. The result is True only
    ''' after both the insert and the audit call have committed.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs the connection Abrir just opened. The command must carry this
        ' transaction, or ExecuteNonQuery throws on a connection with a pending transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarChoferes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is the table-wide MAX(CODCHOFER)+1, not per company, under UPDLOCK and
            ' HOLDLOCK so the lock lasts until commit. An empty table gives ISNULL(NULL,0)+1 = 1,
            ' and a maximum of 41 gives 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCHOFER), 0) + 1 FROM CHOFERES WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO CHOFERES(CODCHOFER, NUMCHOFER, DESCHOFER, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMCHOFER, @DESCHOFER, " & codUsuario & ", " & _
                  codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing becomes an empty string, since a parameter whose value is Nothing is sent
            ' without a value and the statement fails.
            cmd.Parameters.AddWithValue("@NUMCHOFER", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCHOFER", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' This empties the parameters so the audit call gets cmd without @NUMCHOFER and
            ' @DESCHOFER.
            cmd.Parameters.Clear()

            Dim macadress As String = GetMacAddress()

            Dim hostname As String = GetHostName()

            Dim iphostentry As IPHostEntry = GetHostByName(hostname)

            ' An empty address list throws here, which ends in the Catch and a rollback.
            Dim ipaddress As String = iphostentry.AddressList(0).ToString()

            ' cmd still carries myTrans, so statements the audit issues through it fall inside the
            ' transaction committed next. The flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1
            ' in Eliminar.
            auditoria.InsertarTabla("CHOFER", codigo, descripcion, 1, 0, 0, ipaddress, macadress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Whether the rollback succeeds or fails, the method returns False, and Finally
                ' still closes the connection.
                myTrans.Rollback("InsertarChoferes")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo is the CODCHOFER key. numcodigo goes only to the audit row, and NUMCHOFER and
    ''' CODEMPRESA stay unchanged. The row count is not checked, so a missing key still returns
    ''' True.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, _
                              ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)


        'Comenzamos la transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarChoferes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE CHOFERES SET DESCHOFER = @DESCHOFER, " & _
                  "CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
                  "WHERE CODCHOFER = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCHOFER", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim macadress As String = GetMacAddress()

            Dim hostname As String = System.Net.Dns.GetHostName()

            Dim iphostentry As IPHostEntry = GetHostByName(hostname)

            Dim ipaddress As String = iphostentry.AddressList(0).ToString()

            auditoria.InsertarTabla("CHOFER", numcodigo, descripcion, 0, 1, 0, ipaddress, macadress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarChoferes")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the MacAddress of the first IP-enabled adapter WMI lists whose value is not Nothing,
    ''' or "" when there is none. The Using blocks dispose of the searcher and the collection even
    ''' on an early Return.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        ' Declareer WMI-query
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        ' Creer WMI-Object Searcher
        Using searcher As New ManagementObjectSearcher(query)
            ' Verzameler WMI-objecten in een afzonderlijke MangementObjectCollection
            Using adapters As ManagementObjectCollection = searcher.Get()
                '           Loop over alle gevonden objecten
                For Each adapter As ManagementObject In adapters
                    ' Haal eigenschap "MacAddress" uit WMI-object en cast
                    ' naar een string die gereturned wordt
                    Dim macadres As String = CStr(adapter("MacAddress"))
                    If macadres IsNot Nothing Then
                        Return macadres
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Deletes by key and audits with numcodigo and descripcion as given by the caller, since the
    ''' deleted row is not read first.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        'Comenzamos la transaccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarChoferes")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM CHOFERES WHERE CODCHOFER = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim macadress As String = GetMacAddress()

            Dim hostname As String = System.Net.Dns.GetHostName()

            Dim iphostentry As IPHostEntry = GetHostByName(hostname)

            Dim ipaddress As String = iphostentry.AddressList(0).ToString()

            auditoria.InsertarTabla("CHOFERES", numcodigo, descripcion, 0, 0, 1, ipaddress, macadress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarChoferes")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo is matched against CODEMPRESA here, so this lists every driver key of one company. If
    ''' an exception occurs, whatever rows were filled so far are returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCHOFER FROM CHOFERES WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex2 As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Expects at most one row for the key. RTRIM strips trailing padding from both columns, and
    ''' errors propagate after Finally closes the connection.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMCHOFER) AS NUMCHOFER, RTRIM(DESCHOFER) AS DESCHOFER FROM CHOFERES WHERE CODCHOFER = " & codigo & ""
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

End Class

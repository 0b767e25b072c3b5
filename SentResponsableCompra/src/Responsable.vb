' Maintains company-scoped rows of the RESPONSABLE table and writes an audit record for each
' insert, update or delete. Each write method opens the shared connection through ser, starts a
' named snapshot transaction, runs its statement and then hands the same command to
' auditoria.InsertarTabla. Because of that, the data change and the audit row commit or roll back
' together. The two read methods refill class-level DataTables that are cleared and reused on
' every call. The connection, command, transaction and SQL text are instance fields shared by the
' instance methods, so one instance should not run two calls at once.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Public Class Responsable

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection and one command serve every method; each method points cmd at sqlc and clears
    ''' its parameters before use.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Reused result tables: the read methods clear their rows rather than create new tables, so
    ''' each call returns the same object with new contents.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Returns True only after both the insert and its audit row are committed; any failure rolls
    ''' back and returns False without rethrowing, so the caller gets no error detail.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        ' Snapshot isolation requires ALLOW_SNAPSHOT_ISOLATION on the SQL Server database,
        ' otherwise the first statement fails and the method returns False.
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "InsertarResponsable")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Code and description are bound as parameters, with Nothing sent as an empty string,
            ' while the Long company and user codes are written into the text and GETDATE() stamps
            ' the server time.
            sql = "INSERT INTO RESPONSABLE(NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE, CODUSUARIO, FECGRA)" & _
            " VALUES(@codigo, " & codEmpresa & ", @descripcion, " & codUsuario & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo", If(codigo, String.Empty))
            cmd.Parameters.AddWithValue("@descripcion", If(descripcion, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The client MAC and first resolved IP address feed the audit row; an exception here,
            ' such as an empty AddressList, also rolls back the insert.
            Dim macAddress As String = GetMacAddress()
            Dim strHostName As String
            Dim strIPAddress As String
            Dim oIPHost As System.Net.IPHostEntry
            strHostName = System.Net.Dns.GetHostName()
            oIPHost = System.Net.Dns.GetHostByName(strHostName)
            strIPAddress = oIPHost.AddressList(0).ToString()

            ' The three flags differ per method: 1, 0, 0 here, 0, 1, 0 in Modificar and 0, 0, 1 in
            ' Eliminar. Passing cmd keeps the audit write inside myTrans.
            auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 1, 0, 0, strIPAddress, macAddress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Rollback uses the same name given to BeginTransaction; if the rollback itself
                ' throws, the method still returns False.
                myTrans.Rollback("InsertarResponsable")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after Commit or Rollback alike, so the connection is closed on every path.
            ser.Cerrar(sqlc)
        End Try


    End Function
    ''' <summary>
    ''' Queries WMI for IP-enabled adapters and returns the MacAddress of the first one that has a
    ''' value, or an empty string when none has one.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim wmi As String = "SELECT * FROM Win32_NetworkAdapterConfiguration " _
                          + "where IPEnabled = true"
        Dim result As String = Nothing
        Using searcher As New ManagementObjectSearcher(wmi)
            Using moc As ManagementObjectCollection = searcher.Get()
                For Each adapter As ManagementObject In moc
                    result = CStr(adapter("MacAddress"))
                    If result IsNot Nothing Then Return result
                Next
            End Using
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Same flow as Insertar, but it updates only the row matching both code and company. The
    ''' affected-row count is not checked, so an update matching no row still commits and returns
    ''' True.
    ''' </summary>
    Public Function Modificar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "ModificarResponsable")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "UPDATE RESPONSABLE SET DESRESPONSABLE = @descripcion, CODUSUARIO = " & codUsuario & _
            ", FECGRA = GETDATE() WHERE NUMRESPONSABLE = @codigo" & _
             " AND CODEMPRESA = " & codEmpresa & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@descripcion", If(descripcion, String.Empty))
            cmd.Parameters.AddWithValue("@codigo", If(codigo, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim macAddress As String = GetMacAddress()
            Dim strHostName As String
            Dim strIPAddress As String
            Dim oIPHost As System.Net.IPHostEntry
            strHostName = System.Net.Dns.GetHostName()
            oIPHost = System.Net.Dns.GetHostByName(strHostName)
            strIPAddress = oIPHost.AddressList(0).ToString()

            auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 0, 1, 0, strIPAddress, macAddress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarResponsable")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this shows the full exception text in a message box
            ' before returning False.
            MsgBox(ex.ToString)
            Return False

        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' descripcion only reaches the audit row; the delete matches on code and company alone, and
    ''' zero matched rows still returns True.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "EliminarResponsable")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "DELETE FROM RESPONSABLE WHERE NUMRESPONSABLE = @codigo AND CODEMPRESA = " & codEmpresa & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo", If(codigo, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim macAddress As String = GetMacAddress()
            Dim strHostName As String
            Dim strIPAddress As String
            Dim oIPHost As System.Net.IPHostEntry
            strHostName = System.Net.Dns.GetHostName()
            oIPHost = System.Net.Dns.GetHostByName(strHostName)
            strIPAddress = oIPHost.AddressList(0).ToString()

            auditoria.InsertarTabla("Responsable de Compra", codigo, descripcion, 0, 0, 1, strIPAddress, macAddress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarResponsable")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Fills dtCodigo with the trimmed codes of one company; an empty result gives a table with no
    ''' rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMRESPONSABLE) AS NUMRESPONSABLE FROM RESPONSABLE WHERE CODEMPRESA = " & codigo_empresa & ""
        ' Errors reach the caller, and the table comes back only when the read succeeds,
        ' possibly with no rows.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Clearing is needed because cmd may still hold parameters from an earlier call on
            ' this instance.
            cmd.Parameters.Clear()
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo


    End Function

    ''' <summary>
    ''' Returns the trimmed description for one code and company in dtDescripcion, with zero rows
    ''' when nothing matches; errors propagate to the caller as in DsRecorrerCodigo.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_responsable As String, ByVal codigo_empresa As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(DESRESPONSABLE) AS DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = @codigo" & _
        " AND CODEMPRESA = " & codigo_empresa & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing code is sent as an empty string, matching how the write methods store it.
            cmd.Parameters.AddWithValue("@codigo", If(codigo_responsable, String.Empty))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion


    End Function

End Class

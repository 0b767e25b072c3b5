' Keeps the CONCEPTO table and its audit trail. Insertar, Modificar and Eliminar each run their
' change inside a named transaction, then pass the same command to auditoria.InsertarTabla, so the
' change and its audit row commit or roll back together. The connection, command, transaction and
' adapter are instance fields that every method shares, so one instance should serve one call at a
' time. Each public method opens the connection through ser.Abrir and closes it through ser.Cerrar
' in Finally. The two read methods clear and refill the same DataTable objects on each call and
' return them.
Imports System.Management
Imports System.Data.SqlClient

Public Class Concepto

    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' These tables are returned by reference, so a table a caller got earlier is cleared and
    ''' refilled by the next call of the same method.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")


    #Region "Iniciar las varabiales"
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    #End Region

    #Region "Insertar"
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        ' The transaction name given here is the one Rollback uses in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarConcepto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The key is MAX+1, read under UPDLOCK, HOLDLOCK inside the transaction, so concurrent
            ' inserts wait instead of reading the same maximum. An empty table gives 0+1 = 1, and
            ' a maximum of 41 gives 42. A Nothing text argument is stored as an empty string.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCONCEPTO), 0) + 1 FROM CONCEPTO WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO CONCEPTO(CODCONCEPTO, NUMCONCEPTO, DESCONCEPTO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMCONCEPTO, @DESCONCEPTO, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCONCEPTO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCONCEPTO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' Clearing the parameters means cmd goes to auditoria.InsertarTabla without the
            ' insert's parameters.
            cmd.Parameters.Clear()

            'direccion Ip del usuario
            Dim GetStrMacAddress As String = GetMacAddress() 'direccion Mac
            Dim vlHostName As String = Net.Dns.GetHostName
            Dim vlIPHostEntry As Net.IPHostEntry = Net.Dns.GetHostByName(vlHostName)
            ' This takes the first address resolved for the host. If the list is empty, indexing
            ' throws, and the Catch block rolls back the insert.
            Dim vlIPAM As String = vlIPHostEntry.AddressList(0).ToString

            ' The three flags are (1,0,0) here, (0,1,0) in Modificar and (0,0,1) in Eliminar. cmd
            ' is still bound to myTrans when it is passed.
            auditoria.InsertarTabla("Concepto de Ajuste", codigo, descripcion, 1, 0, 0, vlIPAM, GetStrMacAddress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Whether or not the rollback throws, the method returns False.
                myTrans.Rollback("InsertarConcepto")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try

    End Function
    #End Region

    #Region "Modificar"
    Public Function Modificar(ByVal codigo As Long, ByVal numCodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarConcepto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only DESCONCEPTO, CODUSUARIO and FECGRA change. numCodigo and codEmpresa are used
            ' only for the audit row.
            sql = "UPDATE CONCEPTO SET DESCONCEPTO = @DESCONCEPTO, CODUSUARIO = " & codUsuario & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODCONCEPTO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCONCEPTO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'direccion Ip del usuario
            Dim GetStrMacAddress As String = GetMacAddress() 'direccion Mac
            Dim vlHostName As String = Net.Dns.GetHostName
            Dim vlIPHostEntry As Net.IPHostEntry = Net.Dns.GetHostByName(vlHostName)
            Dim vlIPAM As String = vlIPHostEntry.AddressList(0).ToString

            auditoria.InsertarTabla("Concepto de Ajuste", numCodigo, descripcion, 0, 1, 0, vlIPAM, GetStrMacAddress, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarConcepto")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' The message box is skipped when the rollback throws while the transaction still has
            ' a connection, because that path returns False first.
            MsgBox(ex.ToString)
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function
    #End Region

    #Region "GetMacAddress"
    ''' <summary>
    ''' Runs a WMI query for IP-enabled adapters and returns the first non-null MacAddress, or an
    ''' empty string if there is none. It is Shared and touches no instance state.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim qry As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim MgtObj As Management.ManagementObject
        Dim SerialNo As String
        Using searcher As New Management.ManagementObjectSearcher(qry), results As Management.ManagementObjectCollection = searcher.Get()
            For Each MgtObj In results
                SerialNo = CType(MgtObj.Item("MacAddress"), String)
                If SerialNo IsNot Nothing Then
                    Return SerialNo
                End If
            Next
        End Using
        Return ""
    End Function
    #End Region

    #Region "Eliminar"
    Public Function Eliminar(ByVal codigo As Long, ByVal numCodigo As String, ByVal descripcion As String, ByVal CodUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Call ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarConcepto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The audit text comes from the caller's numCodigo and descripcion, not from the
            ' deleted row. A key that matches no row still commits and returns True.
            sql = "DELETE FROM CONCEPTO WHERE CODCONCEPTO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'direccion Ip del usuario
            Dim GetStrMacAddress As String = GetMacAddress() 'direccion Mac
            Dim vlHostName As String = Net.Dns.GetHostName
            Dim vlIPHostEntry As Net.IPHostEntry = Net.Dns.GetHostByName(vlHostName)
            Dim vlIPAM As String = vlIPHostEntry.AddressList(0).ToString

            auditoria.InsertarTabla("Concepto de Ajuste", numCodigo, descripcion, 0, 0, 1, vlIPAM, GetStrMacAddress, CodUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarConcepto")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Call ser.Cerrar(sqlc)
        End Try
    End Function
    #End Region

    #Region "Llenar Datasets"
    ''' <summary>
    ''' The argument filters CODEMPRESA, so this returns every concept key for one company. Errors
    ''' are swallowed, so a failed query returns the table with its rows already cleared.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        dtCodigo.Rows.Clear()

        Call ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCONCEPTO FROM CONCEPTO WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Each call builds a new adapter over the shared cmd, which it uses as its select
            ' command.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' This looks up one concept by CODCONCEPTO and returns its number and description with
    ''' trailing spaces trimmed. A key with no match gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()

        Call ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMCONCEPTO) AS NUMCONCEPTO, RTRIM(DESCONCEPTO) AS DESCONCEPTO FROM CONCEPTO WHERE CODCONCEPTO = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Unlike DsRecorrerCodigo, errors are rethrown here, after Finally closes the
            ' connection.
            Throw
        Finally
            Call ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    #End Region

End Class

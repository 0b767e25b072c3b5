' Stores, edits, deletes and lists rows of the MONEDA table through one connection and one command
' that belong to the instance. Insertar, Modificar and Eliminar each open the connection with
' ser.Abrir and start a named transaction. They run their statement, then pass the same command to
' auditoria.InsertarTabla with the host IP and MAC address, and commit only after that audit call
' returns. The query methods reuse the connection and command without a transaction. Every method
' closes the connection with ser.Cerrar, so an instance must run one call at a time.
Imports System.Management
Imports System.Data.SqlClient
Public Class Monedas

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    ''' <summary>
    ''' The connection, command and transaction are shared by all methods, so each call rebinds
    ''' cmd.Connection and, for writes, cmd.Transaction before use.
    ''' </summary>
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Holds the 1 or 0 written to DECIMALES, set from the Boolean argument just before each insert
    ''' or update.
    ''' </summary>
    Dim auxdecimal As Integer

    ''' <summary>
    ''' Creates the connection and command objects once; each method hands sqlc to ser.Abrir and
    ''' ser.Cerrar rather than creating its own.
    ''' </summary>
    Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal simbolo As String, ByVal prioridad As Integer, ByVal decimales As Boolean, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        ' The transaction name is passed again to Rollback in the Catch block, so the two strings
        ' must match.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If prioridad = 1 Then
            If funcion.ExistePrioridad("MONEDA", "CODMONEDA", codEmpresa, "codempresa", "prioridad") = True Then
                funcion.EstablerPrioridad("MONEDA", codUsuario, codEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If
        If decimales = True Then
            auxdecimal = 1
        ElseIf decimales = False Then
            auxdecimal = 0
        End If

        ' The whole sequence of insert, audit and commit sits in one Try, so a failure in the
        ' audit call also undoes the inserted row.
        Try
            sql = ""
            ' UPDLOCK, HOLDLOCK keep the lock on the MAX read until the transaction ends, so two
            ' concurrent inserts cannot compute the same code; with MAX 7 the new CODMONEDA is 8,
            ' and on an empty table ISNULL gives 0 + 1 = 1. The MAX has no CODEMPRESA filter, so
            ' codes are numbered across all companies.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                   "SET @CODIGO = (SELECT ISNULL(MAX(CODMONEDA), 0) + 1 FROM MONEDA WITH (UPDLOCK, HOLDLOCK)) " & _
                   "INSERT INTO MONEDA(CODMONEDA, NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                   "VALUES(@CODIGO, @NUMMONEDA, @DESMONEDA, @SIMBOLO, " & prioridad & ", " & auxdecimal & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string.
            cmd.Parameters.AddWithValue("@NUMMONEDA", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESMONEDA", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@SIMBOLO", If(simbolo, ""))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the command is handed to the audit call, so it starts
            ' with an empty parameter list on the same connection and transaction.
            cmd.Parameters.Clear()
            Dim MACAddress As String = GetMacAddress()
            Dim hostname As String = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(hostname)
            ' The audit records the first entry of the host's address list, whatever its address
            ' family.
            Dim IP As String = ipEntry.AddressList(0).ToString()
            ' The three flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Moneda", codigo, descripcion, 1, 0, 0, IP, MACAddress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Insertar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarMoneda")
            Catch ex2 As Exception
                ' If Rollback itself fails while the transaction still has a connection, the
                ' method returns False at once; Finally still closes the connection.
                If Not myTrans.Connection Is Nothing Then
                    Insertar = False
                    Exit Function
                End If
            End Try
            Insertar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal simbolo As String, ByVal prioridad As Integer, ByVal decimales As Boolean, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If prioridad = 1 Then
            If funcion.ExistePrioridad("MONEDA", "CODMONEDA", codEmpresa, "codempresa", "prioridad") = True Then
                funcion.EstablerPrioridad("MONEDA", codUsuario, codEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If
        If decimales = True Then
            auxdecimal = 1
        ElseIf decimales = False Then
            auxdecimal = 0
        End If

        Try
            sql = ""
            ' Only description, symbol, priority, decimals, user and timestamp change; NUMMONEDA
            ' stays as stored and numcodigo is used only for the audit entry.
            sql = "UPDATE MONEDA SET DESMONEDA = @DESMONEDA, SIMBOLO = @SIMBOLO, PRIORIDAD = " & prioridad & ", DECIMALES = " & auxdecimal & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODMONEDA = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMONEDA", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@SIMBOLO", If(simbolo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Dim MACAddress As String = GetMacAddress()
            Dim hostname As String = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(hostname)
            Dim IP As String = ipEntry.AddressList(0).ToString()
            auditoria.InsertarTabla("Moneda", numcodigo, descripcion, 0, 1, 0, IP, MACAddress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Modificar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMoneda")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            ' Of the three write methods, only Modificar shows the exception text to the user
            ' before returning False.
            MsgBox(ex.ToString)
            Modificar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    '#######################################################################|
    '||Funcion para obtener la MacAddress                                  ||
    '||                                                                    ||
    '||FECHA: 13/01/2006-29/10/2007                                        ||
    '#######################################################################|

    Private Shared Function GetMacAddress() As String
        ' Queries WMI for network adapters that have IP enabled.
        Dim strQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using mc As New ManagementObjectSearcher(strQuery)
            Using moc As ManagementObjectCollection = mc.Get()
                Dim mo As ManagementObject

                Dim MACAddress As String = ""

                ' Returns the first adapter whose MacAddress is not Nothing; Finally disposes each
                ' visited object, including the one being returned from.
                For Each mo In moc
                    Try
                        MACAddress = CType(mo("MacAddress"), String)
                        If Not MACAddress Is Nothing Then
                            Return MACAddress
                        End If
                    Finally
                        mo.Dispose()
                    End Try
                Next
            End Using
        End Using

        ' Reached when no IP-enabled adapter reports a MAC address.
        Return ""

    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Deletes by CODMONEDA alone and skips the priority and decimals handling that the insert
        ' and update perform.
        Try
            sql = ""
            sql = "DELETE FROM MONEDA WHERE CODMONEDA = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim MACAddress As String = GetMacAddress()
            Dim hostname As String = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(hostname)
            Dim IP As String = ipEntry.AddressList(0).ToString()
            auditoria.InsertarTabla("Moneda", numcodigo, descripcion, 0, 0, 1, IP, MACAddress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMoneda")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Eliminar = False
                    Exit Function
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' dtCodigo is a field, so every call returns the same DataTable; clearing it first stops
        ' rows from earlier calls piling up, and a failed query passes its error to the caller.
        dtCodigo.Rows.Clear()
        ' The connection is opened before the Try, but the Finally still closes it after a failed
        ' query.
        ser.Abrir(sqlc)
        sql = ""
        ' Returns only the CODMONEDA values of the given company.
        sql = "SELECT CODMONEDA FROM MONEDA WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' Throw without an argument rethrows the original exception with its stack trace.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        ' dtDescripcion is also a field, so this clear keeps rows from earlier calls out of the
        ' returned table.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM removes trailing spaces from the text columns before they reach the caller.
        sql = "SELECT RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, RTRIM(SIMBOLO) AS SIMBOLO, PRIORIDAD, DECIMALES FROM MONEDA WHERE CODMONEDA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Unlike the two DsRecorrer methods, this builds a new DataSet on each call, so earlier
    ''' results are not overwritten.
    ''' </summary>
    Function ComBoMonedas(ByVal Codigo_De_Empresa As Integer) As DataSet
        Dim Ds As New DataSet
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODMONEDA, CODUSUARIO, CODEMPRESA, RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, FECGRA, PRIORIDAD, RTRIM(SIMBOLO) AS SIMBOLO FROM MONEDA WHERE CODEMPRESA = " & Codigo_De_Empresa & " ORDER BY NUMMONEDA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Fill puts the rows into a table it creates in Ds, sorted by NUMMONEDA.
            da.Fill(Ds)
        Catch ex As Exception
            Throw

        Finally
        ser.Cerrar(sqlc)
        End Try
        Return Ds
    End Function

End Class

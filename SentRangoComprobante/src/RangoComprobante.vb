''' <summary>
''' The numbering ranges of documents (table DETPC): one row per company, branch, document type
''' and workstation (IP), with the first and last number of the range (RANGO1, RANGO2), the last
''' number used (ULTIMO, which the data classes of each document raise) and the printer. A row is
''' found by those four keys; they are not changed once written.
''' </summary>
Public Class RangoComprobante

    Dim auditoria As New VelneLin.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Adds a range. A second range for the same branch, document type and workstation is refused
    ''' (False), since the documents read a single row.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal impresora As String, ByVal rango1 As Long, ByVal rango2 As Long, ByVal ultimo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarRango")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            AsignarClave(codSucursal, codComprobante, ip, codEmpresa)
            cmd.CommandText = "SELECT COUNT(*) FROM DETPC WHERE CODEMPRESA = @CODEMPRESA AND CODSUCURSAL = @CODSUCURSAL AND CODCOMPROBANTE = @CODCOMPROBANTE AND IP = @IP"
            If CInt(cmd.ExecuteScalar()) > 0 Then
                myTrans.Rollback("InsertarRango")
                Return False
            End If
            cmd.CommandText = "INSERT INTO DETPC(CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, IP, IMPRESORA, RANGO1, RANGO2, ULTIMO) " & _
                              "VALUES(@CODEMPRESA, @CODSUCURSAL, @CODCOMPROBANTE, @IP, @IMPRESORA, @RANGO1, @RANGO2, @ULTIMO)"
            AsignarDatos(impresora, rango1, rango2, ultimo)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditar(codSucursal, codComprobante, ip, 1, 0, 0, codUsuario, codEmpresa)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarRango")
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal impresora As String, ByVal rango1 As Long, ByVal rango2 As Long, ByVal ultimo As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarRango")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.CommandText = "UPDATE DETPC SET IMPRESORA = @IMPRESORA, RANGO1 = @RANGO1, RANGO2 = @RANGO2, ULTIMO = @ULTIMO " & _
                              "WHERE CODEMPRESA = @CODEMPRESA AND CODSUCURSAL = @CODSUCURSAL AND CODCOMPROBANTE = @CODCOMPROBANTE AND IP = @IP"
            AsignarClave(codSucursal, codComprobante, ip, codEmpresa)
            AsignarDatos(impresora, rango1, rango2, ultimo)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditar(codSucursal, codComprobante, ip, 0, 1, 0, codUsuario, codEmpresa)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarRango")
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRango")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.CommandText = "DELETE FROM DETPC WHERE CODEMPRESA = @CODEMPRESA AND CODSUCURSAL = @CODSUCURSAL AND CODCOMPROBANTE = @CODCOMPROBANTE AND IP = @IP"
            AsignarClave(codSucursal, codComprobante, ip, codEmpresa)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditar(codSucursal, codComprobante, ip, 0, 0, 1, codUsuario, codEmpresa)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarRango")
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>The keys of the company's ranges, by branch, document type and workstation.</summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        dtCodigo = New DataTable("CODIGO")
        sql = "SELECT D.CODSUCURSAL, D.CODCOMPROBANTE, RTRIM(D.IP) AS IP FROM DETPC D " & _
              "INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "WHERE D.CODEMPRESA = @CODEMPRESA ORDER BY S.NUMSUCURSAL, TC.NUMTIPOCOMPRO, D.IP"
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>One range with its branch and document type; no row when there is none.</summary>
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal codEmpresa As Long) As DataTable
        dtDescripcion = New DataTable("DESCRIPCION")
        sql = "SELECT D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "RTRIM(D.IP) AS IP, RTRIM(ISNULL(D.IMPRESORA, '')) AS IMPRESORA, ISNULL(D.RANGO1, 0) AS RANGO1, " & _
              "ISNULL(D.RANGO2, 0) AS RANGO2, ISNULL(D.ULTIMO, 0) AS ULTIMO FROM DETPC D " & _
              "INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "WHERE D.CODEMPRESA = @CODEMPRESA AND D.CODSUCURSAL = @CODSUCURSAL AND D.CODCOMPROBANTE = @CODCOMPROBANTE AND D.IP = @IP"
        ser.Abrir(sqlc)
        Try
            cmd.Connection = sqlc
            cmd.Transaction = Nothing
            cmd.CommandText = sql
            AsignarClave(codSucursal, codComprobante, ip, codEmpresa)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Private Sub AsignarClave(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal codEmpresa As Long)
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
        cmd.Parameters.AddWithValue("@CODSUCURSAL", codSucursal)
        cmd.Parameters.AddWithValue("@CODCOMPROBANTE", codComprobante)
        cmd.Parameters.AddWithValue("@IP", If(ip, ""))
    End Sub

    Private Sub AsignarDatos(ByVal impresora As String, ByVal rango1 As Long, ByVal rango2 As Long, ByVal ultimo As Long)
        cmd.Parameters.AddWithValue("@IMPRESORA", If(impresora, ""))
        cmd.Parameters.AddWithValue("@RANGO1", rango1)
        cmd.Parameters.AddWithValue("@RANGO2", rango2)
        cmd.Parameters.AddWithValue("@ULTIMO", ultimo)
    End Sub

    ''' <summary>The audit entry names the range by its branch, document type and workstation.</summary>
    Private Sub Auditar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal ip As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long)
        Dim hostname As String = System.Net.Dns.GetHostName()
        Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(hostname)
        auditoria.InsertarTabla("Rango de Comprobante", "Sucursal = " & codSucursal & " Comprobante = " & codComprobante, "IP = " & ip, insertar, modificar, eliminar, ipEntry.AddressList(0).ToString(), GetMacAddress(), codUsuario, codEmpresa, cmd)
    End Sub

    Private Shared Function GetMacAddress() As String
        Using mc As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true")
            Dim MACAddress As String
            Using moc As ManagementObjectCollection = mc.Get()
                For Each mo As ManagementObject In moc
                    MACAddress = CType(mo("MacAddress"), String)
                    If Not MACAddress Is Nothing Then
                        Return MACAddress
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

End Class

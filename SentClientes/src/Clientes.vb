' Reads and writes rows of the CLIENTES table on SQL Server. Insertar, Modificar and Eliminar each
' open a named transaction on the shared connection, run their statement, and then pass the same
' command to auditoria.InsertarTabla before committing, so the data change and the audit call
' share one connection and transaction. DsRecorrerCodigo, DsRecorrerDescripcion and Zona fill
' DataTables held as fields, and UltimoNumero reads the highest numeric customer number. Every
' method reuses one SqlConnection, one SqlCommand and the sql field, so one instance must not run
' two calls at the same time.
Imports System.Data.SqlClient
Imports System.Management

Public Class Clientes
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' InsertarTabla is handed cmd while the command still carries the open connection and the
    ''' write transaction.
    ''' </summary>
    Private auditoria As New VelneLin.Auditoria

    Private ser As New BD.ABD
    ''' <summary>
    ''' Created once in New and reused by every method; each method closes it again through
    ''' ser.Cerrar in its Finally block.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    ''' <summary>
    ''' Overwritten by each write method; it is only meaningful between BeginTransaction and Commit
    ''' or Rollback within one call.
    ''' </summary>
    Private myTrans As SqlTransaction

    ''' <summary>
    ''' Shared scratch field for the statement text; every method rebuilds it from scratch before
    ''' use.
    ''' </summary>
    Private sql As String

    ''' <summary>
    ''' These three tables are refilled in place and returned by reference, so a caller holds the
    ''' same object the next call will clear.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")

    ''' <summary>
    ''' Used only by UltimoNumero, which closes it in its Finally block.
    ''' </summary>
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Every value is sent as NVarChar, so SQL Server converts it to the column type when they
    ''' differ. Nothing becomes an empty string rather than a database NULL, so text columns store
    ''' '' when the caller passes Nothing.
    ''' </summary>
    Private Sub AgregarParametro(ByVal nombreParametro As String, ByVal valor As String)
        Dim parametro As SqlParameter = cmd.Parameters.Add(nombreParametro, SqlDbType.NVarChar)
        If valor Is Nothing Then
            parametro.Value = ""
        Else
            parametro.Value = valor
        End If
    End Sub

    ''' <summary>
    ''' Unlike AgregarParametro, Nothing or the literal text "NULL" becomes DBNull. The write
    ''' methods turn an empty or zero code into "NULL" for this reason: codcobrador "0" becomes
    ''' "NULL" and is stored as NULL, while "15" is sent as '15' and converted by the server.
    ''' </summary>
    Private Sub AgregarParametroNumerico(ByVal nombreParametro As String, ByVal valor As String)
        Dim parametro As SqlParameter = cmd.Parameters.Add(nombreParametro, SqlDbType.NVarChar)
        If valor Is Nothing OrElse valor = "NULL" Then
            parametro.Value = DBNull.Value
        Else
            parametro.Value = valor
        End If
    End Sub

    Public Function Insertar(ByVal numcliente As String, ByVal nombre As String, _
                             ByVal apellido As String, ByVal codtipocliente As String, _
                             ByVal fechaIngreso As String, ByVal fechaNac As String, _
                             ByVal dni As String, ByVal ruc As String, _
                             ByVal tol As String, ByVal exento As String, _
                             ByVal direccion As String, ByVal direnvio As String, _
                             ByVal codzona As Long, _
                             ByVal telefono As String, ByVal celular As String, _
                             ByVal fax As String, ByVal mail As String, _
                             ByVal web As String, ByVal codcobrador As String, _
                             ByVal codvendedor As String, ByVal codejecutivo As String, _
                             ByVal codcomision As String, ByVal limitecredito As String, _
                             ByVal diasvencimiento As String, ByVal porcentaje As String, _
                             ByVal codcuenta As String, ByVal condicionvta As String, _
                             ByVal obs As String, ByVal codSucursal As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' Val reads only leading digits: Val("") and Val("abc") give 0, so the code is stored as
        ' NULL. Val("7") gives 7, and the original string "7" is kept unchanged.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If

        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If

        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If

        If Val(codejecutivo) = 0 Then
            codejecutivo = "NULL"
        End If

        ' Only the empty string is checked here, not Val. A commission code of "0" therefore stays
        ' "0" and is stored as 0, unlike the other codes.
        If codcomision = "" Then
            codcomision = "NULL"
        End If

        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If

        ' exento is a String compared with a number, so VB converts it to Double. "-1" is
        ' rewritten to "1", and any other number passes through unchanged. Empty or non-numeric
        ' text throws here, before the connection is opened.
        If exento = -1 Then
            exento = 1
        End If

        ' BeginTransaction requires the connection to be open. The transaction name lets the Catch
        ' block roll back by the same name.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarCliente")
        cmd.Connection = sqlc
        ' SqlCommand refuses to execute on a connection with a pending transaction unless its
        ' Transaction property is set to that transaction.
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' The new CODCLIENTE is computed inside the batch. UPDLOCK with HOLDLOCK keeps the
            ' read range locked until commit, so two concurrent inserts cannot both read the same
            ' maximum. For example, a maximum of 41 gives 42, and an empty table gives
            ' ISNULL(NULL,0)+1 = 1. codzona, codUsuario and codEmpresa are Longs, so only digits
            ' are concatenated.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
             "SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTE), 0) + 1 " & _
             "FROM CLIENTES WITH (UPDLOCK, HOLDLOCK)) " & _
             "INSERT INTO CLIENTES(CODCLIENTE, NUMCLIENTE, NOMBRE, " & _
             "APELLIDO, CODTIPOCLIENTE, " & _
             "FECHAINGRESO, FECHANACIMIENTO, NUMCEDULA, RUC, NUMEROTOL, " & _
             "CLIENTEEXENTO, DIRECCION, DIRENVIO, " & _
             "CODZONA, TELEFONO, CELULAR, FAX, EMAIL, " & _
             "WEB, CODCOBRADOR, CODVENDEDOR, CODEJECUTIVOCTA, CODIGOCOMISION, " & _
             "LIMCREDITO, DIASVENCIMIENTO, PORCENTAJE, CODPLANCUENTA, CONDICIONVENTA, " & _
             "OBSERVACION, CODSUCURSAL, CODUSUARIO, " & _
             "CODEMPRESA, FECGRA) " & _
             "VALUES(@CODIGO, @NUMCLIENTE, " & _
             "@NOMBRE, @APELLIDO, @CODTIPOCLIENTE" & _
             ", @FECHAINGRESO, NULL, @NUMCEDULA, " & _
             "@RUC, @NUMEROTOL, @CLIENTEEXENTO, " & _
             "@DIRECCION, @DIRENVIO, " & _
             codzona & ", @TELEFONO, @CELULAR, " & _
             "@FAX, @EMAIL, @WEB, " & _
             "@CODCOBRADOR, @CODVENDEDOR, " & _
             "@CODEJECUTIVOCTA, @CODIGOCOMISION, " & _
             "@LIMCREDITO, @DIASVENCIMIENTO" & _
             ", @PORCENTAJE, @CODPLANCUENTA" & _
             ", @CONDICIONVENTA, @OBSERVACION, " & _
             "@CODSUCURSAL, " & _
             codUsuario & ", " & _
             codEmpresa & ", GETDATE()) " & vbCrLf

            ' The command is shared, so any parameters left from an earlier call would collide
            ' with these names.
            cmd.Parameters.Clear()
            AgregarParametro("@NUMCLIENTE", numcliente)
            AgregarParametroNumerico("@CODTIPOCLIENTE", codtipocliente)
            AgregarParametroNumerico("@CLIENTEEXENTO", exento)
            AgregarParametroNumerico("@CODCOBRADOR", codcobrador)
            AgregarParametroNumerico("@CODVENDEDOR", codvendedor)
            AgregarParametroNumerico("@CODEJECUTIVOCTA", codejecutivo)
            AgregarParametroNumerico("@CODIGOCOMISION", codcomision)
            AgregarParametroNumerico("@LIMCREDITO", limitecredito)
            AgregarParametroNumerico("@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametroNumerico("@PORCENTAJE", porcentaje)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODSUCURSAL", codSucursal)
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@FECHAINGRESO", fechaIngreso)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@NUMEROTOL", tol)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@DIRENVIO", direnvio)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@CONDICIONVENTA", condicionvta)
            AgregarParametro("@OBSERVACION", obs)

            ' The birth date is written by a second statement in the same batch, because that
            ' statement reads the batch variable @CODIGO. It would fail if it were sent as a
            ' separate command. An empty fechaNac leaves the column NULL, as the INSERT sets it.
            If fechaNac <> "" Then
                sql = sql & "UPDATE CLIENTES SET FECHANACIMIENTO = " & _
                    "@FECHANACIMIENTO WHERE CODCLIENTE = @CODIGO "
                AgregarParametro("@FECHANACIMIENTO", fechaNac)
            End If

            cmd.CommandText = sql
            ' Both statements run in one round trip, inside myTrans.
            cmd.ExecuteNonQuery()
            ' The parameters are cleared before cmd is handed to the audit call, so it starts with
            ' an empty collection.
            cmd.Parameters.Clear()
            'REGISTRA LA AUDITORIA
            Dim mac As String = GetMacAddress()
            Dim hostName As String
            hostName = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry
            ipEntry = System.Net.Dns.GetHostByName(hostName)
            Dim strIpAddress As String
            ' The first address the host name resolves to is recorded. An empty address list
            ' throws, which rolls the insert back.
            strIpAddress = ipEntry.AddressList(0).ToString()
            ' The three numeric flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar,
            ' matching insert, modify and delete. The description uses numcliente, not the
            ' generated CODCLIENTE.
            auditoria.InsertarTabla("Clientes", "Codigo = " & _
                                    numcliente & " DNI = " & dni & " TOL = " & _
                                    tol, _
                                    apellido & " " & nombre, _
                                    1, 0, 0, strIpAddress, mac, codUsuario, _
                                    codEmpresa, cmd)

            ' Commit is reached only if both the statement and the audit call finished without
            ' throwing. Any earlier exception skips to the Catch block.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If Rollback itself throws and the transaction still reports a connection, the
                ' method returns False without showing the error. If Connection is Nothing,
                ' execution falls through to the message box.
                myTrans.Rollback("InsertarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' The full exception text is shown in a modal box, which blocks the caller until the
            ' user dismisses it.
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Finally runs after each Return above, so the parameters are cleared and the
            ' connection is closed on success and on failure.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo selects the row by CODCLIENTE, while numCliente is used only in the audit text.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numCliente As String, _
                             ByVal nombre As String, _
                             ByVal apellido As String, ByVal codtipocliente As String, _
                             ByVal fechaingreso As String, ByVal fechanac As String, _
                             ByVal dni As String, ByVal ruc As String, _
                             ByVal tol As String, ByVal exento As String, _
                             ByVal direccion As String, ByVal direnvio As String, _
                             ByVal codzona As Long, _
                             ByVal telefono As String, ByVal celular As String, _
                             ByVal fax As String, ByVal mail As String, _
                             ByVal web As String, ByVal codcobrador As String, _
                             ByVal codvendedor As String, ByVal codejecutivo As String, _
                             ByVal codcomision As String, ByVal limitecredito As String, _
                             ByVal diasvencimiento As String, ByVal porcentaje As String, _
                             ByVal codcuenta As String, ByVal condicionvta As String, _
                             ByVal obs As String, ByVal codSucursal As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' The same normalisation as Insertar: empty or zero codes become "NULL" and are later sent
        ' as DBNull.
        If Val(codcuenta) = 0 Then
            codcuenta = "NULL"
        End If

        If Val(codtipocliente) = 0 Then
            codtipocliente = "NULL"
        End If

        If Val(codcobrador) = 0 Then
            codcobrador = "NULL"
        End If

        If Val(codvendedor) = 0 Then
            codvendedor = "NULL"
        End If

        If Val(codejecutivo) = 0 Then
            codejecutivo = "NULL"
        End If

        If Val(codSucursal) = 0 Then
            codSucursal = "NULL"
        End If

        If codcomision = "" Then
            codcomision = "NULL"
        End If

        If exento = -1 Then
            exento = 1
        End If

        ser.Abrir(sqlc)
        ' The transaction name must match the name passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' FECHANACIMIENTO is first set to NULL and restored by the optional second statement.
            ' Passing an empty fechanac therefore clears a stored birth date. If codigo matches no
            ' row, nothing changes, yet the audit still runs and the method returns True.
            sql = "UPDATE CLIENTES SET NOMBRE = " & _
              "@NOMBRE, APELLIDO = @APELLIDO, CODTIPOCLIENTE = @CODTIPOCLIENTE" & _
              ", FECHAINGRESO = @FECHAINGRESO, FECHANACIMIENTO = NULL, NUMCEDULA = @NUMCEDULA, " & _
              "RUC = @RUC, NUMEROTOL = @NUMEROTOL, CLIENTEEXENTO = @CLIENTEEXENTO, " & _
              "DIRECCION = @DIRECCION, DIRENVIO = @DIRENVIO, " & _
              "CODZONA = " & codzona & ", TELEFONO = @TELEFONO, " & _
              "CELULAR = @CELULAR, FAX = @FAX, EMAIL = @EMAIL, " & _
              "WEB = @WEB, CODCOBRADOR = @CODCOBRADOR, CODVENDEDOR = " & _
              "@CODVENDEDOR, CODEJECUTIVOCTA = @CODEJECUTIVOCTA, " & _
              "CODIGOCOMISION = @CODIGOCOMISION, LIMCREDITO = @LIMCREDITO, DIASVENCIMIENTO = " & _
              "@DIASVENCIMIENTO, PORCENTAJE = @PORCENTAJE, " & _
              "CODPLANCUENTA = " & _
              "@CODPLANCUENTA" & _
              ", CONDICIONVENTA = @CONDICIONVENTA, OBSERVACION = @OBSERVACION,  CODSUCURSAL = " & _
              "@CODSUCURSAL, CODUSUARIO = " & _
              codUsuario & ", CODEMPRESA = " & _
              codEmpresa & ", FECGRA = GETDATE() " & _
              "WHERE CODCLIENTE = " & codigo & " " & _
              vbCrLf

            cmd.Parameters.Clear()
            AgregarParametroNumerico("@CODTIPOCLIENTE", codtipocliente)
            AgregarParametroNumerico("@CLIENTEEXENTO", exento)
            AgregarParametroNumerico("@CODCOBRADOR", codcobrador)
            AgregarParametroNumerico("@CODVENDEDOR", codvendedor)
            AgregarParametroNumerico("@CODEJECUTIVOCTA", codejecutivo)
            AgregarParametroNumerico("@CODIGOCOMISION", codcomision)
            AgregarParametroNumerico("@LIMCREDITO", limitecredito)
            AgregarParametroNumerico("@DIASVENCIMIENTO", diasvencimiento)
            AgregarParametroNumerico("@PORCENTAJE", porcentaje)
            AgregarParametroNumerico("@CODPLANCUENTA", codcuenta)
            AgregarParametroNumerico("@CODSUCURSAL", codSucursal)
            AgregarParametro("@NOMBRE", nombre)
            AgregarParametro("@APELLIDO", apellido)
            AgregarParametro("@FECHAINGRESO", fechaingreso)
            AgregarParametro("@NUMCEDULA", dni)
            AgregarParametro("@RUC", ruc)
            AgregarParametro("@NUMEROTOL", tol)
            AgregarParametro("@DIRECCION", direccion)
            AgregarParametro("@DIRENVIO", direnvio)
            AgregarParametro("@TELEFONO", telefono)
            AgregarParametro("@CELULAR", celular)
            AgregarParametro("@FAX", fax)
            AgregarParametro("@EMAIL", mail)
            AgregarParametro("@WEB", web)
            AgregarParametro("@CONDICIONVENTA", condicionvta)
            AgregarParametro("@OBSERVACION", obs)

            ' This statement uses the same CODCLIENTE literal as the first, and it runs in the
            ' same batch and transaction.
            If fechanac <> "" Then
                sql = sql & "UPDATE CLIENTES SET FECHANACIMIENTO = @FECHANACIMIENTO" & _
                " WHERE CODCLIENTE = " & codigo & " "
                AgregarParametro("@FECHANACIMIENTO", fechanac)
            End If
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The parameters are cleared so the audit call receives the command without the
            ' update's parameters.
            cmd.Parameters.Clear()
            'REGISTRA LA AUDITORIA
            Dim mac As String = GetMacAddress()
            Dim hostName As String
            hostName = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry
            ipEntry = System.Net.Dns.GetHostByName(hostName)
            Dim strIpAddress As String
            strIpAddress = ipEntry.AddressList(0).ToString()
            ' The flags 0,1,0 mark this entry as a modification.
            auditoria.InsertarTabla("Clientes", "Codigo = " & _
                                   numCliente & " DNI = " & dni & " TOL = " & tol, _
                                    apellido & " " & nombre, _
                                   0, 1, 0, strIpAddress, mac, codUsuario, _
                                   codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rollback and error handling work the same way as in Insertar.
                myTrans.Rollback("ModificarCliente")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The query uses WMI through System.Management and keeps only adapters with IP enabled.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration " & _
                              "where IPEnabled = true"

        Using objMOS As ManagementObjectSearcher = New ManagementObjectSearcher(query)
            Using objMOC As ManagementObjectCollection = objMOS.Get

                ' The first adapter in enumeration order with a non-null MacAddress wins.
                ' Returning from inside the Using blocks still disposes the object, the collection
                ' and the searcher.
                For Each objMO As ManagementObject In objMOC
                    Using objMO
                        Dim strMACAddr As String = objMO("MacAddress")
                        If strMACAddr IsNot Nothing Then
                            Return strMACAddr
                        End If
                    End Using
                Next
            End Using
        End Using

        ' An empty string means no IP-enabled adapter reported a MAC address.
        Return ""

    End Function

    ''' <summary>
    ''' Deletes by CODCLIENTE. The other arguments only feed the audit description.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numCliente As String, _
                             ByVal nombre As String, ByVal apellido As String, _
                             ByVal dni As String, ByVal ruc As String, _
                             ByVal tol As String, ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarCliente")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' No parameters are used. codigo is a Long, so only its digits are concatenated.
            sql = "DELETE FROM CLIENTES " & _
              "WHERE CODCLIENTE = " & codigo & " "

            cmd.CommandText = sql
            ' A codigo that matches no row deletes nothing but is still audited and returns True.
            ' A delete blocked by the database throws and returns False.
            cmd.ExecuteNonQuery()
            'REGISTRA LA AUDITORIA
            Dim mac As String = GetMacAddress()
            Dim hostName As String
            hostName = System.Net.Dns.GetHostName()
            Dim ipEntry As System.Net.IPHostEntry
            ipEntry = System.Net.Dns.GetHostByName(hostName)
            Dim strIpAddress As String
            strIpAddress = ipEntry.AddressList(0).ToString()
            auditoria.InsertarTabla("Clientes", "Codigo = " & numCliente & _
                                    " DNI = " & dni & " TOL = " & tol, _
                                    apellido & " " & nombre, _
                                    0, 0, 1, strIpAddress, mac, codUsuario, _
                                    codEmpresa, cmd)

            ' The delete and its audit entry are committed together.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike Insertar and Modificar, failures here return False without showing a message.
            Try
                myTrans.Rollback("EliminarCliente")
            Catch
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
    ''' The same DataTable instance is cleared and refilled on every call, so a table returned
    ''' earlier changes too. On error the message is shown and the table comes back empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        ' The filter is on CODEMPRESA, so codigo acts as a company code. The result lists every
        ' CODCLIENTE of that company.
        sql = "SELECT CODCLIENTE FROM CLIENTES WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Only the rows were cleared, so the columns from the first fill remain and Fill
            ' appends the new rows to them.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' Returns at most one row, because the filter is on CODCLIENTE.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' LEFT JOINs keep the customer even when a lookup row is missing, and ISNULL turns the
        ' missing lookups into 0 or ''. Dates use style 103 (dd/mm/yyyy), and a NULL birth date
        ' comes back as ''. For example, a customer with no cobrador gets CODCOBRADOR 0,
        ' NUMCOBRADOR '' and DESCOBRADOR ''.
        sql = " SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
              " RTRIM(C.NOMBRE) AS NOMBRE, RTRIM(C.APELLIDO) AS APELLIDO, " & _
              " RTRIM(C.NUMCEDULA) AS NUMCEDULA, RTRIM(C.RUC) AS RUC, " & _
              " RTRIM(C.DIRECCION) AS DIRECCION, RTRIM(C.DIRENVIO) AS DIRENVIO, " & _
              " ISNULL(P.CODPLANCUENTA, 0) AS CUENTACLIENTE, " & _
              " ISNULL(RTRIM(P.NUMPLANCUENTA), '') AS NUMPLANCUENTACLIENTE, " & _
              " ISNULL(RTRIM(P.DESPLANCUENTA), '') AS DESPLANCUENTACLIENTE, " & _
              " ISNULL(Z.CODZONA, 0) AS CODZONA, " & _
              " ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, " & _
              " ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " & _
              " ISNULL(C.CODCOBRADOR, 0) AS CODCOBRADOR, " & _
              " ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, " & _
              " ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " & _
              " ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, " & _
              " ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS NUMVENDEDOR, " & _
              " ISNULL(RTRIM(VE.DESVENDEDOR), '') AS DESVENDEDOR, " & _
              " ISNULL(TI.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, " & _
              " ISNULL(RTRIM(TI.NUMTIPOCLIENTE), '') AS NUMTIPOCLIENTE, " & _
              " ISNULL(RTRIM(TI.DESTIPOCLIENTE), '') AS DESTIPOCLIENTE, " & _
              " ISNULL(E.CODEJECUTIVOCTA, 0) AS CODEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(E.NUMEJECUTIVO), '') AS NUMEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(E.DESEJECUTIVO), '') AS DESEJECUTIVOCTA, " & _
              " ISNULL(RTRIM(C.NUMEROTOL), '') AS TOL, " & _
              " ISNULL(C.CLIENTEEXENTO, 0) AS EXENTO, " & _
              " ISNULL(S.CODSUCURSAL, 0) AS CODSUCURSAL, " & _
              " ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, " & _
              " ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " & _
              " RTRIM(C.TELEFONO) AS TELEFONO, RTRIM(C.CELULAR) AS CELULAR, RTRIM(C.FAX) AS FAX, " & _
              " RTRIM(C.EMAIL) AS EMAIL, RTRIM(C.WEB) AS WEB, " & _
              " C.LIMCREDITO AS CREDITO, C.PORCENTAJE AS PORCENTAJE, DIASVENCIMIENTO AS VENCIMIENTO, " & _
              " RTRIM(C.OBSERVACION) AS OBSERVACION, RTRIM(CONDICIONVENTA) AS CONDICIONVENTA, " & _
              " RTRIM(CONVERT(VARCHAR(10),C.FECHAINGRESO,103)) AS FECHAINGRESO, " & _
              " ISNULL(CONVERT(VARCHAR(10), C.FECHANACIMIENTO, 103), '') AS FECHANACIMIENTO " & _
              " FROM CLIENTES C LEFT JOIN PLANCUENTAS P ON C.CODPLANCUENTA = P.CODPLANCUENTA " & _
              " LEFT OUTER JOIN ZONA Z ON C.CODZONA = Z.CODZONA " & _
              " LEFT OUTER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR " & _
              " LEFT OUTER JOIN VENDEDOR VE ON C.CODVENDEDOR = VE.CODVENDEDOR " & _
              " LEFT OUTER JOIN TIPOCLIENTE TI ON C.CODTIPOCLIENTE = TI.CODTIPOCLIENTE " & _
              " LEFT OUTER JOIN EJECUTIVOCTA E ON C.CODEJECUTIVOCTA = E.CODEJECUTIVOCTA " & _
              " LEFT OUTER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
              " WHERE C.CODCLIENTE = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any error leaves the table empty and shows a message box. The same table object is
            ' returned in either case.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function Zona(ByVal codEmpresa As Long) As DataTable
        dtZona.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' INNER JOINs omit any zone whose city, department or country row is missing. DESCRIPCION
        ' reads "zone / country / department / city", and it is NULL if any of those names is NULL
        ' under SQL Server's default null concatenation.
        sql = "SELECT (RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+" & _
              "RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)) AS " & _
              "DESCRIPCION, Z.CODZONA AS CODIGO " & _
              "FROM ZONA Z INNER JOIN CIUDAD C ON Z.CODCIUDAD = C.CODCIUDAD " & _
              "INNER JOIN DEPARTAMENTO D ON C.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PAIS P ON D.CODPAIS = P.CODPAIS " & _
              "WHERE Z.CODEMPRESA = " & codEmpresa & " ORDER BY Z.DESZONA"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' The table is cleared first, so it holds only this company's zones, sorted by
            ' DESZONA.
            da.Fill(dtZona)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtZona
    End Function

    Public Function UltimoNumero(ByVal codEmpresa As Long) As String
        ser.Abrir(sqlc)
        sql = ""
        ' Only NUMCLIENTE values that ISNUMERIC accepts are cast and compared as numbers. For
        ' example, "12", "0040" and "A7" give 40. A company with no numeric values gives 0.
        sql = "SELECT ISNULL(MAX(CAST(NUMCLIENTE AS NUMERIC(10))), 0) AS ULTIMO " & _
              "FROM CLIENTES WHERE ISNUMERIC(NUMCLIENTE) = 1 " & _
              "AND CODEMPRESA = " & codEmpresa & ""
        ' This stays 0 when no row is read or when an error occurs.
        Dim resultado As Long

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                ' The aggregate query returns exactly one row, so the loop runs once.
                resultado = dr.Item("ULTIMO")
            End While
        Catch ex As Exception
        Finally
            ' The reader must be closed before the connection is closed, and before the shared
            ' command runs another query.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
        ' The Long is converted to String on return, so 40 becomes "40".
        Return resultado
    End Function

End Class

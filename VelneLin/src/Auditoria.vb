Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion

Public Class Auditoria
    ''' <summary>
    ''' Used only for Descripcion_Tabla lookups, which turn a user code into the user's name
    ''' (DESUSUARIO) and account level (NIVELCUENTA).
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Connection that InsertarLogin opens and closes itself; Monitoreo's ByRef parameter of the
    ''' same name shadows it.
    ''' </summary>
    Dim cnn As New SqlClient.SqlConnection
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Shared by DsRecorrerCodigoTablas and DsRecorrerCodigoMovimientos, which both produce a
    ''' single FECHA column, so clearing rows between calls is enough. Callers get this same
    ''' instance back, so a later call empties the table they already hold.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Shared by the two detail queries, whose column sets differ; that is why those methods call
    ''' Reset instead of Rows.Clear.
    ''' </summary>
    Dim dtDetalle As New DataTable("AUDITORIA")
    Dim dtMonitoreo As New DataTable("MONITOREO")
    ''' <summary>
    ''' Shared command reused by every query method: each one overwrites Connection and CommandText
    ''' before use, and its Parameters persist between calls unless a method clears them.
    ''' </summary>
    Private cmd As New System.Data.SqlClient.SqlCommand()
    ''' <summary>
    ''' Connection used by the query and history-deletion methods; each method opens it through
    ''' ser.Abrir and closes it through ser.Cerrar in its Finally block.
    ''' </summary>
    Private sqlc As New System.Data.SqlClient.SqlConnection()
    ''' <summary>
    ''' Holds only the most recent transaction begun by an EliminarHistorial method.
    ''' </summary>
    Private myTrans As System.Data.SqlClient.SqlTransaction
    Dim sql As String
    Private dr As SqlClient.SqlDataReader
    Dim da As System.Data.SqlClient.SqlDataAdapter
    Private usuario As String
    Private nivel As String
    Dim dtSistema As New DataTable("SISTEMA")
    Dim dtModulo As New DataTable("MODULO")
    Dim dtModuloUsuario As New DataTable("MODULOUSUARIO")

    ''' <summary>
    ''' Replaces Nothing with an empty string because AddWithValue with a Nothing value leaves the
    ''' parameter without a value, and SQL Server would reject the command as missing that
    ''' parameter. Every value is bound as text, so numeric or date columns depend on SQL Server
    ''' converting that text.
    ''' </summary>
    Private Sub AgregarParametro(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As String)
        comando.Parameters.AddWithValue(nombre, If(valor, ""))
    End Sub

#Region "InsertarTabla"
    ''' <summary>
    ''' Writes one AUDITORIATABLAS row through the caller's connection and transaction, so the audit
    ''' row commits or rolls back together with the change it records. The caller's cmd must already
    ''' have an open connection; its own text and parameters are left untouched because a separate
    ''' command is built.
    ''' </summary>
    Public Sub InsertarTabla(ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal ip As String, ByVal mac As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cmd As SqlCommand)
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim usu As String = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        ' Maps the account level to a label: "1" gives Administrador, "2" Supervisor, and any
        ' other value, including an empty result, gives Operador.
        If usu = "1" Then
            nivel = "Administrador"
        ElseIf usu = "2" Then
            nivel = "Supervisor"
        Else
            nivel = "Operador"
        End If
        sql = ""


        ' The new CODIGO is one more than the current maximum (highest 41 gives 42; an empty table
        ' gives ISNULL(NULL,0)+1 = 1). UPDLOCK with HOLDLOCK keeps the scanned range locked until
        ' the caller's transaction ends, so a second writer computing MAX at the same time waits
        ' instead of reading the same value. Company and the three flag bytes are concatenated as
        ' numbers; the rest are parameters.
        sql = "INSERT INTO AUDITORIATABLAS(CODIGO, EMPRESA, TABLA, NUMCODIGO, DESCRIPCION, USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) " & _
                "SELECT ISNULL(MAX(CODIGO), 0) + 1, " & codEmpresa & ", @TABLA, @NUMCODIGO, @DESCRIPCION, @USUARIO, @NIVEL, " & insertar & ", " & modificar & ", " & eliminar & " " & _
                "FROM AUDITORIATABLAS WITH (UPDLOCK, HOLDLOCK)"
        ' Reusing cmd.Transaction is required: SqlClient refuses to run a command on a connection
        ' with a pending local transaction unless the command is enlisted in it.
        Dim cmdAuditoria As New SqlCommand(sql, cmd.Connection, cmd.Transaction)
        cmdAuditoria.CommandTimeout = cmd.CommandTimeout
        AgregarParametro(cmdAuditoria, "@TABLA", tabla)
        AgregarParametro(cmdAuditoria, "@NUMCODIGO", codigo)
        AgregarParametro(cmdAuditoria, "@DESCRIPCION", descripcion)
        AgregarParametro(cmdAuditoria, "@USUARIO", usuario)
        AgregarParametro(cmdAuditoria, "@NIVEL", nivel)
        cmdAuditoria.ExecuteNonQuery()

    End Sub
#End Region

#Region "InsertarLogin"
    ''' <summary>
    ''' Opens and closes its own connection, so a login row is committed on its own, outside any
    ''' caller transaction. The Finally block closes the connection even when a lookup or the insert
    ''' throws.
    ''' </summary>
    Public Sub InsertarLogin(ByVal codEmpresa As Long, ByVal sistemas As String, ByVal fecha As String, ByVal codUsuario As String, ByVal nivel As String, ByVal ip As String, ByVal mac As String)
        ser.Abrir(cnn)
        Try
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", codUsuario, codEmpresa)
        ' The nivel argument is a parameter that shadows the field. The assignments below
        ' overwrite it, so the level stored always comes from this lookup and not from the value
        ' passed in.
        Dim usu As String = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", codUsuario, codEmpresa)
        If usu = "1" Then
            nivel = "Administrador"
        ElseIf usu = "2" Then
            nivel = "Supervisor"
        Else
            nivel = "Operador"
        End If
        sql = ""


        ' CODIGO is computed as MAX+1 in the same batch as the INSERT, but here with no lock hints
        ' and no transaction. FECHA receives the caller's string as text, leaving its
        ' interpretation to SQL Server's conversion rules.
        sql = "DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIALOGIN) " & _
                "INSERT INTO AUDITORIALOGIN(CODIGO, EMPRESA,SISTEMA, FECHA,USUARIO,NIVEL,IP,MAC ) " & _
                "VALUES(@CODIGO, " & codEmpresa & ", @SISTEMA, @FECHA, @USUARIO,@NIVEL, @IP,@MAC)"
        ' Assigns a new command to the shared cmd field, so later query methods reuse this object,
        ' including the login parameters it still carries.
        cmd = New SqlClient.SqlCommand(sql, cnn)
        cmd.CommandText = sql
        AgregarParametro(cmd, "@SISTEMA", sistemas)
        AgregarParametro(cmd, "@FECHA", fecha)
        AgregarParametro(cmd, "@USUARIO", usuario)
        AgregarParametro(cmd, "@NIVEL", nivel)
        AgregarParametro(cmd, "@IP", ip)
        AgregarParametro(cmd, "@MAC", mac)
        cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(cnn)
        End Try

    End Sub
#End Region

#Region "InsertarMovimiento"
    ''' <summary>
    ''' Writes one AUDITORIAMOVIMIENTOS row, enlisted in the caller's connection and transaction in
    ''' the same way as InsertarTabla. Amounts, rates and dates all arrive as strings and are stored
    ''' through text parameters.
    ''' </summary>
    Public Sub InsertarMovimiento(ByVal movimiento As String, ByVal sucursal As String, ByVal comprobante As String, ByVal numero As String, ByVal moneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal observacion As String, ByVal importe As String, ByVal detalle As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal ip As String, ByVal mac As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cmd As SqlCommand)
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        Dim usu As String = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codUsuario), codEmpresa)
        If usu = "1" Then
            nivel = "Administrador"
        ElseIf usu = "2" Then
            nivel = "Supervisor"
        Else
            nivel = "Operador"
        End If
        sql = ""


        ' The locked MAX+1 is held in a batch variable and then used as the key, giving the same
        ' numbering and concurrency behaviour as InsertarTabla.
        sql = "DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIAMOVIMIENTOS WITH (UPDLOCK, HOLDLOCK)) " & _
                "INSERT INTO AUDITORIAMOVIMIENTOS(CODIGO, EMPRESA, MOVIMIENTO, SUCURSAL, COMPROBANTE, NUMERO, MONEDA, COTIZACION1, COTIZACION2, FECHAMOVIMIENTO, FECHAPROCESO, OBSERVACION, IMPORTE, DETALLE, USUARIO, NIVEL, INSERTAR, MODIFICAR, ELIMINAR) " & _
                "VALUES(@CODIGO, " & codEmpresa & ", @MOVIMIENTO, @SUCURSAL, @COMPROBANTE, @NUMERO, @MONEDA, @COTIZACION1, @COTIZACION2, " & _
                "@FECHAMOVIMIENTO, @FECHAPROCESO, @OBSERVACION, @IMPORTE, @DETALLE, @USUARIO, @NIVEL, " & insertar & ", " & modificar & ", " & eliminar & ")"
        Dim cmdAuditoria As New SqlCommand(sql, cmd.Connection, cmd.Transaction)
        cmdAuditoria.CommandTimeout = cmd.CommandTimeout
        AgregarParametro(cmdAuditoria, "@MOVIMIENTO", movimiento)
        AgregarParametro(cmdAuditoria, "@SUCURSAL", sucursal)
        AgregarParametro(cmdAuditoria, "@COMPROBANTE", comprobante)
        AgregarParametro(cmdAuditoria, "@NUMERO", numero)
        AgregarParametro(cmdAuditoria, "@MONEDA", moneda)
        AgregarParametro(cmdAuditoria, "@COTIZACION1", cotizacion1)
        AgregarParametro(cmdAuditoria, "@COTIZACION2", cotizacion2)
        AgregarParametro(cmdAuditoria, "@FECHAMOVIMIENTO", fechaMovimiento)
        AgregarParametro(cmdAuditoria, "@FECHAPROCESO", fechaProceso)
        AgregarParametro(cmdAuditoria, "@OBSERVACION", observacion)
        AgregarParametro(cmdAuditoria, "@IMPORTE", importe)
        AgregarParametro(cmdAuditoria, "@DETALLE", detalle)
        AgregarParametro(cmdAuditoria, "@USUARIO", usuario)
        AgregarParametro(cmdAuditoria, "@NIVEL", nivel)
        cmdAuditoria.ExecuteNonQuery()

    End Sub
#End Region

    ''' <summary>
    ''' Runs on the caller's command, so it executes inside whatever connection and transaction that
    ''' command already carries. Throw without an argument rethrows with the original stack trace.
    ''' </summary>
    Public Sub Eliminar(ByVal codigo As Long, ByVal cmd As SqlCommand)
        Try
            sql = ""
            sql = "DELETE FROM CARGO " &
                  "WHERE CODCARGO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
#Region "Tablas"
    ''' <summary>
    ''' Returns the distinct audited table names, each appearing twice as ARCHIVO and VALOR, so a
    ''' list can show one column and read the other. Errors are rethrown after the connection is
    ''' closed.
    ''' </summary>
    Public Function Tablas() As DataSet
        Dim ds As New DataSet
        ser.Abrir(sqlc)
        da = New System.Data.SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT DISTINCT TABLA AS ARCHIVO, TABLA AS VALOR FROM AUDITORIATABLAS"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New System.Data.SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return ds
    End Function
#End Region

#Region "Movimientos"
    ''' <summary>
    ''' Same shape as Tablas but over movement names. Any exception is caught without rethrowing, so
    ''' the caller then receives an empty DataSet.
    ''' </summary>
    Public Function Movimientos() As DataSet
        Dim ds As New DataSet
        ser.Abrir(sqlc)
        da = New System.Data.SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT DISTINCT MOVIMIENTO AS ARCHIVO, MOVIMIENTO AS VALOR FROM AUDITORIAMOVIMIENTOS"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New System.Data.SqlClient.SqlDataAdapter(cmd)
            da.Fill(ds)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return ds
    End Function
#End Region

#Region "EliminarHistorialTablas"
    ''' <summary>
    ''' Deletes audit rows for one company inside a named transaction and reports the outcome as
    ''' True or False instead of throwing. The condicion text is appended directly after the company
    ''' filter, so it must be empty or start with a connector, for example " AND TABLA = 'X'".
    ''' </summary>
    Public Function EliminarHistorialTablas(ByVal condicion As String, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' Rollback is called later with this same transaction name, which must match for the named
        ' rollback to apply.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarHistoTablas")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM AUDITORIATABLAS " & _
                  " WHERE EMPRESA = " & codEmpresa & " " & condicion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback itself fails, both branches end in False, so a False result does not
            ' tell whether the rollback succeeded.
            Try
                myTrans.Rollback("EliminarHistoTablas")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after either Return, so the connection is closed on success and on failure
            ' alike.
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "EliminarHistorialMovimientos"
    ''' <summary>
    ''' Mirror of EliminarHistorialTablas for AUDITORIAMOVIMIENTOS, with the same raw condicion
    ''' suffix, named transaction and True/False result.
    ''' </summary>
    Public Function EliminarHistorialMovimientos(ByVal condicion As String, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarHistoMovimientos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM AUDITORIAMOVIMIENTOS " & _
                  " WHERE EMPRESA = " & codEmpresa & " " & condicion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarHistoMovimientos")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

#Region "DsRecorrerCodigoTablas"
    ''' <summary>
    ''' Lists the distinct audit days for a company as day/month/year text (CONVERT style 103). The
    ''' text form makes DISTINCT collapse every entry from one day into a single row.
    ''' </summary>
    Public Function DsRecorrerCodigoTablas(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT DISTINCT CONVERT(VARCHAR(10),FECHA,103) AS FECHA FROM AUDITORIATABLAS WHERE EMPRESA = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
#End Region

#Region "DsRecorrerDescripcionTablas"
    ''' <summary>
    ''' Returns every AUDITORIATABLAS row for one company on one day, with the company's display
    ''' name. The day string is expected in a form that CAST to DATETIME can parse, such as the one
    ''' DsRecorrerCodigoTablas returns, subject to the server's date settings.
    ''' </summary>
    Public Function DsRecorrerDescripcionTablas(ByVal fecha As String, ByVal codEmpresa As Long) As DataTable
        ' Reset drops columns as well as rows, because DsRecorrerDescripcionMovimientos fills this
        ' same table with a different column set.
        dtDetalle.Reset()
        ser.Abrir(sqlc)
        sql = ""
        ' The CASE checks the flags in order, so a row with both INSERTAR and MODIFICAR set to 1
        ' shows "Registro creado", and a row with no flag set gets a NULL ABM. The day is bounded
        ' from 00:00:00 to 23:59:59 by appending those times to @FECHA.
        sql = " SELECT A.CODIGO AS NUMEROABM, E.NOMFANTASIA AS EMPRESA, CONVERT(VARCHAR(10), A.FECHA, 108) AS HORAABM, A.TABLA AS ARCHIVO, " & _
              " A.NUMCODIGO AS CODIGO, A.DESCRIPCION AS DESCRIPCION, " & _
              " A.USUARIO AS USUARIO, A.NIVEL AS NIVEL, " & _
              " CASE  WHEN A.INSERTAR = 1 THEN 'Registro creado' " & _
              " WHEN A.MODIFICAR = 1 THEN 'Registro modificado' " & _
              " WHEN A.ELIMINAR = 1 THEN 'Registro eliminado' " & _
              " END AS ABM, " & _
              " CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHAABM " & _
              " FROM AUDITORIATABLAS A INNER JOIN EMPRESA E ON A.EMPRESA = E.CODEMPRESA " & _
              " WHERE CODEMPRESA = " & codEmpresa & " " & _
              " AND FECHA >= CAST(@FECHA + ' 00:00:00 ' AS DATETIME) AND FECHA <= CAST(@FECHA + ' 23:59:59 ' AS DATETIME) " & _
              " ORDER BY HORAABM, ARCHIVO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Clears parameters left on the shared command by earlier calls, such as those from
            ' InsertarLogin, before adding @FECHA.
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@FECHA", fecha)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
#End Region

#Region "DsRecorrerCodigoMovimientos"
    ''' <summary>
    ''' Movement-audit counterpart of DsRecorrerCodigoTablas. It refills the same dtCodigo instance,
    ''' and any error is caught and discarded, leaving the table empty.
    ''' </summary>
    Public Function DsRecorrerCodigoMovimientos(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT DISTINCT CONVERT(VARCHAR(10),FECHA,103) AS FECHA FROM AUDITORIAMOVIMIENTOS WHERE EMPRESA = " & codigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
#End Region

#Region "DsRecorrerDescripcionMovimientos"
    ''' <summary>
    ''' Movement-audit counterpart of DsRecorrerDescripcionTablas. LINEASDETALLE carries the detalle
    ''' text stored by InsertarMovimiento, and exceptions are swallowed rather than rethrown.
    ''' </summary>
    Public Function DsRecorrerDescripcionMovimientos(ByVal fecha As String, ByVal codEmpresa As Long) As DataTable
        dtDetalle.Reset()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT A.CODIGO AS NUMEROABM, E.NOMFANTASIA AS EMPRESA, A.MOVIMIENTO AS MOVIMIENTO, " & _
              " A.SUCURSAL AS SUCURSAL, A.COMPROBANTE AS COMPROBANTE, " & _
              " A.IMPORTE, " & _
              " A.NUMERO AS NUMERO, A.MONEDA AS MONEDA, A.COTIZACION1, A.COTIZACION2, " & _
              " A.FECHAMOVIMIENTO, A.FECHAPROCESO,A.DETALLE AS LINEASDETALLE, " & _
              " A.USUARIO, A.NIVEL, " & _
              " CASE  WHEN A.INSERTAR = 1 THEN 'Registro creado' " & _
              " WHEN A.MODIFICAR = 1 THEN 'Registro modificado' " & _
              " WHEN A.ELIMINAR = 1 THEN 'Registro eliminado' " & _
              " END AS ABM, " & _
              " CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHAABM, " & _
              " CONVERT(VARCHAR(10), A.FECHA, 108) AS HORAABM " & _
              " FROM AUDITORIAMOVIMIENTOS A INNER JOIN EMPRESA E ON A.EMPRESA = E.CODEMPRESA " & _
              " WHERE CODEMPRESA =  " & _
              " " & codEmpresa & " " & _
              " AND FECHA >= CAST(@FECHA + ' 00:00:00 ' AS DATETIME) AND FECHA <= CAST(@FECHA + ' 23:59:59 ' AS DATETIME) " & _
              " ORDER BY HORAABM, A.MOVIMIENTO  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@FECHA", fecha)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
#End Region

    ''' <summary>
    ''' Builds a combined timeline of both audit tables for one company and day. The connection is
    ''' owned by the caller: it is opened only when found closed and is never closed here, so the
    ''' caller can keep it open across calls.
    ''' </summary>
    Public Function Monitoreo(ByVal codEmpresa As Long, ByVal fecha As String, ByRef cnn As SqlClient.SqlConnection) As DataTable
        dtMonitoreo.Rows.Clear()
        ' Only the Closed state triggers an open; a connection in any other non-Open state reaches
        ' Fill unchanged.
        If cnn.State = ConnectionState.Closed Then
            ser.Abrir(cnn)
        End If
        sql = ""
        ' TABLA is aliased as MOVIMIENTO so both halves of the UNION ALL have matching columns.
        ' The ORDER BY applies to the combined result, sorting every row by timestamp and then by
        ' name. Unlike the detail queries, there is no join to EMPRESA.
        sql = " SELECT FECHA, CONVERT(VARCHAR(10), A.FECHA, 108) AS HORAABM, A.MOVIMIENTO AS MOVIMIENTO, " & _
              " A.USUARIO, A.NIVEL, " & _
              " CASE  WHEN A.INSERTAR = 1 THEN 'Registro creado' " & _
              " WHEN A.MODIFICAR = 1 THEN 'Registro modificado' " & _
              " WHEN A.ELIMINAR = 1 THEN 'Registro eliminado' " & _
              " END AS ABM " & _
              " FROM AUDITORIAMOVIMIENTOS A " & _
              " WHERE EMPRESA =   " & codEmpresa & " " & _
              " AND FECHA >= CAST(@FECHA + ' 00:00:00 ' AS DATETIME) AND FECHA <= CAST(@FECHA + ' 23:59:59 ' AS DATETIME) " & _
              " UNION ALL " & _
              " SELECT FECHA, CONVERT(VARCHAR(10), A.FECHA, 108) AS HORAABM, A.TABLA AS MOVIMIENTO, " & _
              " A.USUARIO, A.NIVEL, " & _
              " CASE  WHEN A.INSERTAR = 1 THEN 'Registro creado' " & _
              " WHEN A.MODIFICAR = 1 THEN 'Registro modificado' " & _
              " WHEN A.ELIMINAR = 1 THEN 'Registro eliminado' " & _
              " END AS ABM " & _
              " FROM AUDITORIATABLAS A " & _
              " WHERE EMPRESA =   " & codEmpresa & " " & _
              " AND FECHA >= CAST(@FECHA + ' 00:00:00 ' AS DATETIME) AND FECHA <= CAST(@FECHA + ' 23:59:59 ' AS DATETIME) " & _
              " ORDER BY FECHA, MOVIMIENTO  "
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametro(cmd, "@FECHA", fecha)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtMonitoreo)
        Catch ex As Exception
            Throw
        Finally
        End Try
        Return dtMonitoreo
    End Function

#Region "Sistemas"
    ''' <summary>
    ''' Lists a company's systems with trimmed number and description, sorted by description. Errors
    ''' are swallowed, so a failure returns the table emptied of rows.
    ''' </summary>
    Public Function DsSistemas(ByVal empcodigo As Long) As DataTable
        dtSistema.Rows.Clear()
        ser.Abrir(sqlc)
        sql = " SELECT CODSISTEMAS AS CODIGO, RTRIM(NUMSISTEMAS)  AS NUMSISTEMA, " & _
              " RTRIM(DESSISTEMAS) AS DESCRIPCION FROM SISTEMAS " & _
              " WHERE CODEMPRESA = " & empcodigo & " " & _
              " ORDER BY DESCRIPCION"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtSistema)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtSistema
    End Function
#End Region

#Region "Modulos"
    Public Function DsModulos(ByVal codSistema As Long, ByVal empcodigo As Long) As DataTable
        dtModulo.Rows.Clear()
        ser.Abrir(sqlc)
        ' The comma join keeps only modules whose CODSISTEMAS exists in SISTEMAS. The company
        ' filter is applied to MODULOS, not to SISTEMAS.
        sql = " SELECT CODMODULO AS CODIGO, RTRIM(DESMODULO) AS DESCRIPCION " & _
              " FROM MODULOS M, SISTEMAS S WHERE M.CODSISTEMAS = S.CODSISTEMAS " & _
              " AND M.CODSISTEMAS = " & codSistema & " AND M.CODEMPRESA = " & empcodigo & " " & _
              " ORDER BY DESCRIPCION "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtModulo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtModulo
    End Function
#End Region

#Region "DsRecorrerModuloUsuario"
    ''' <summary>
    ''' Turns one user's per-module permission flags within a system into Si/No text, one row per
    ''' module the user has a MODULOUSUARIO entry for.
    ''' </summary>
    Public Function DsRecorrerModuloUsuario(ByVal CodUsuario As Long, ByVal CodSistema As Long, ByVal codEmpresa As Long) As DataTable
        dtModuloUsuario.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' SELECT, INSERT, UPDATE, DELETE, PRINT and DESC are reserved words, hence the brackets.
        ' Only a value of exactly 0 yields "No": a NULL flag fails the "= 0" test and shows "Si".
        ' Fragments such as 'Si'END still parse because the closing quote ends the literal.
        sql = " SELECT MU.CODMODULO AS CODMODULO, " & _
              " CASE  WHEN  MU.[SELECT] = 0 THEN 'No' ELSE 'Si' END AS SELECTS, " & _
              " CASE WHEN MU.[INSERT] = 0 THEN 'No' ELSE 'Si' " & _
              " END AS INSERTS, " & _
              " CASE WHEN  MU.[UPDATE] = 0 THEN 'No' ELSE 'Si' END AS UPDATES, " & _
              " CASE WHEN MU.[DELETE] = 0 THEN 'No' ELSE 'Si' END " & _
              " AS DELETES, " & _
              " CASE WHEN MU.[PRINT] = 0 THEN 'No' ELSE 'Si' " & _
              " END AS PRINTS, " & _
              " CASE WHEN MU.[LIMITECREDITO] = 0 THEN 'No' ELSE 'Si'" & _
              "END AS LIMITECREDITO, " & _
              " CASE WHEN MU.[DESC] = 0 THEN 'No'" & _
              "ELSE 'Si' END AS DESCUENTOS, " & _
              " CASE WHEN MU.VENCIDAS = 0 THEN 'No' ELSE 'Si' END AS VENCIDAS, " & _
              " CASE WHEN  MU.ANULAR = 0 THEN 'No' ELSE 'Si' END AS ANULAR, " & _
              " M.DESMODULO AS DESMODULO " & _
              " FROM MODULOS M, MODULOUSUARIO MU " & _
              " WHERE M.CODSISTEMAS =        " & CodSistema & _
              "  AND  MU.CODMODULO = M.CODMODULO AND  MU.CODUSUARIO =   " & CodUsuario & _
              " AND  MU.CODEMPRESA =   " & codEmpresa & _
              "  ORDER BY DESMODULO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtModuloUsuario)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The same dtModuloUsuario instance is returned on every call, so the next call clears
        ' what this caller received.
        Return dtModuloUsuario
    End Function
#End Region

End Class

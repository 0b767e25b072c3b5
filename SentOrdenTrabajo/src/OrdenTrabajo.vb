Imports System.Data
Imports System.Data.SqlClient
Imports BD
Imports Funcion

Public Class OrdenTrabajo
    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("MOVIMIENTO")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtSolucion As New DataTable("SOLUCION")
    Private dtManoObra As New DataTable("MANOOBRA")
    Private dtAutorizado As New DataTable("AUTORIZADO")
    Private dtCierre As New DataTable("CIERRE")
    Private dtConsulta As New DataTable("CONSULTA")
    Private cmd As New SqlClient.SqlCommand
    Private sqlc As New SqlClient.SqlConnection
    Private myTrans As SqlTransaction
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private i As Integer

    Public Function Insertar(ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codCliente As Long, ByVal marca As String, ByVal modelo As String, ByVal ESN As String, ByVal garantia As Integer, ByVal observacion As String, ByVal detalle As DataTable, ByVal ip As String, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        If garantia = -1 Then garantia = 1
        Dim codigoSolicitud As Long
        Dim numSolicitud As String

        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "InsertarOrdenTrabajo")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " & _
                  "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODOT), 0) + 1 FROM OTCABECERA WITH (UPDLOCK, HOLDLOCK)) SET  @CONDICION = 10 " & _
                  "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codComprobante & ")" & _
                  " WHILE @CONDICION = 10 " & _
                  "	BEGIN " & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODOT),0) FROM OTCABECERA        WHERE NUMOT = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & _
                  " 		IF @EXISTE = 0 " & _
                  "			BEGIN " & _
                  "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                  "				SET @CONDICION=20 " & _
                  "			END " & _
                  "		ELSE " & _
                  "			BEGIN " & _
                  "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                  "			END " & _
                  "		END" & _
                  " INSERT INTO OTCABECERA(CODOT, CODSUCURSAL, CODCOMPROBANTE, CODTECNICO, CODCLIENTE, NUMOT, FECHAMOVIMIENTO, " & _
                  "FECHAPROCESO, MARCA, MODELO, ESN, OBSERVACION, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA, TOTALOT) VALUES(@CODIGO, " & codSucursal & ", " & codComprobante & ", " & codTecnico & ", " & codCliente & ", @NUMEROCOMPROBANTE, @FECHAMOVIMIENTO, @FECHAPROCESO, @MARCA, @MODELO, @ESN, @OBSERVACION, " & garantia & ", " & codUsuario & ", " & codEmpresa & ", GETDATE(), 0) " & vbCrLf & _
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO"

            Me.cmd.Parameters.AddWithValue("@IP", ip & "")
            Me.cmd.Parameters.AddWithValue("@FECHAMOVIMIENTO", fechaMovimiento & "")
            Me.cmd.Parameters.AddWithValue("@FECHAPROCESO", fechaProceso & "")
            Me.cmd.Parameters.AddWithValue("@MARCA", marca & "")
            Me.cmd.Parameters.AddWithValue("@MODELO", modelo & "")
            Me.cmd.Parameters.AddWithValue("@ESN", ESN & "")
            Me.cmd.Parameters.AddWithValue("@OBSERVACION", observacion & "")
            Me.cmd.CommandText = Me.sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigoSolicitud = dr("CODIGO")
                numSolicitud = dr("NUMERO")
                dr.Close()
            End If

            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                sql = sql & "INSERT INTO OTPROBLEMADETALLE(CODDETALLE, CODOT, DESCRIPCION, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & i + 1 & ", " & codigoSolicitud & ", @DESCRIPCION" & i & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf
                Me.cmd.Parameters.AddWithValue("@DESCRIPCION" & i, detalle.Rows(i).Item("DESCRIPCION") & "")
            Next

            If Me.sql <> "" Then
                Me.cmd.CommandText = Me.sql
                Me.cmd.ExecuteNonQuery()
            End If
            Me.cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Orden de Trabajo", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) & " Recibido por = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), numSolicitud, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 1, 0, 0, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("InsertarOrdenTrabajo")
                MsgBox(ex.ToString)
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal num As String, ByVal codComprobante As Long, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codCliente As Long, ByVal marca As String, ByVal modelo As String, ByVal ESN As String, ByVal garantia As Integer, ByVal observacion As String, ByVal detalle As DataTable, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        If garantia = -1 Then garantia = 1
        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "ModificarOrdenTrabajo")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "UPDATE OTCABECERA SET FECHAMOVIMIENTO = @FECHAMOVIMIENTO, FECHAPROCESO = @FECHAPROCESO, OBSERVACION = @OBSERVACION, MARCA = @MARCA, MODELO = @MODELO, ESN = @ESN, ESTADO = " & garantia & ", CODTECNICO = " & codTecnico & ", CODCLIENTE = " & codCliente & ", FECGRA = GETDATE() WHERE CODOT = " & codigo & ""
            Me.cmd.Parameters.AddWithValue("@FECHAMOVIMIENTO", fechaMovimiento & "")
            Me.cmd.Parameters.AddWithValue("@FECHAPROCESO", fechaProceso & "")
            Me.cmd.Parameters.AddWithValue("@OBSERVACION", observacion & "")
            Me.cmd.Parameters.AddWithValue("@MARCA", marca & "")
            Me.cmd.Parameters.AddWithValue("@MODELO", modelo & "")
            Me.cmd.Parameters.AddWithValue("@ESN", ESN & "")
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM OTPROBLEMADETALLE WHERE CODOT = " & codigo & ""
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                sql = sql & "INSERT INTO OTPROBLEMADETALLE(CODDETALLE, CODOT, DESCRIPCION, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & i + 1 & ", " & codigo & ", @DESCRIPCION" & i & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf
                Me.cmd.Parameters.AddWithValue("@DESCRIPCION" & i, detalle.Rows(i).Item("DESCRIPCION") & "")
            Next

            If Me.sql <> "" Then
                Me.cmd.CommandText = Me.sql
                Me.cmd.ExecuteNonQuery()
            End If
            Me.cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Orden de Trabajo", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) & " Recibido por = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 0, 1, 0, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("ModificarOrdenTrabajo")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal num As String, ByVal codComprobante As Long, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codCliente As Long, ByVal detalle As DataTable, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "EliminarOrdenTrabajo")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DELETE FROM OTPROBLEMADETALLE WHERE CODOT = " & codigo & " "
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM OTCABECERA WHERE CODOT = " & codigo & " "
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            Dim mac As String = GetMacAddress()
            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Orden de Trabajo", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) & " Recibido por = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 0, 0, 1, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("EliminarOrdenTrabajo")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function InsertarSolucion(ByVal codigo As Long, ByVal num As String, ByVal codComprobante As Long, ByVal detalle As DataTable, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codCliente As Long, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal total As String) As Boolean
        Dim iva As String
        Dim precio As String
        Dim mac As String

        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "ModificarSolucion")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DELETE FROM OTPROBLEMASOLUCION WHERE CODOT = " & codigo & ""
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                precio = detalle.Rows(i).Item("PRECIO")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")
                iva = detalle.Rows(i).Item("PORCENTAJEIVA")
                iva = iva.Replace(",", ".")

                sql = sql & "INSERT INTO OTPROBLEMASOLUCION(CODDETALLE, CODOT, DESCRIPCION, PRECIO, PORCENTAJEIVA, CODMONEDA, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & i + 1 & ", " & codigo & ", @DESCRIPCION" & i & ", @PRECIO" & i & ", @IVA" & i & ", @CODMONEDA" & i & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf
                Me.cmd.Parameters.AddWithValue("@DESCRIPCION" & i, detalle.Rows(i).Item("DESCRIPCION") & "")
                Me.cmd.Parameters.AddWithValue("@PRECIO" & i, precio)
                Me.cmd.Parameters.AddWithValue("@IVA" & i, iva)
                Me.cmd.Parameters.AddWithValue("@CODMONEDA" & i, detalle.Rows(i).Item("CODMONEDA"))
            Next

            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            sql = ""
            sql = "UPDATE OTCABECERA SET TOTALOT = @TOTAL WHERE CODOT = " & codigo & ""
            Me.cmd.Parameters.AddWithValue("@TOTAL", total & "")
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            mac = GetMacAddress()

            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Solución de Orden de Trabajo", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 1, 0, 0, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("ModificarSolucion")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function InsertarManoObra(ByVal codigo As Long, ByVal detalle As DataTable, ByVal num As String, ByVal codComprobante As Long, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim lEstado As Byte
        Dim hora As String
        Dim importe As String
        Dim mac As String

        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "ModificarManoObra")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DELETE FROM OTMANOOBRA WHERE CODOT = " & codigo & ""
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                hora = detalle.Rows(i).Item("HORA")
                hora = hora.Replace(".", "")
                hora = hora.Replace(",", ".")

                importe = detalle.Rows(i).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                If detalle.Rows(i).Item("ESTADO") = "No" Then
                    lEstado = 0
                Else
                    lEstado = 1
                End If
                sql = sql & "INSERT INTO OTMANOOBRA(CODDETALLE, CODOT, CODTECNICO, DESCRIPCION, HORASTRAB, IMPORTE, FECHAMOV, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & i + 1 & ", " & codigo & ", @CODTECNICO" & i & ", @DESCRIPCION" & i & ", @HORA" & i & ", @IMPORTE" & i & ", @FECHA" & i & ", " & lEstado & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf
                Me.cmd.Parameters.AddWithValue("@CODTECNICO" & i, detalle.Rows(i).Item("CODTECNICO"))
                Me.cmd.Parameters.AddWithValue("@HORA" & i, hora)
                Me.cmd.Parameters.AddWithValue("@IMPORTE" & i, importe)
                Me.cmd.Parameters.AddWithValue("@DESCRIPCION" & i, detalle.Rows(i).Item("DESCRIPCION") & "")
                Me.cmd.Parameters.AddWithValue("@FECHA" & i, detalle.Rows(i).Item("FECHA") & "")
            Next

            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            mac = GetMacAddress()

            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Mano de Obra por Técnico", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 1, 0, 0, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("ModificarManoObra")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function EliminarSolucion(ByVal codigo As Long, ByVal num As String, ByVal codComprobante As Long, ByVal detalle As DataTable, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codTecnico As Long, ByVal codCliente As Long, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim mac As String

        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "EliminarSolucion")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DELETE FROM OTPROBLEMASOLUCION WHERE CODOT = " & codigo & " "
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            mac = GetMacAddress()

            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Solución de Orden de Trabajo", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa) & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", codTecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 0, 0, 1, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("EliminarSolucion")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function EliminarManoObra(ByVal codigo As Long, ByVal tecnico As Long, ByVal num As String, ByVal codComprobante As Long, ByVal detalle As DataTable, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim mac As String

        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "EliminarManoObra")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            sql = "DELETE FROM OTMANOOBRA WHERE CODOT = " & codigo & " AND CODTECNICO = " & tecnico & " "
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()

            mac = GetMacAddress()

            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Mano de Obra por Técnico", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & " Técnico = " & funcion.Descripcion_Tabla("DESTECNICO", "OTTECNICO", "CODTECNICO", tecnico, codEmpresa), num, "", "", "", fechaMovimiento, fechaProceso, "", "", detalle.Rows.Count, 0, 0, 1, strIPAddress, mac, codUsuario, codEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("EliminarManoObra")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT CODOT FROM OTCABECERA WHERE CODEMPRESA = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT S.CODSUCURSAL, " & _
              " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " TC.CODCOMPROBANTE, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              " RTRIM(TC.DESCOMPROBANTE) AS TIPOCOMPROBANTE, " & _
              " OT.NUMOT AS NUMERO, " & _
              " T.CODTECNICO, " & _
              " RTRIM(T.NUMTECNICO) AS NUMTECNICO, " & _
              " RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
              " CL.CODCLIENTE, " & _
              " RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " & _
              " RTRIM(CL.APELLIDO)+' '+RTRIM(CL.NOMBRE) AS DESCLIENTE, " & _
              " CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
              " CONVERT(VARCHAR(10), OT.FECHAPROCESO, 103) AS FECHAPROCESO, " & _
              " ISNULL(CONVERT(VARCHAR(10), OT.FECHAAUTORI, 103), 'No') AS FECHAAUTORIZACION, " & _
              " ISNULL(CONVERT(VARCHAR(10), OT.FECHACIERRE, 103), 'No') AS FECHACIERRE, " & _
              " RTRIM(OT.OBSERVACION) AS OBSERVACION, " & _
              " MARCA, MODELO, ESN, ISNULL(OT.ESTADO, 0) AS GARANTIA, " & _
              " ISNULL(OT.TOTALOT,0) AS TOTAL " & _
              " FROM OTCABECERA OT INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO " & _
              " INNER JOIN CLIENTES CL ON OT.CODCLIENTE = CL.CODCLIENTE " & _
              " WHERE OT.CODOT = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT OTPD.DESCRIPCION " & _
              " FROM OTPROBLEMADETALLE OTPD " & _
              " WHERE OTPD.CODOT = " & codigo & " " & _
              " ORDER BY OTPD.CODDETALLE"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function

    Public Function DsRecorrerSolucion(ByVal codigo As Long) As DataTable
        dtSolucion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT OTPS.DESCRIPCION, " & _
              " M.CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              " OTPS.PORCENTAJEIVA, OTPS.PRECIO " & _
              " FROM OTPROBLEMASOLUCION OTPS INNER JOIN MONEDA M ON OTPS.CODMONEDA = M.CODMONEDA " & _
              " WHERE OTPS.CODOT = " & codigo & " " & _
              " ORDER BY OTPS.CODDETALLE"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtSolucion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtSolucion
    End Function

    Public Function DsRecorrerManoObra(ByVal codigo As Long) As DataTable
        dtManoObra.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT T.CODTECNICO, RTRIM(T.NUMTECNICO) AS NUMTECNICO, RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
              " RTRIM(OTMO.DESCRIPCION) AS DESCRIPCION, " & _
              " OTMO.IMPORTE, CONVERT(VARCHAR(10), OTMO.FECHAMOV, 103) AS FECHA, " & _
              " OTMO.HORASTRAB AS HORA, OTMO.ESTADO " & _
              " FROM OTMANOOBRA OTMO INNER JOIN OTTECNICO T ON OTMO.CODTECNICO = T.CODTECNICO " & _
              " WHERE OTMO.CODOT = " & codigo & " " & _
              " ORDER BY OTMO.CODDETALLE"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtManoObra)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtManoObra
    End Function

    Public Function DsRecorrerAutorizacion() As DataTable
        dtAutorizado.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT S.CODSUCURSAL, " & _
              "  RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "  V.CODCHOFER , " & _
              "  OT.CODORDENTALLER , " & _
              "  RTRIM(CH.NUMCHOFER) AS NUMCHOFER, " & _
              " RTRIM(CH.DESCHOFER) AS DESCHOFER, " & _
              " RTRIM(OT.NUMORDENTALLER) AS NUMORDENTALLER, " & _
              " CONVERT(VARCHAR(10), OT.FECHAENTRADA, 103) AS FECHAENTRADA, " & _
              " CONVERT(VARCHAR(10), OT.FECHASALIDA, 103) AS FECHASALIDAESTIMADA, " & _
              "  RTRIM(OT.OBSERVACION) AS OBSERVACION, " & _
              " ISNULL(OT.REVISADO, 0) AS AUTORIZADO " & _
              "  FROM ORDENTRABAJOTALLER OT " & _
              "  INNER JOIN VEHICULOS V ON  V.CODVEHICULO = OT.CODVEHICULO " & _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " & _
              " INNER JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER " & _
              " WHERE OT.SALIDAREAL Is NULL "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtAutorizado)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtAutorizado
    End Function

    Public Function Autorizacion(ByVal detalle As DataTable, ByVal codCliente As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim chequeado As String
        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "AutorizarOrdenTrabajo")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i).Item("AUTORIZADO") = 1 Then
                    sql = sql & "UPDATE ORDENTRABAJOTALLER SET SALIDAREAL = GETDATE(), " & _
                                " REVISADO = " & 1 & " WHERE CODORDENTALLER = @CODORDENTALLER" & i & " " & vbCrLf
                    Me.cmd.Parameters.AddWithValue("@CODORDENTALLER" & i, detalle.Rows(i).Item("CODORDENTALLER"))
                    chequeado = chequeado & "  " & detalle.Rows(i).Item("NUMORDENTALLER")
                End If
            Next
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("AutorizarOrdenTrabajo")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Public Function DsRecorrerCierre(ByVal cliente As Long) As DataTable
        dtCierre.Rows.Clear()
        Me.ser.Abrir(Me.sqlc)
        Me.sql = ""
        sql = " SELECT S.CODSUCURSAL, " & _
              " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " TC.CODCOMPROBANTE, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              " RTRIM(TC.DESCOMPROBANTE) AS TIPOCOMPROBANTE, " & _
              " OT.CODOT, OT.NUMOT AS NUMOT, " & _
              " T.CODTECNICO, " & _
              " RTRIM(T.NUMTECNICO) AS NUMTECNICO, " & _
              " RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
              " CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
              " CONVERT(VARCHAR(10), OT.FECHAPROCESO, 103) AS FECHAPROCESO, " & _
              " RTRIM(OT.OBSERVACION) AS OBSERVACION, " & _
              " MARCA, MODELO, ESN, ISNULL(OT.ESTADO, 0) AS GARANTIA,  " & _
              " 0 AS CERRADO " & _
              " FROM OTCABECERA OT INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO " & _
              " WHERE OT.CODCLIENTE = " & cliente & " " & _
              " AND OT.FECHACIERRE IS NULL " & _
              " ORDER BY CAST(FECHAMOVIMIENTO AS DATETIME), NUMCOMPROBANTE, NUMOT"
        Try
            Me.cmd.Connection = Me.sqlc
            Me.cmd.CommandText = Me.sql
            Me.da = New SqlClient.SqlDataAdapter(cmd)
            Me.da.Fill(Me.dtCierre)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Me.ser.Cerrar(Me.sqlc)
        End Try
        Return Me.dtCierre
    End Function

    Public Function Cierre(ByVal detalle As DataTable, ByVal codCliente As Long, ByVal codUsuario As Long, ByVal CodEmpresa As Long) As Boolean
        Dim movimiento As String
        Me.ser.Abrir(Me.sqlc)
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.RepeatableRead, "CerrarOrdenTrabajo")
        Me.cmd.Connection = Me.sqlc
        Me.cmd.Transaction = Me.myTrans
        Try
            sql = ""
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i).Item("CERRADO") = 1 Then
                    sql = sql & "UPDATE OTCABECERA SET FECHACIERRE = GETDATE() WHERE CODOT = @CODOT" & i & " " & vbCrLf
                    Me.cmd.Parameters.AddWithValue("@CODOT" & i, detalle.Rows(i).Item("CODOT"))
                    movimiento = movimiento & "  " & detalle.Rows(i).Item("NUMOT")
                End If
            Next
            Me.cmd.CommandText = Me.sql
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            Dim mac As String = GetMacAddress()
            Dim strNombre As String = System.Net.Dns.GetHostName()
            Dim ipHostInfo As Net.IPHostEntry = System.Net.Dns.GetHostByName(strNombre)
            Dim strIPAddress As String = ipHostInfo.AddressList(0).ToString

            auditoria.InsertarMovimiento("Cerrar Orden de Trabajo", "", " Cliente = " & funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", codCliente, CodEmpresa) & " Número de Orden = " & movimiento, "", "", "", "", "", "", "", "", detalle.Rows.Count, 1, 0, 0, strIPAddress, mac, codUsuario, CodEmpresa, cmd)

            Me.myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                Me.myTrans.Rollback("CerrarOrdenTrabajo")
            Catch exEx As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Me.cmd.Parameters.Clear()
            Me.ser.Cerrar(Me.sqlc)
        End Try
    End Function

    Private Shared Function GetMacAddress() As String
        Dim query As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Dim mc As System.Management.ManagementObject
        Using mo As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(query)
            Using moc As System.Management.ManagementObjectCollection = mo.Get
                Dim mac As String

                For Each mc In moc
                    mac = mc("MacAddress")
                    If mac IsNot Nothing Then Return mac
                Next
            End Using
        End Using
        Return ""
    End Function

    Public Function DsRecorrerConsulta(ByVal condicion As String, ByVal codEmpresa As Long) As DataTable
        dtConsulta.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT S.CODSUCURSAL, " & _
              " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " TC.CODCOMPROBANTE, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              " RTRIM(TC.DESCOMPROBANTE) AS TIPOCOMPROBANTE, " & _
              " OT.CODOT AS CODIGO, OT.NUMOT AS NUMERO, " & _
              " T.CODTECNICO, " & _
              " RTRIM(T.NUMTECNICO) AS NUMTECNICO, " & _
              " RTRIM(T.DESTECNICO) AS DESTECNICO, " & _
              " CL.CODCLIENTE, " & _
              " RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " & _
              " RTRIM(CL.APELLIDO)+' '+RTRIM(CL.NOMBRE) AS DESCLIENTE, " & _
              " CONVERT(VARCHAR(10), OT.FECHAMOVIMIENTO, 103) AS FECHAMOVIMIENTO, " & _
              " CONVERT(VARCHAR(10), OT.FECHAPROCESO, 103) AS FECHAPROCESO, " & _
              " ISNULL(CONVERT(VARCHAR(10), OT.FECHAAUTORI, 103), 'No') AS FECHAAUTORIZACION, " & _
              " ISNULL(CONVERT(VARCHAR(10), OT.FECHACIERRE, 103), 'No') AS FECHACIERRE, " & _
              " RTRIM(OT.OBSERVACION) AS OBSERVACION, " & _
              " MARCA, MODELO, ESN, ISNULL(OT.ESTADO, 0) AS GARANTIA " & _
              " FROM OTCABECERA OT INNER JOIN SUCURSAL S ON OT.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON OT.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN OTTECNICO T ON OT.CODTECNICO = T.CODTECNICO " & _
              " INNER JOIN CLIENTES CL ON OT.CODCLIENTE = CL.CODCLIENTE " & _
              " WHERE OT.CODEMPRESA = " & codEmpresa & " " & condicion & _
              " ORDER BY NUMSUCURSAL, NUMCOMPROBANTE, NUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtConsulta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtConsulta
    End Function

    Public Function sugerirprecio(ByVal tipocliente As Long, ByVal codproducto As Long) As SqlDataReader
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(PRE.PRECIOVENTA,0) AS PRECIO FROM PRECIO PRE INNER JOIN TIPOCLIENTE TCLI ON PRE.CODTIPOCLIENTE = TCLI.CODTIPOCLIENTE " & _
              " WHERE PRE.CODPRODUCTO = " & codproducto & " AND PRE.CODTIPOCLIENTE = " & tipocliente & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            ser.Cerrar(sqlc)
            MsgBox(ex.ToString)
        Finally
        End Try

        Return dr
    End Function
End Class

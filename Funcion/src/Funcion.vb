''' <summary>
''' Look-ups, code validation, menu rights and currency helpers shared by the program and the data
''' libraries. Each call opens its own connection through BD.ABD (MaximoMas1 uses the caller's).
''' Table and column names come from the calling code and go into the SQL text, as do the company
''' arguments, which callers sometimes extend with a condition ("1 AND PRODUCTOACTIVO = 1"); the
''' typed values always go as parameters. A field passed as "''), (CANTIDAD" reads the raw value
''' of CANTIDAD: the columns of the row are joined, and '' adds nothing.
''' </summary>
Public Class Funcion

    Private ser As New BD.ABD

    Private Const CodigoNoExiste As String = "Código no existe"
    Private Const CodigoYaExiste As String = "Código ya existe"

#Region "Consultas"

    ' The first row of the query, or Nothing when there is none or the query fails.
    Private Function PrimeraFila(ByVal sql As String, ByVal ParamArray parametros() As Object) As Object()
        Dim sqlc As New SqlConnection
        Try
            ser.Abrir(sqlc)
            Dim cmd As New SqlCommand(sql, sqlc)
            AgregarParametros(cmd, parametros)
            Using dr As SqlDataReader = cmd.ExecuteReader()
                If Not dr.Read() Then Return Nothing
                Dim fila(dr.FieldCount - 1) As Object
                dr.GetValues(fila)
                Return fila
            End Using
        Catch
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ' A reader that closes its connection when it is closed.
    Private Function Lector(ByVal sql As String, ByVal ParamArray parametros() As Object) As SqlDataReader
        Dim sqlc As New SqlConnection
        ser.Abrir(sqlc)
        Dim cmd As New SqlCommand(sql, sqlc)
        AgregarParametros(cmd, parametros)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Function Llenar(ByVal sql As String, ByVal ParamArray parametros() As Object) As DataSet
        Dim ds As New DataSet
        Dim sqlc As New SqlConnection
        Try
            ser.Abrir(sqlc)
            Dim cmd As New SqlCommand(sql, sqlc)
            AgregarParametros(cmd, parametros)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return ds
    End Function

    ' parametros holds name, value, name, value...
    Private Shared Sub AgregarParametros(ByVal cmd As SqlCommand, ByVal parametros() As Object)
        For i As Integer = 0 To parametros.Length - 2 Step 2
            Dim valor As Object = parametros(i + 1)
            If valor Is Nothing Then valor = DBNull.Value
            cmd.Parameters.AddWithValue(CStr(parametros(i)), valor)
        Next
    End Sub

    ' The columns from desde on, joined as text; NULL adds nothing.
    Private Shared Function Texto(ByVal fila() As Object, ByVal desde As Integer) As String
        Dim resultado As String = ""
        For i As Integer = desde To fila.Length - 1
            If Not IsDBNull(fila(i)) Then resultado &= CStr(fila(i))
        Next
        Return resultado
    End Function

    Private Shared Function Numero(ByVal valor As Object) As Long
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        If TypeOf valor Is Boolean Then Return If(CBool(valor), 1, 0)
        Return CLng(valor)
    End Function

#End Region

#Region "Descripciones y validaciones"

    ''' <summary>
    ''' The text of campo in the first row of tabla where campoWhere = valor in the company, or ""
    ''' when there is none. campoWhere may carry conditions before the last field
    ''' ("CODSUCURSAL = 1 AND CODCOMPROBANTE = 2 AND IP"); the value compares with that last field.
    ''' </summary>
    Public Function Descripcion_Tabla(ByVal campo As String, ByVal tabla As String, ByVal campoWhere As String, ByVal valor As Object, ByVal empresa As String) As String
        Dim fila() As Object = PrimeraFila("SELECT RTRIM(" & campo & ") FROM " & tabla & " WHERE " & campoWhere & " = @VALOR AND CODEMPRESA = " & empresa, "@VALOR", valor)
        If fila Is Nothing Then Return ""
        Return Texto(fila, 0)
    End Function

    ''' <summary>
    ''' Descripcion_Tabla over every company.
    ''' </summary>
    Public Function Descripcion_Tabla_Especial(ByVal campo As String, ByVal tabla As String, ByVal campoWhere As String, ByVal valor As Object) As String
        Dim fila() As Object = PrimeraFila("SELECT RTRIM(" & campo & ") FROM " & tabla & " WHERE " & campoWhere & " = @VALOR", "@VALOR", valor)
        If fila Is Nothing Then Return ""
        Return Texto(fila, 0)
    End Function

    ''' <summary>
    ''' The number in campoDevuelto (usually a code) of the first row where campoWhere = valor in
    ''' the company; 0 when there is none.
    ''' </summary>
    Public Function Validar_Tabla(ByVal campoDevuelto As String, ByVal tabla As String, ByVal campoWhere As String, ByVal valor As Object, ByVal empresa As String) As Long
        Dim fila() As Object = PrimeraFila("SELECT " & campoDevuelto & " FROM " & tabla & " WHERE " & campoWhere & " = @VALOR AND CODEMPRESA = " & empresa, "@VALOR", valor)
        If fila Is Nothing Then Return 0
        Return Numero(fila(0))
    End Function

    ''' <summary>
    ''' Validar_Tabla over every company.
    ''' </summary>
    Public Function Validar_Tabla_Especial(ByVal campoDevuelto As String, ByVal tabla As String, ByVal campoWhere As String, ByVal valor As Object) As Long
        Dim fila() As Object = PrimeraFila("SELECT " & campoDevuelto & " FROM " & tabla & " WHERE " & campoWhere & " = @VALOR", "@VALOR", valor)
        If fila Is Nothing Then Return 0
        Return Numero(fila(0))
    End Function

    ''' <summary>
    ''' True when a row of tabla has campoWhere = valor (a text) in the company.
    ''' </summary>
    Public Function Validar_Tabla_cod_string(ByVal campoDevuelto As String, ByVal tabla As String, ByVal campoWhere As String, ByVal valor As String, ByVal empresa As String) As Boolean
        Return PrimeraFila("SELECT " & campoDevuelto & " FROM " & tabla & " WHERE " & campoWhere & " = @VALOR AND CODEMPRESA = " & empresa, "@VALOR", valor) IsNot Nothing
    End Function

    ''' <summary>
    ''' For a range bound typed in a report screen: fills etiqueta with the description of the
    ''' number typed. An unknown number empties the box and the label and gives the message to
    ''' show; otherwise (and for an empty box) "0", nothing to show.
    ''' </summary>
    Public Function descripcion_rango(ByVal caja As Control, ByVal etiqueta As Control, ByVal campoNumero As String, ByVal tabla As String, ByVal campoDescripcion As String, ByVal empresa As String) As String
        If caja.Text.Trim = "" Then
            etiqueta.Text = ""
            Return "0"
        End If
        Dim fila() As Object = PrimeraFila("SELECT RTRIM(" & campoDescripcion & ") FROM " & tabla & " WHERE " & campoNumero & " = @VALOR AND CODEMPRESA = " & empresa, "@VALOR", caja.Text)
        If fila Is Nothing Then
            etiqueta.Text = ""
            caja.Text = ""
            caja.Focus()
            Return CodigoNoExiste
        End If
        etiqueta.Text = Texto(fila, 0)
        Return "0"
    End Function

    ''' <summary>
    ''' While boton is enabled (the form is editing), checks the number typed in caja against the
    ''' table: a known number puts its internal code in caja.Tag and its description in etiqueta;
    ''' an unknown one empties box, Tag (0) and label and gives the message to show. An empty box
    ''' leaves Tag 0 and the label empty. Returns "0" when there is nothing to show.
    ''' </summary>
    Public Function validacion_codigo_tabla_dependiente(ByVal boton As Control, ByVal caja As Control, ByVal etiqueta As Control, ByVal campoCodigo As String, ByVal tabla As String, ByVal campoDescripcion As String, ByVal campoNumero As String, ByVal empresa As String) As String
        If Not boton.Enabled Then Return "0"
        If caja.Text.Trim = "" Then
            caja.Tag = 0
            etiqueta.Text = ""
            Return "0"
        End If
        Dim fila() As Object = PrimeraFila("SELECT " & campoCodigo & ", RTRIM(" & campoDescripcion & ") FROM " & tabla & " WHERE " & campoNumero & " = @VALOR AND CODEMPRESA = " & empresa, "@VALOR", caja.Text)
        If fila Is Nothing Then
            caja.Tag = 0
            etiqueta.Text = ""
            caja.Text = ""
            caja.Focus()
            Return CodigoNoExiste
        End If
        caja.Tag = fila(0)
        etiqueta.Text = Texto(fila, 1)
        Return "0"
    End Function

    ''' <summary>
    ''' While boton is enabled, refuses a number typed in cajaCodigo that another row of the table
    ''' (campoCodigo other than cajaCodigo.Tag, the record being edited) already has in the company:
    ''' the box is emptied and gets the focus, and the message to show is returned. Otherwise "0".
    ''' cajaSiguiente, the box that follows, is left as it is.
    ''' </summary>
    Public Function crear_validated_codigo(ByVal boton As Control, ByVal cajaCodigo As Control, ByVal cajaSiguiente As Control, ByVal campoCodigo As String, ByVal tabla As String, ByVal campoNumero As String, ByVal empresa As String) As String
        If Not boton.Enabled OrElse cajaCodigo.Text.Trim = "" Then Return "0"
        Dim fila() As Object = PrimeraFila("SELECT " & campoCodigo & " FROM " & tabla & " WHERE " & campoNumero & " = @VALOR AND " & campoCodigo & " <> @CODIGO AND CODEMPRESA = " & empresa, "@VALOR", cajaCodigo.Text, "@CODIGO", Val(cajaCodigo.Tag))
        If fila Is Nothing Then Return "0"
        cajaCodigo.Text = ""
        cajaCodigo.Focus()
        Return CodigoYaExiste
    End Function

#End Region

#Region "Maximos"

    ''' <summary>
    ''' MAX(campo) of tabla, which may carry its own WHERE; 0 when there are no rows.
    ''' </summary>
    Public Function Maximo(ByVal campo As String, ByVal tabla As String) As Long
        Dim fila() As Object = PrimeraFila("SELECT MAX(" & campo & ") FROM " & tabla)
        If fila Is Nothing Then Return 0
        Return Numero(fila(0))
    End Function

    ''' <summary>
    ''' MAX(campo) + 1 of tabla read on the caller's connection (1 for an empty table); 0 when the
    ''' query fails.
    ''' </summary>
    Public Function MaximoMas1(ByVal campo As String, ByVal tabla As String, ByVal cnn As SqlConnection) As Long
        Try
            ser.Abrir(cnn)
            Dim cmd As New SqlCommand("SELECT ISNULL(MAX(" & campo & "), 0) + 1 FROM " & tabla, cnn)
            Return Numero(cmd.ExecuteScalar())
        Catch
            Return 0
        End Try
    End Function

#End Region

#Region "Sistema y usuarios"

    ''' <summary>
    ''' The FECHAACTUALIZACION of the system row; the reader closes its connection when closed.
    ''' </summary>
    Public Function FechaSistema(ByVal codSistema As Long, ByVal empresa As Long) As SqlDataReader
        Return Lector("SELECT FECHAACTUALIZACION FROM SISTEMAS WHERE CODSISTEMAS = @CODSISTEMAS AND CODEMPRESA = @CODEMPRESA",
                      "@CODSISTEMAS", codSistema, "@CODEMPRESA", empresa)
    End Function

    ''' <summary>
    ''' The user of that name in the company: columns codigo (CODUSUARIO) and contraseña
    ''' (PASSUSUARIO as stored). The caller compares the password typed with it. The reader closes
    ''' its connection when closed.
    ''' </summary>
    Public Function usuarioEncry(ByVal usuario As String, ByVal contraseña As String, ByVal empresa As Long) As SqlDataReader
        Return Lector("SELECT CODUSUARIO AS codigo, RTRIM(PASSUSUARIO) AS [contraseña] FROM USUARIO WHERE RTRIM(DESUSUARIO) = @DESUSUARIO AND CODEMPRESA = @CODEMPRESA",
                      "@DESUSUARIO", RTrim(usuario), "@CODEMPRESA", empresa)
    End Function

    ''' <summary>
    ''' Records the user's exit from the system in AUDITORIALOGIN, in the shape of a login row
    ''' (company and level of the user, the time, this machine's IP and MAC). A failure is ignored
    ''' so that the program can still close.
    ''' </summary>
    Public Sub SalirSistemas(ByVal sistema As String, ByVal usuario As String)
        Try
            Dim empresa As Object = DBNull.Value
            Dim nivel As String = "Operador"
            Dim fila() As Object = PrimeraFila("SELECT CODEMPRESA, NIVELCUENTA FROM USUARIO WHERE RTRIM(DESUSUARIO) = @DESUSUARIO", "@DESUSUARIO", RTrim(usuario))
            If fila IsNot Nothing Then
                empresa = fila(0)
                If Texto(fila, 1) = "1" Then
                    nivel = "Administrador"
                ElseIf Texto(fila, 1) = "2" Then
                    nivel = "Supervisor"
                End If
            End If

            Dim sqlc As New SqlConnection
            ser.Abrir(sqlc)
            Try
                Dim cmd As New SqlCommand("DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODIGO), 0) + 1 FROM AUDITORIALOGIN) " &
                                          "INSERT INTO AUDITORIALOGIN(CODIGO, EMPRESA, SISTEMA, FECHA, USUARIO, NIVEL, IP, MAC) " &
                                          "VALUES(@CODIGO, @EMPRESA, @SISTEMA, @FECHA, @USUARIO, @NIVEL, @IP, @MAC)", sqlc)
                AgregarParametros(cmd, New Object() {"@EMPRESA", empresa, "@SISTEMA", If(sistema, ""), "@FECHA", CStr(Date.Now),
                                                     "@USUARIO", If(usuario, ""), "@NIVEL", nivel, "@IP", DireccionIP(), "@MAC", DireccionMac()})
                cmd.ExecuteNonQuery()
            Finally
                ser.Cerrar(sqlc)
            End Try
        Catch
        End Try
    End Sub

    Private Shared Function DireccionIP() As String
        Dim direcciones() As Net.IPAddress = Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
        If direcciones.Length = 0 Then Return ""
        Return direcciones(0).ToString()
    End Function

    Private Shared Function DireccionMac() As String
        For Each placa As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim bytes() As Byte = placa.GetPhysicalAddress().GetAddressBytes()
            If bytes.Length = 6 Then Return String.Join(":", Array.ConvertAll(bytes, Function(b) b.ToString("X2")))
        Next
        Return ""
    End Function

#End Region

#Region "Permisos"

    ''' <summary>
    ''' The user's level (USUARIO.NIVELCUENTA: 1 Administrador, 2 Supervisor, 3 Operador) when the
    ''' user may enter the module (DESMODULO) of the system (NUMSISTEMAS): a MODULOUSUARIO row with
    ''' [SELECT] set. Otherwise 0.
    ''' </summary>
    Public Function Entrar_OpciondeMenu(ByVal codUsuario As Long, ByVal modulo As String, ByVal empresa As Long, ByVal numSistemas As String) As Integer
        Dim fila() As Object = PrimeraFila("SELECT U.NIVELCUENTA FROM MODULOUSUARIO MU " &
                                           "INNER JOIN MODULOS M ON M.CODMODULO = MU.CODMODULO " &
                                           "INNER JOIN SISTEMAS S ON S.CODSISTEMAS = M.CODSISTEMAS " &
                                           "INNER JOIN USUARIO U ON U.CODUSUARIO = MU.CODUSUARIO " &
                                           "WHERE MU.CODUSUARIO = @CODUSUARIO AND MU.CODEMPRESA = @CODEMPRESA " &
                                           "AND RTRIM(M.DESMODULO) = @DESMODULO AND RTRIM(S.NUMSISTEMAS) = @NUMSISTEMAS AND MU.[SELECT] <> 0",
                                           "@CODUSUARIO", codUsuario, "@CODEMPRESA", empresa, "@DESMODULO", RTrim(modulo), "@NUMSISTEMAS", RTrim(numSistemas))
        If fila Is Nothing Then Return 0
        Return CInt(Numero(fila(0)))
    End Function

    ' The rights row of the user for the module: [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT] as
    ' True/False, or Nothing when there is none.
    Private Function Permisos(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal empresa As Long) As Boolean()
        Dim fila() As Object = PrimeraFila("SELECT MU.[SELECT], MU.[INSERT], MU.[UPDATE], MU.[DELETE], MU.[PRINT] FROM " & tablaModuloUsuario & " MU " &
                                           "INNER JOIN " & tablaModulos & " M ON M.CODMODULO = MU.CODMODULO " &
                                           "INNER JOIN " & tablaSistemas & " S ON S.CODSISTEMAS = M.CODSISTEMAS " &
                                           "INNER JOIN " & tablaUsuario & " U ON U.CODUSUARIO = MU.CODUSUARIO " &
                                           "WHERE MU.CODUSUARIO = @CODUSUARIO AND MU.CODEMPRESA = @CODEMPRESA " &
                                           "AND RTRIM(M.DESMODULO) = @DESMODULO AND RTRIM(S.NUMSISTEMAS) = @NUMSISTEMAS",
                                           "@CODUSUARIO", codUsuario, "@CODEMPRESA", empresa, "@DESMODULO", RTrim(modulo), "@NUMSISTEMAS", RTrim(numSistemas))
        If fila Is Nothing Then Return Nothing
        Dim flags(fila.Length - 1) As Boolean
        For i As Integer = 0 To fila.Length - 1
            flags(i) = Numero(fila(i)) <> 0
        Next
        Return flags
    End Function

    ''' <summary>
    ''' Sets the record screen's buttons from the user's rights on the module: [SELECT] the
    ''' navigation and search buttons, [INSERT] new, [UPDATE] modify, [DELETE] delete. Without a
    ''' rights row every button is disabled and the result is False.
    ''' </summary>
    Public Function Otorgarpermisos_sin_reporte(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String,
                                                ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdBuscar As Control, ByVal cmdNuevo As Control, ByVal cmdModificar As Control, ByVal empresa As Long) As Boolean
        Dim flags() As Boolean = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, empresa)
        Dim hayPermisos As Boolean = flags IsNot Nothing
        If Not hayPermisos Then flags = New Boolean(4) {}
        cmdAnterior.Enabled = flags(0)
        cmdPrimero.Enabled = flags(0)
        cmdSiguiente.Enabled = flags(0)
        cmdUltimo.Enabled = flags(0)
        cmdBuscar.Enabled = flags(0)
        cmdNuevo.Enabled = flags(1)
        cmdModificar.Enabled = flags(2)
        cmdEliminar.Enabled = flags(3)
        Return hayPermisos
    End Function

    ''' <summary>
    ''' Enables the report screen's button when the user has [PRINT] on the module. Without a
    ''' rights row the button is disabled and the result is False.
    ''' </summary>
    Public Function Otorgarpermisos_reportes(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String,
                                             ByVal cmdMostrar As Control, ByVal empresa As Long) As Boolean
        Dim flags() As Boolean = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, empresa)
        cmdMostrar.Enabled = flags IsNot Nothing AndAlso flags(4)
        Return flags IsNot Nothing
    End Function

#End Region

#Region "Monedas"

    ''' <summary>
    ''' True when the company's main currency (CONFIGURACION.MONEDA1, a NUMMONEDA) has decimals.
    ''' </summary>
    Public Function DecimalPrincipal(ByVal empresa As Long) As Boolean
        Dim fila() As Object = PrimeraFila("SELECT M.DECIMALES FROM MONEDA M INNER JOIN CONFIGURACION C ON RTRIM(M.NUMMONEDA) = RTRIM(C.MONEDA1) AND M.CODEMPRESA = C.CODEMPRESA " &
                                           "WHERE C.CODEMPRESA = @CODEMPRESA", "@CODEMPRESA", empresa)
        If fila Is Nothing Then Return False
        Return Numero(fila(0)) <> 0
    End Function

    ''' <summary>
    ''' The company's default row (campoPrioridad = 1) of tabla, in table "Table" with the columns
    ''' named as the fields passed.
    ''' </summary>
    Public Function Predeterminado(ByVal campoCodigo As String, ByVal campoNumero As String, ByVal campoDescripcion As String, ByVal tabla As String, ByVal empresa As Long, ByVal campoPrioridad As String) As DataSet
        Return Llenar("SELECT " & campoCodigo & " AS " & campoCodigo & ", RTRIM(" & campoNumero & ") AS " & campoNumero & ", RTRIM(" & campoDescripcion & ") AS " & campoDescripcion &
                      " FROM " & tabla & " WHERE CODEMPRESA = @CODEMPRESA AND " & campoPrioridad & " = 1 ORDER BY " & campoCodigo,
                      "@CODEMPRESA", empresa)
    End Function

    ''' <summary>
    ''' The rates of the currency on the date (dd/mm/yyyy), in table "Table": COTIZACION1VENTA and
    ''' COTIZACION1COBRO are the currency's own sale and purchase rates, COTIZACION2VENTA the sale
    ''' rate of the company's second currency (CONFIGURACION.MONEDA2) that day (NULL when it has
    ''' none). No row when the currency has no rate that day.
    ''' </summary>
    Public Function Moneda_Cotizacion(ByVal empresa As Long, ByVal codMoneda As Object, ByVal fecha As String) As DataSet
        Dim ds As DataSet = Llenar("SELECT FACTORVENTA AS COTIZACION1VENTA, FACTORCOBRO AS COTIZACION1COBRO FROM COTIZACION " &
                                   "WHERE CODMONEDA = @CODMONEDA AND CODEMPRESA = @CODEMPRESA AND FECHAMOVIMIENTO = CAST(@FECHA AS DATETIME)",
                                   "@CODMONEDA", codMoneda, "@CODEMPRESA", empresa, "@FECHA", fecha)
        Dim fila() As Object = PrimeraFila("SELECT C.FACTORVENTA FROM COTIZACION C INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " &
                                           "INNER JOIN CONFIGURACION F ON RTRIM(F.MONEDA2) = RTRIM(M.NUMMONEDA) AND F.CODEMPRESA = M.CODEMPRESA " &
                                           "WHERE M.CODEMPRESA = @CODEMPRESA AND C.FECHAMOVIMIENTO = CAST(@FECHA AS DATETIME)",
                                           "@CODEMPRESA", empresa, "@FECHA", fecha)
        Dim tabla As DataTable = ds.Tables("Table")
        tabla.Columns.Add("COTIZACION2VENTA", GetType(Object))
        For Each row As DataRow In tabla.Rows
            row("COTIZACION2VENTA") = If(fila Is Nothing, DBNull.Value, fila(0))
        Next
        Return ds
    End Function

    ''' <summary>
    ''' True when some row of the company already has the priority (campoPrioridad = 1).
    ''' </summary>
    Public Function ExistePrioridad(ByVal tabla As String, ByVal campoCodigo As String, ByVal empresa As Long, ByVal campoEmpresa As String, ByVal campoPrioridad As String) As Boolean
        Dim fila() As Object = PrimeraFila("SELECT COUNT(" & campoCodigo & ") FROM " & tabla & " WHERE " & campoEmpresa & " = @EMPRESA AND " & campoPrioridad & " = 1",
                                           "@EMPRESA", empresa)
        If fila Is Nothing Then Return False
        Return Numero(fila(0)) > 0
    End Function

    ''' <summary>
    ''' Sets campoPrioridad to valor on every row of the company that has another one, recording
    ''' the user and the time of the change.
    ''' </summary>
    Public Sub EstablerPrioridad(ByVal tabla As String, ByVal codUsuario As Long, ByVal empresa As Long, ByVal campoUsuario As String, ByVal campoFecha As String, ByVal campoEmpresa As String, ByVal campoPrioridad As String, ByVal valor As Integer)
        Dim sqlc As New SqlConnection
        ser.Abrir(sqlc)
        Try
            Dim cmd As New SqlCommand("UPDATE " & tabla & " SET " & campoPrioridad & " = @VALOR, " & campoUsuario & " = @USUARIO, " & campoFecha & " = GETDATE() " &
                                      "WHERE " & campoEmpresa & " = @EMPRESA AND " & campoPrioridad & " <> @VALOR", sqlc)
            AgregarParametros(cmd, New Object() {"@VALOR", valor, "@USUARIO", codUsuario, "@EMPRESA", empresa})
            cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Sub

#End Region

#Region "Cuentas"

    ''' <summary>
    ''' The accounts of the company for the account search, with columns CodCuenta, NumCuenta,
    ''' DesCuenta and SubCuenta as text, ordered by description (1), number (2) or sub-account (3).
    ''' empresa may carry more conditions after the company code. The reader closes its
    ''' connection when closed.
    ''' </summary>
    Public Function BuscarCuenta(ByVal empresa As String, ByVal orden As Integer, ByVal campoCodigo As String, ByVal campoNumero As String, ByVal campoDescripcion As String, ByVal campoSubCuenta As String, ByVal tabla As String, ByVal campoEmpresa As String) As SqlDataReader
        Dim ordenarPor As String
        Select Case orden
            Case 2
                ordenarPor = campoNumero
            Case 3
                ordenarPor = campoSubCuenta
            Case Else
                ordenarPor = campoDescripcion
        End Select
        Return Lector("SELECT ISNULL(RTRIM(" & campoCodigo & "), '') AS CodCuenta, ISNULL(RTRIM(" & campoNumero & "), '') AS NumCuenta, " &
                      "ISNULL(RTRIM(" & campoDescripcion & "), '') AS DesCuenta, ISNULL(RTRIM(" & campoSubCuenta & "), '') AS SubCuenta " &
                      "FROM " & tabla & " WHERE " & campoEmpresa & " = " & empresa & " ORDER BY " & ordenarPor)
    End Function

#End Region

#Region "Colores"

    ' A colour is stored as "R,G,B".
    Private Shared Function ParteColor(ByVal color As String, ByVal parte As Integer) As Integer
        Dim partes() As String = If(color, "").Split(","c)
        If parte >= partes.Length Then Return 0
        Return CInt(Val(partes(parte)))
    End Function

    Public Function ColorRed(ByVal color As String) As Integer
        Return ParteColor(color, 0)
    End Function

    Public Function ColorGreen(ByVal color As String) As Integer
        Return ParteColor(color, 1)
    End Function

    Public Function ColorBlue(ByVal color As String) As Integer
        Return ParteColor(color, 2)
    End Function

#End Region

End Class

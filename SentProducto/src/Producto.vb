' Saves, edits, deletes and reads product rows in a SQL Server PRODUCTOS table. All of these
' methods share one connection, one command, one transaction field and two cached result tables.
' Insertar, Modificar and Eliminar each follow the same order: open the connection through ser,
' begin a named transaction, run the product statements, write an audit entry with the machine's
' first IP and MAC address, then commit or roll back. The Finally block closes the connection. The
' two DsRecorrer functions fill and return the cached DataTables.
Imports System.Net
Imports System.Net.Sockets
Imports BD.ABD
Imports VelneLin.Auditoria
Imports Funcion.Funcion
Imports System.IO
Imports System.Management


Public Class Producto

    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer. It is called at the end of every insert, update and delete, with the command
    ''' that already carries the open transaction.
    ''' </summary>
    Private auditoria As New VelneLin.Auditoria
    ''' <summary>
    ''' Opens sqlc before each operation and closes it in each Finally.
    ''' </summary>
    Private ser As New BD.ABD
    ''' <summary>
    ''' Every method reuses this connection and the command below. Parameters added during one call
    ''' must be cleared before the next call; Insertar and Modificar do this in Finally.
    ''' </summary>
    Dim sqlc As New SqlClient.SqlConnection
    Dim cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the transaction of the current write call. The catch blocks roll it back by name.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Both DataTables live as long as the object. Each read clears the old rows and refills the
    ''' same instance, so a caller that kept an earlier reference sees it change.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Image file opened by Insertar or Modificar. Finally closes it again if the body threw before
    ''' its own Close.
    ''' </summary>
    Dim file As FileStream
    Dim datos() As Byte
    Dim i As Integer

    ''' <summary>
    ''' Adds a string parameter, turning Nothing into an empty string so the parameter always has a
    ''' value. Unlike AgregarValor, the text "NULL" is stored as-is here.
    ''' </summary>
    Private Sub AgregarTexto(ByVal nombre As String, ByVal valor As String)
        If valor Is Nothing Then
            valor = ""
        End If
        cmd.Parameters.AddWithValue(nombre, valor)
    End Sub

    ''' <summary>
    ''' Adds a parameter, but maps the sentinel text "NULL" to DBNull.Value. Callers set a field to
    ''' "NULL" to store a database null instead of that text. Nothing becomes "".
    ''' </summary>
    Private Sub AgregarValor(ByVal nombre As String, ByVal valor As String)
        If valor Is Nothing Then
            valor = ""
        End If
        If valor = "NULL" Then
            cmd.Parameters.AddWithValue(nombre, DBNull.Value)
        Else
            cmd.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one product and returns True on success or False on any failure. The new code is
    ''' computed inside the SQL batch and read back, because the image update that follows needs it.
    ''' Numeric codes are written straight into the SQL text, while text and nullable fields go
    ''' through parameters. When direccionImagen is omitted, the IMAGEN column is set to NULL.
    ''' </summary>
    Public Function Insertar(ByVal codigoBarra As String, ByVal codigoOriginal As String, ByVal codProveedor As Long, ByVal codFamilia As Long,
                             ByVal codLinea As Long, ByVal codRubro As Long, ByVal numColor As String, ByVal co_codEmpresa As String, ByVal numtalle As String,
                             ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer, ByVal codEstadoProducto As String,
                             ByVal codMoneda As Integer, ByVal codDescuento As Integer, ByVal cuentaMercaderia As String, ByVal cuentaVenta As String,
                             ByVal cuentaCosto As String, ByVal desProducto As String, ByVal fechaIngreso As String, ByVal productoActivo As Integer,
                             ByVal ultimoCosto As String, ByVal costoAnterior As String, ByVal porcenComi As String, ByVal stockMinimo As String,
                             ByVal stockMaximo As String, ByVal ordenListaPrecio As String, ByVal numFamilia As String, ByVal numLinea As String,
                             ByVal numRubro As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cuentaVentaPublico As String, ByVal controlaStock As Integer, Optional ByVal direccionImagen As String = "") As Boolean

        Dim codigo As Long
        ' A VB True converted to Integer is -1. That value is stored as 1, so a flag of -1 becomes
        ' 1 while 0 stays 0.
        If productoActivo = -1 Then
            productoActivo = 1
        End If
        If controlaStock = -1 Then
            controlaStock = 1
        End If
        ' Each account string is compared with zero as a number. A value of "0" becomes the "NULL"
        ' sentinel, which AgregarValor turns into a database null.
        If cuentaMercaderia = 0 Then
            cuentaMercaderia = "NULL"
        End If
        If cuentaVenta = 0 Then
            cuentaVenta = "NULL"
        End If
        If cuentaCosto = 0 Then
            cuentaCosto = "NULL"
        End If
        If cuentaVentaPublico = 0 Then
            cuentaVentaPublico = "NULL"
        End If
        If codigoOriginal = "" Then
            codigoOriginal = ""
        End If
        ' Color number and color company are cleared as a pair. If either one is empty, both
        ' become "NULL". The same rule applies to the size pair below.
        If numColor = "" Then
            numColor = "NULL"
            co_codEmpresa = "NULL"
        End If
        If co_codEmpresa = "" Then
            co_codEmpresa = "NULL"
            numColor = "NULL"
        End If
        If numtalle = "" Then
            numtalle = "NULL"
            ta_codempresa = "NULL"
        End If
        If ta_codempresa = "" Then
            ta_codempresa = "NULL"
            numtalle = "NULL"
        End If
        ' An empty price-list order is stored as 0, not as a null.
        If ordenListaPrecio = "" Then
            ordenListaPrecio = "0"
        End If
        ser.Abrir(sqlc)
        ' The transaction name given here must match the name passed to Rollback in the catch
        ' block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim nombreHostAux, direccionIp As String
            sql = ""
            ' The next code is MAX(CODPRODUCTO)+1, or 1 for an empty table. UPDLOCK and HOLDLOCK
            ' keep the range locked until commit, so two concurrent inserts cannot compute the
            ' same code. For example, with codes 1 to 41 present, the new row gets 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO PRODUCTOS(CODPRODUCTO, CODRUBRO, CODFAMILIA, CODLINEA, NUMCOLOR, COL_CODEMPRESA, NUMTALLE, " &
                  "TAL_CODEMPRESA, CODIVA, CODMEDIDA, CODMONEDA, CODESTADOPRODUCTO, CUENTAMERCADERIA, CUENTAVENTA, " &
                  "CUENTACOSTO, CODDESCUENTO, CODUSUARIO, CODEMPRESA, DESPRODUCTO, CODIGOBARRA, COSTOANTERIOR, " &
                  "STOCKMINIMO, STOCKMAXIMO, FECHAINGRESO, CODIGOORIGINAL, PRODUCTOACTIVO, ULTIMOCOSTO, PORCENCOMI, FECGRA, " &
                  "CODPROVEEDOR, ORDPRE, CUENTAVENTAPUBLICO, CONTROLASTOCK) " &
                  "VALUES (@CODIGO, " & codRubro & ", " & codFamilia & ", " & codLinea & ",  "

            ' When the color is the sentinel, the literal NULL goes into the SQL text and no
            ' @NUMCOLOR parameter is added. Otherwise the value is bound as text.
            If numColor = "NULL" Then
                sql = sql & "" & numColor & ", "
            Else
                sql = sql & "@NUMCOLOR, "
                AgregarTexto("@NUMCOLOR", numColor)
            End If
            sql = sql & "@COL_CODEMPRESA, "
            AgregarValor("@COL_CODEMPRESA", co_codEmpresa)
            If numtalle = "NULL" Then
                sql = sql & "" & numtalle & ", "
            Else
                sql = sql & "@NUMTALLE, "
                AgregarTexto("@NUMTALLE", numtalle)
            End If
            ' The numeric arguments are written into the VALUES list in the exact column order of
            ' the INSERT list above. Any reordering on one side must be matched on the other.
            sql = sql & "@TAL_CODEMPRESA, " & codIva & ", " & codMedida & ", " & codMoneda & ", @CODESTADOPRODUCTO" &
                        ", @CUENTAMERCADERIA, @CUENTAVENTA, @CUENTACOSTO, " & codDescuento & "" &
                        ", " & codUsuario & ", " & codEmpresa & ", @DESPRODUCTO, @CODIGOBARRA" &
                        ", @COSTOANTERIOR, @STOCKMINIMO, @STOCKMAXIMO, @FECHAINGRESO, " &
                        "@CODIGOORIGINAL, " & productoActivo & ", @ULTIMOCOSTO" &
                        ", @PORCENCOMI, GETDATE(), " & codProveedor & ", @ORDPRE, @CUENTAVENTAPUBLICO,  " & controlaStock & ")"
            AgregarValor("@TAL_CODEMPRESA", ta_codempresa)
            AgregarValor("@CODESTADOPRODUCTO", codEstadoProducto)
            AgregarValor("@CUENTAMERCADERIA", cuentaMercaderia)
            AgregarValor("@CUENTAVENTA", cuentaVenta)
            AgregarValor("@CUENTACOSTO", cuentaCosto)
            AgregarValor("@COSTOANTERIOR", costoAnterior)
            AgregarValor("@STOCKMINIMO", stockMinimo)
            AgregarValor("@STOCKMAXIMO", stockMaximo)
            AgregarValor("@ULTIMOCOSTO", ultimoCosto)
            AgregarValor("@PORCENCOMI", porcenComi)
            AgregarValor("@ORDPRE", ordenListaPrecio)
            AgregarValor("@CUENTAVENTAPUBLICO", cuentaVentaPublico)
            AgregarTexto("@DESPRODUCTO", desProducto)
            AgregarTexto("@CODIGOBARRA", codigoBarra)
            AgregarTexto("@FECHAINGRESO", fechaIngreso)
            AgregarTexto("@CODIGOORIGINAL", codigoOriginal)
            ' Added to the same batch, so the single ExecuteReader call both inserts the row and
            ' returns the generated @CODIGO.
            sql = sql & "SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            ' The reader must be closed before cmd runs another statement on this connection. The
            ' image UPDATE below depends on that.
            dr = cmd.ExecuteReader
            If dr.HasRows() Then
                dr.Read()
                codigo = dr("CODIGO")
                dr.Close()
            End If
            ' With a path given, the whole file is read into memory and written to IMAGEN of the
            ' new row. With no path, IMAGEN is set to NULL.
            If direccionImagen <> "" Then
                file = New System.IO.FileStream(direccionImagen, System.IO.FileMode.Open)
                ' The array is sized to the file length. For a 2048-byte file, ReDim datos(2047)
                ' gives 2048 slots, and Read fills them from offset 0.
                ReDim datos(file.Length - 1)
                file.Read(datos, 0, file.Length)
                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = @IMAGEN WHERE CODPRODUCTO = " & codigo & " "
                cmd.CommandText = sql
                ' The insert's parameters are still on cmd at this point. @IMAGEN is added
                ' alongside them, and Finally clears them all.
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = NULL WHERE CODPRODUCTO = " & codigo & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' The MAC address, host name and first address of the host lookup identify the
            ' workstation in the audit entry.
            Dim macAdress As String = GetMacAddress()
            nombreHostAux = System.Net.Dns.GetHostName()
            Dim infoIp As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(nombreHostAux)
            direccionIp = infoIp.AddressList(0).ToString()
            ' The three integer flags mark the kind of operation: 1,0,0 here for insert, 0,1,0 in
            ' Modificar and 0,0,1 in Eliminar. cmd is passed so the audit write runs on the same
            ' connection and transaction.
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " &
                                    codigoOriginal & " ", "Codigo Familia = " & numFamilia & " Codigo Linea =  " &
                                    numLinea & " Codigo Rubro =  " & numRubro & "  Descripcion =  " & desProducto & " ", 1, 0, 0, direccionIp, macAdress, codUsuario, codEmpresa, cmd)
            ' The commit happens only after both the product statements and the audit entry have
            ' succeeded.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Any failure in the product statements, the image, the host lookup or the audit
                ' undoes everything done under this transaction.
                myTrans.Rollback("InsertarProducto")
            Catch ex3 As Exception
                ' If the rollback itself fails while the transaction still has a connection, the
                ' method returns False without showing the error.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ' Runs on every exit path. Clearing the parameters prevents duplicate names on the
            ' next call that reuses cmd.
            cmd.Parameters.Clear()
            If file IsNot Nothing Then
                file.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Updates an existing product by CODPRODUCTO, using the same normalization rules as Insertar.
    ''' It then replaces or clears the image and writes an audit entry. It returns True on commit
    ''' and False on any failure. Because an omitted direccionImagen sets IMAGEN to NULL, a caller
    ''' that wants to keep a stored image must pass its path.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal codigoOriginal As String, ByVal codProveedor As Long, ByVal codFamilia As Long, ByVal codLinea As Long, ByVal codRubro As Long, ByVal numColor As String, ByVal co_codEmpresa As String, ByVal numtalle As String, ByVal ta_codempresa As String, ByVal codIva As Integer, ByVal codMedida As Integer, ByVal codEstadoProducto As String, ByVal codMoneda As Integer, ByVal codDescuento As Integer, ByVal cuentaMercaderia As String, ByVal cuentaVenta As String, ByVal cuentaCosto As String, ByVal desProducto As String, ByVal fechaIngreso As String, ByVal productoActivo As Integer, ByVal ultimoCosto As String, ByVal costoAnterior As String, ByVal porcenComi As String, ByVal stockMinimo As String, ByVal stockMaximo As String, ByVal codigoBarra As String, ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String, ByVal ordenListaPrecio As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal cuentaVentaPublico As String, ByVal controlaStock As Integer, Optional ByVal direccionImagen As String = "") As Boolean
        If productoActivo = -1 Then
            productoActivo = 1
        End If
        If controlaStock = -1 Then
            controlaStock = 1
        End If
        If cuentaMercaderia = 0 Then
            cuentaMercaderia = "NULL"
        End If
        If cuentaVenta = 0 Then
            cuentaVenta = "NULL"
        End If
        If cuentaCosto = 0 Then
            cuentaCosto = "NULL"
        End If
        If cuentaVentaPublico = 0 Then
            cuentaVentaPublico = "NULL"
        End If
        If codigoOriginal = "" Then
            codigoOriginal = ""
        End If
        If numColor = "" Then
            numColor = "NULL"
            co_codEmpresa = "NULL"
        End If
        If co_codEmpresa = "" Then
            co_codEmpresa = "NULL"
            numColor = "NULL"
        End If
        If numtalle = "" Then
            numtalle = "NULL"
            ta_codempresa = "NULL"
        End If
        If ta_codempresa = "" Then
            ta_codempresa = "NULL"
            numtalle = "NULL"
        End If
        If ordenListaPrecio = "" Then
            ordenListaPrecio = "0"
        End If
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim nombreHostAux, direccionIp As String
            sql = ""
            ' Numeric codes and the product key are written into the text. Sentinel color and size
            ' values become literal NULL assignments, as in Insertar.
            sql = "UPDATE PRODUCTOS SET CODRUBRO = " & codRubro & ", CODFAMILIA = " & codFamilia & ", CODLINEA = " & codLinea & ", "
            If numColor = "NULL" Then
                sql = sql & "NUMCOLOR = " & numColor & ", "
            Else
                sql = sql & "NUMCOLOR = @NUMCOLOR, "
                AgregarTexto("@NUMCOLOR", numColor)
            End If
            sql = sql & "COL_CODEMPRESA = @COL_CODEMPRESA, "
            AgregarValor("@COL_CODEMPRESA", co_codEmpresa)
            If numtalle = "NULL" Then
                sql = sql & "NUMTALLE = " & numtalle & ", "
            Else
                sql = sql & "NUMTALLE = @NUMTALLE, "
                AgregarTexto("@NUMTALLE", numtalle)
            End If
            ' CODIGOBARRA is not in this SET list, so the barcode is not changed. codigoBarra is
            ' used only in the audit text.
            sql = sql & "TAL_CODEMPRESA = @TAL_CODEMPRESA, CODIVA = " & codIva & ", CODMEDIDA = " & codMedida & ", " &
                        "CODMONEDA = " & codMoneda & ", CODESTADOPRODUCTO = @CODESTADOPRODUCTO, " &
                        "CUENTAMERCADERIA = @CUENTAMERCADERIA, CUENTAVENTA = @CUENTAVENTA, " &
                        "CUENTACOSTO = @CUENTACOSTO, CODDESCUENTO = " & codDescuento & ", " &
                        "CODUSUARIO = " & codUsuario & ", CODEMPRESA = " & codEmpresa & ", DESPRODUCTO = @DESPRODUCTO, " &
                        "COSTOANTERIOR = @COSTOANTERIOR, ULTIMOCOSTO  = @ULTIMOCOSTO, " &
                        "STOCKMINIMO = @STOCKMINIMO, STOCKMAXIMO = @STOCKMAXIMO, FECHAINGRESO = @FECHAINGRESO, " &
                        "CODIGOORIGINAL = @CODIGOORIGINAL, CODPROVEEDOR = " & codProveedor & ", " &
                        " PRODUCTOACTIVO = " & productoActivo & ", CUENTAVENTAPUBLICO = @CUENTAVENTAPUBLICO, " &
                        "ORDPRE = @ORDPRE, PORCENCOMI = @PORCENCOMI, CONTROLASTOCK = " & controlaStock & ", FECGRA = GETDATE() " &
                        "WHERE CODPRODUCTO = " & codigo & ""
            AgregarValor("@TAL_CODEMPRESA", ta_codempresa)
            AgregarValor("@CODESTADOPRODUCTO", codEstadoProducto)
            AgregarValor("@CUENTAMERCADERIA", cuentaMercaderia)
            AgregarValor("@CUENTAVENTA", cuentaVenta)
            AgregarValor("@CUENTACOSTO", cuentaCosto)
            AgregarValor("@COSTOANTERIOR", costoAnterior)
            AgregarValor("@ULTIMOCOSTO", ultimoCosto)
            AgregarValor("@STOCKMINIMO", stockMinimo)
            AgregarValor("@STOCKMAXIMO", stockMaximo)
            AgregarValor("@CUENTAVENTAPUBLICO", cuentaVentaPublico)
            AgregarValor("@ORDPRE", ordenListaPrecio)
            AgregarValor("@PORCENCOMI", porcenComi)
            AgregarTexto("@DESPRODUCTO", desProducto)
            AgregarTexto("@FECHAINGRESO", fechaIngreso)
            AgregarTexto("@CODIGOORIGINAL", codigoOriginal)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' This runs after the main UPDATE on the same command. Its @IMAGEN parameter joins the
            ' ones still attached from the main statement.
            If direccionImagen <> "" Then
                file = New System.IO.FileStream(direccionImagen, System.IO.FileMode.Open)
                ReDim datos(file.Length - 1)
                file.Read(datos, 0, file.Length)
                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = @IMAGEN WHERE CODPRODUCTO = " & codigo & ""
                cmd.CommandText = sql
                cmd.Parameters.Add("@IMAGEN", SqlDbType.Image)
                cmd.Parameters("@IMAGEN").Value = datos
                cmd.ExecuteNonQuery()
                file.Close()
            Else
                sql = ""
                sql = "UPDATE PRODUCTOS SET IMAGEN = NULL WHERE CODPRODUCTO = " & codigo & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            Dim macAdress As String = GetMacAddress()
            nombreHostAux = System.Net.Dns.GetHostName()
            Dim infoIp As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(nombreHostAux)
            direccionIp = infoIp.AddressList(0).ToString()
            ' The flags 0,1,0 record this entry as a modification.
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " &
                                    codigoOriginal & " ", "Codigo Familia = " & numFamilia & " Codigo Linea =  " &
                                    numLinea & "  Codigo Rubro =  " & numRubro & "  Descripcion =  " & desProducto & " ", 0, 1, 0, direccionIp, macAdress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarProducto")
            Catch ex3 As Exception
                ' If the rollback fails while a connection is still attached, the method returns
                ' False without a message. Otherwise the error is shown before returning False.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            If file IsNot Nothing Then
                file.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Queries WMI for network adapters with IP enabled and returns the MacAddress of the first one
    ''' that has one. It returns an empty string when no adapter qualifies.
    ''' </summary>
    Private Shared Function GetMacAddress() As String
        Dim WmiQuery As String = "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true"
        Using Results As ManagementObjectSearcher = New ManagementObjectSearcher(WmiQuery)
            Using moc As ManagementObjectCollection = Results.Get
                For Each Result As ManagementObject In moc
                    Dim res As String = CStr(Result("MacAddress"))
                    If Not res Is Nothing Then Return res
                Next
            End Using
        End Using
        Return ""
    End Function
    ''' <summary>
    ''' Deletes one product by code inside a transaction and audits the deletion with the
    ''' descriptive values the caller passes in. Those values are not read from the deleted row. No
    ''' parameters are used, so this method does not clear cmd.Parameters.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal codigoBarra As String, ByVal codigoOriginal As String, ByVal desProducto As String, ByVal numFamilia As String, ByVal numLinea As String, ByVal numRubro As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim nombreHostAux, direccionIp As String
            sql = ""
            ' Only the PRODUCTOS row is deleted here. Any constraint error from related rows is
            ' raised, caught below, and ends in a rollback.
            sql = "DELETE FROM PRODUCTOS WHERE CODPRODUCTO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim macAdress As String = GetMacAddress()
            nombreHostAux = System.Net.Dns.GetHostName()
            Dim infoIp As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(nombreHostAux)
            direccionIp = infoIp.AddressList(0).ToString()
            auditoria.InsertarTabla("Producto", "Codigo de Barra = " & codigoBarra & " Codigo Original = " &
                                    codigoOriginal & " ", "Codigo Familia = " & numFamilia & " Codigo Linea =  " &
                                    numLinea & " Codigo Rubro =  " & numRubro & "  Descripcion =  " & desProducto & " ", 0, 0, 1, direccionIp, macAdress, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarProducto")
            Catch ex3 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Modificar, a failure here returns False without showing any
            ' message.
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Returns the product codes of a company, taking the company code as its argument, limited to
    ''' family 1. The shared dtCodigo table is returned; it is empty if nothing matches or the query
    ''' fails.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The inner join on FAMILIA drops products whose family code has no FAMILIA row.
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO " &
              "FROM PRODUCTOS P " &
              "INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA  " &
              "WHERE P.CODFAMILIA = 1 AND P.CODEMPRESA = " & codigo & ""
        ' Errors are swallowed. The caller sees only an empty or partly filled table and gets no
        ' message.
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
    ''' <summary>
    ''' Loads one product by code, limited to family 1, into the shared dtDescripcion table. The row
    ''' carries each lookup's code, number and description and the product's accounts, provider,
    ''' color, size and image. It returns no rows if the product is missing or any required lookup
    ''' fails to join.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Inner joins make rubro, family, line, IVA, unit, currency, discount and state mandatory.
        ' Size, color, provider and the four accounts are left joins, replaced by '' or 0 when
        ' absent. Color and size match on number and on the product's company. Style 103 formats
        ' FECHAINGRESO as dd/mm/yyyy.
        sql = " SELECT P.CODPRODUCTO AS CODPRODUCTO, " &
                        " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
                        "RTRIM(P.CODIGOORIGINAL) AS CODIGOORIGINAL, " &
                        " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
                        " CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, " &
                        "ISNULL(P.PRODUCTOACTIVO,0)AS PRODUCTOACTIVO, " &
                         "ISNULL(P.CONTROLASTOCK,0)AS CONTROLASTOCK, " &
                        " ISNULL(P.COSTOANTERIOR, 0) AS COSTOANTERIOR, " &
                        " ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " &
                        " ISNULL(P.CUENTAVENTAPUBLICO, 0) AS CUENTAVENTAPUBLICO, " &
                        " ISNULL(RTRIM(KR.NUMPLANCUENTA),'') AS NUMPLANCUENTAPUBLICO, " &
                        " ISNULL(RTRIM(KR.DESPLANCUENTA),'') AS DESPLANCUENTAPUBLICO, " &
                        " ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " &
                        " ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, " &
                        " ISNULL(P.ORDPRE, 0) AS ORDENPRECIO, " &
                        " ISNULL(P.STOCKMAXIMO, 0) AS STOCKMAXIMO," &
                        "ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, " &
                        " ISNULL(PRO.CODPROVEEDOR,0) AS CODPROVEEDOR, " &
                        " ISNULL(RTRIM(PRO.NUMPROVEEDOR),'')  AS NUMPROVEEDOR, " &
                        " ISNULL(RTRIM(PRO.APELLIDO)+' '+ RTRIM(PRO.NOMBRE),'') AS DESPROVEEDOR, " &
                        " ISNULL(P.CUENTAMERCADERIA, 0) AS CUENTAMERCADERIA, " &
                        " ISNULL(RTRIM(CM.NUMPLANCUENTA),'') AS NUMPLANCUENTAMERCADERIA, " &
                        " ISNULL(RTRIM(CM.DESPLANCUENTA),'') AS DESPLANCUENTAMERCADERIA, " &
                        " ISNULL(P.CUENTAVENTA, 0) AS CUENTAVENTA, " &
                        " ISNULL(RTRIM(CV.NUMPLANCUENTA),'') AS NUMPLANCUENTAVENTA, " &
                        " ISNULL(RTRIM(CV.DESPLANCUENTA),'') AS DESPLANCUENTAVENTA, " &
                        " ISNULL(P.CUENTACOSTO, 0) AS CUENTACOSTO, " &
                        " ISNULL(RTRIM(CC.NUMPLANCUENTA),'') AS NUMPLANCUENTACOSTO, " &
                        " ISNULL(RTRIM(CC.DESPLANCUENTA),'') AS DESPLANCUENTACOSTO, " &
                        " R.CODRUBRO AS CODRUBRO, " &
                        " RTRIM(R.NUMRUBRO) AS NUMRUBRO, " &
                        " RTRIM(R.DESRUBRO) AS DESRUBRO, " &
                        " F.CODFAMILIA AS CODFAMILIA, " &
                        " RTRIM(F.NUMFAMILIA) AS NUMFAMILIA, " &
                        " RTRIM(F.DESFAMILIA) AS DESFAMILIA, " &
                        " L.CODLINEA AS CODLINEA, " &
                        " RTRIM(L.NUMLINEA) AS NUMLINEA, " &
                        " RTRIM(L.DESLINEA) AS DESLINEA, " &
                        " ISNULL(RTRIM(CO.NUMCOLOR), '') AS NUMCOLOR, " &
                        " ISNULL(RTRIM(CO.DESCOLOR), '') AS DESCOLOR, " &
                        " ISNULL(CO.CODEMPRESA, 0) AS CO_CODEMPRESA, " &
                        " ISNULL(RTRIM(TA.NUMTALLE), '') AS NUMTALLE, " &
                        " ISNULL(RTRIM(TA.DESTALLE), '') AS DESTALLE, " &
                        " ISNULL(TA.CODEMPRESA, 0) AS TA_CODEMPRESA, " &
                        " I.CODIVA AS CODIVA, " &
                        " RTRIM(I.NUMIVA) AS NUMIVA, " &
                        " RTRIM(I.DESIVA) AS DESIVA, " &
                        " ME.CODMEDIDA AS CODMEDIDA, " &
                        " RTRIM(ME.NUMMEDIDA) AS NUMMEDIDA, " &
                        " RTRIM(ME.DESMEDIDA) AS DESMEDIDA, " &
                        " MO.CODMONEDA AS CODMONEDA, " &
                        " RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " &
                        " RTRIM(MO.DESMONEDA) AS DESMONEDA, " &
                        " E.CODESTADOPRODUCTO AS CODESTADOPRODUCTO, " &
                        " RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADOPRODUCTO, " &
                        " RTRIM(E.DESESTADOPRODUCTO) AS DESESTADOPRODUCTO, " &
                        " D.CODDESCUENTO AS CODDESCUENTO, " &
                        " RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO, " &
                        " D.PORCENTAJEDESCUENTO AS PORCENTAJEDESCUENTO, " &
                        " ISNULL(IMAGEN, '') AS IMAGEN " &
                        " FROM PRODUCTOS P " &
                        "INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " &
                        " INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " &
                        " INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " &
                        " INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
                        " INNER JOIN UNIDADMEDIDA ME ON P.CODMEDIDA = ME.CODMEDIDA " &
                        " INNER JOIN MONEDA MO ON P.CODMONEDA = MO.CODMONEDA " &
                        " INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
                        " INNER JOIN ESTADOPRODUCTO E ON P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " &
                        " LEFT OUTER JOIN TALLE TA ON P.NUMTALLE = TA.NUMTALLE AND TA.CODEMPRESA = P.CODEMPRESA " &
                        " LEFT OUTER JOIN COLOR CO ON P.NUMCOLOR = CO.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA " &
                        " LEFT OUTER JOIN PROVEEDOR PRO ON P.CODPROVEEDOR = PRO.CODPROVEEDOR " &
                        " LEFT OUTER JOIN PLANCUENTAS CM ON P.CUENTAMERCADERIA = CM.CODPLANCUENTA " &
                        " LEFT OUTER JOIN PLANCUENTAS CV ON P.CUENTAVENTA = CV.CODPLANCUENTA " &
                        " LEFT OUTER JOIN PLANCUENTAS CC ON P.CUENTACOSTO = CC.CODPLANCUENTA " &
                        " LEFT OUTER JOIN PLANCUENTAS KR ON P.CUENTAVENTAPUBLICO = KR.CODPLANCUENTA " &
                        " WHERE F.CODFAMILIA = 1 AND P.CODPRODUCTO = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' A failed load shows the error and still returns the table, which was cleared before
            ' the fill.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class

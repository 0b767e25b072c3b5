' Starts the SQL Server stand-in (stubs/SqlServer, built beforehand) on a free port with a fresh
' database from 030_Servicios/db/Servicios.sql, and writes ElriVo.xml beside the tests so that
' BD.ABD connects to it. Stops it on Dispose.
Public Class BaseDeDatos
    Implements IDisposable

    Public ReadOnly Puerto As Integer
    Public ReadOnly Conexion As String
    Private ReadOnly proceso As System.Diagnostics.Process
    Private ReadOnly archivo As String
    Private ReadOnly salida As New System.Text.StringBuilder()

    Public Sub New()
        Dim carpeta = IO.Path.GetDirectoryName(GetType(BaseDeDatos).Assembly.Location)
        Dim raiz = carpeta
        While raiz IsNot Nothing AndAlso Not IO.File.Exists(IO.Path.Combine(raiz, "Servicios.sln"))
            raiz = IO.Path.GetDirectoryName(raiz)
        End While
        If raiz Is Nothing Then Throw New InvalidOperationException("No se encuentra Servicios.sln encima de " & carpeta)

        Dim libre As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        libre.Start()
        Puerto = CType(libre.LocalEndpoint, System.Net.IPEndPoint).Port
        libre.Stop()

        archivo = IO.Path.Combine(IO.Path.GetTempPath(), "servicios-" & Guid.NewGuid().ToString("N") & ".db")
        Dim servidor = IO.Path.Combine(raiz, "stubs", "SqlServer", "bin", "Debug", "SqlServer.dll")
        Dim esquema = IO.Path.Combine(raiz, "030_Servicios", "db", "Servicios.sql")
        Dim inicio As New System.Diagnostics.ProcessStartInfo("dotnet", """" & servidor & """ " & Puerto & " """ & archivo & """ """ & esquema & """")
        inicio.UseShellExecute = False
        inicio.RedirectStandardOutput = True
        inicio.RedirectStandardError = True
        proceso = System.Diagnostics.Process.Start(inicio)
        AddHandler proceso.OutputDataReceived, AddressOf Anotar
        AddHandler proceso.ErrorDataReceived, AddressOf Anotar
        proceso.BeginOutputReadLine()
        proceso.BeginErrorReadLine()

        Dim limite = Date.Now.AddSeconds(60)
        Do
            If proceso.HasExited Then
                proceso.WaitForExit()
                Throw New InvalidOperationException("El servidor SQL terminó al arrancar: " & Salidas())
            End If
            Try
                Using prueba As New System.Net.Sockets.TcpClient()
                    prueba.Connect(System.Net.IPAddress.Loopback, Puerto)
                End Using
                Exit Do
            Catch ex As System.Net.Sockets.SocketException
                If Date.Now > limite Then
                    Dispose()
                    Throw New TimeoutException("El servidor SQL no atiende en el puerto " & Puerto & ": " & Salidas())
                End If
                Threading.Thread.Sleep(200)
            End Try
        Loop

        Conexion = "Data Source=127.0.0.1," & Puerto & ";Initial Catalog=Servicios;User ID=sa;Password=sa"
        Dim xml As New XmlDocument()
        xml.LoadXml("<configuration><Usuario><add key=""IpMaquina"" value=""127.0.0.1"" /><add key=""Conexion"" value="""" /></Usuario><Modulos /></configuration>")
        xml.SelectSingleNode("configuration/Usuario/add[@key='Conexion']").Attributes("value").Value = Conexion
        xml.Save(IO.Path.Combine(carpeta, "ElriVo.xml"))
    End Sub

    Private Sub Anotar(sender As Object, e As System.Diagnostics.DataReceivedEventArgs)
        If e.Data Is Nothing Then Return
        SyncLock salida
            salida.AppendLine(e.Data)
        End SyncLock
    End Sub

    Private Function Salidas() As String
        SyncLock salida
            Return salida.ToString()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        If Not proceso.HasExited Then
            proceso.Kill()
            proceso.WaitForExit(10000)
        End If
        For Each sufijo In {"", "-wal", "-shm", "-journal"}
            Try
                IO.File.Delete(archivo & sufijo)
            Catch
            End Try
        Next
    End Sub

End Class

<CollectionDefinition("BaseDeDatos")>
Public Class ColeccionBaseDeDatos
    Implements ICollectionFixture(Of BaseDeDatos)
End Class

' The stand-in as Mono's SqlClient sees it: batches, typed parameters and columns, named
' transactions and errors.
<Collection("BaseDeDatos")>
Public Class ServidorSqlTests

    Private ReadOnly bd As BaseDeDatos

    Public Sub New(bd As BaseDeDatos)
        Me.bd = bd
    End Sub

    Private Function Abrir(tabla As String) As SqlConnection
        Dim cn As New SqlConnection(bd.Conexion)
        cn.Open()
        Call New SqlCommand("CREATE TABLE " & tabla & " (Id INT, Nombre VARCHAR(50), Fecha DATETIME, Importe NUMERIC(18,2), Activo BIT)", cn).ExecuteNonQuery()
        Return cn
    End Function

    <Fact>
    Public Sub Lote_DevuelveCadaResultadoConSusFilas()
        Using cn = Abrir("PruebaLote")
            Dim cmd As New SqlCommand("INSERT INTO PruebaLote (Id, Nombre) VALUES (1, 'uno'); INSERT INTO PruebaLote (Id, Nombre) VALUES (2, 'dos'); SELECT Id, Nombre FROM PruebaLote ORDER BY Id; SELECT COUNT(*) FROM PruebaLote", cn)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(1, r.GetInt32(0))
                Assert.Equal("uno", r.GetString(1))
                Assert.True(r.Read())
                Assert.False(r.Read())
                Assert.True(r.NextResult())
                Assert.True(r.Read())
                Assert.Equal(2, r.GetInt32(0))
                Assert.False(r.NextResult())
                Assert.Equal(2, r.RecordsAffected)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Parametros_LleganTipadosYElDataTableTieneLosTiposDeLasColumnas()
        Using cn = Abrir("PruebaTipos")
            Dim cmd As New SqlCommand("INSERT INTO PruebaTipos (Id, Nombre, Fecha, Importe, Activo) VALUES (@Id, @Nombre, @Fecha, @Importe, @Activo)", cn)
            cmd.Parameters.AddWithValue("@Id", 7)
            cmd.Parameters.AddWithValue("@Nombre", "Camión ñandú")
            cmd.Parameters.AddWithValue("@Fecha", New Date(2024, 2, 29, 13, 45, 10))
            cmd.Parameters.AddWithValue("@Importe", 1234.56D)
            cmd.Parameters.AddWithValue("@Activo", True)
            Assert.Equal(1, cmd.ExecuteNonQuery())

            Dim tabla As New DataTable()
            Dim da As New SqlDataAdapter("SELECT Id, Nombre, Fecha, Importe, Activo FROM PruebaTipos WHERE Fecha > @Desde", cn)
            da.SelectCommand.Parameters.AddWithValue("@Desde", New Date(2024, 1, 1))
            da.Fill(tabla)

            Assert.Equal({GetType(Integer), GetType(String), GetType(Date), GetType(Decimal), GetType(Boolean)},
                         tabla.Columns.Cast(Of DataColumn)().Select(Function(c) c.DataType).ToArray())
            Assert.Equal(New Object() {7, "Camión ñandú", New Date(2024, 2, 29, 13, 45, 10), 1234.56D, True}, tabla.Rows.Cast(Of DataRow)().Single().ItemArray)
        End Using
    End Sub

    <Fact>
    Public Sub TransaccionConNombre_RollbackDeshaceYCommitConserva()
        Using cn = Abrir("PruebaTransaccion")
            Dim tr = cn.BeginTransaction(IsolationLevel.Serializable, "Deshacer")
            Dim cmd As New SqlCommand("INSERT INTO PruebaTransaccion (Id) VALUES (@Id)", cn, tr)
            cmd.Parameters.AddWithValue("@Id", 1)
            cmd.ExecuteNonQuery()
            tr.Rollback("Deshacer")

            tr = cn.BeginTransaction(IsolationLevel.ReadCommitted, "Guardar")
            cmd = New SqlCommand("INSERT INTO PruebaTransaccion (Id) VALUES (@Id)", cn, tr)
            cmd.Parameters.AddWithValue("@Id", 2)
            cmd.ExecuteNonQuery()
            tr.Commit()

            Using otra As New SqlConnection(bd.Conexion)
                otra.Open()
                Assert.Equal(2, New SqlCommand("SELECT MAX(Id) FROM PruebaTransaccion", otra).ExecuteScalar())
                Assert.Equal(1, New SqlCommand("SELECT COUNT(*) FROM PruebaTransaccion", otra).ExecuteScalar())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ErrorDelMotor_LlegaComoSqlExceptionConSuMensaje()
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Dim ex = Assert.Throws(Of SqlException)(Sub() Call New SqlCommand("SELECT Id FROM TablaQueNoExiste", cn).ExecuteScalar())
            Assert.Contains("TablaQueNoExiste", ex.Message)
            Assert.Equal(1, New SqlCommand("SELECT 1", cn).ExecuteScalar())
        End Using
    End Sub

End Class

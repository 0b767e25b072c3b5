' Starts the SQL Server stand-in (stubs/SqlServer, built beforehand) on a free port with a fresh
' database from Servicios/db/Servicios.sql, and writes ElriVo.xml beside the tests so that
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
        Dim esquema = IO.Path.Combine(raiz, "Servicios", "db", "Servicios.sql")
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

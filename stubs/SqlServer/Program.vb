' Stand-in for Microsoft SQL Server, used to run the program and its tests here.
' It listens on 127.0.0.1 at the given port, speaks TDS as far as Mono's System.Data.SqlClient
' needs (Tds*.vb) and runs the T-SQL on SQLite (Engine/*.vb).
' Usage: dotnet SqlServer.dll <port> <dbFile> <schemaScript> [batch ...]
' Each further argument is a T-SQL batch run once on the database before it listens.
Module Program

    Sub Main(args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("uso: SqlServer <puerto> <archivo de base> <script del esquema>")
            Environment.Exit(2)
        End If
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim puerto = Integer.Parse(args(0))
        Dim base As New Engine.Database(args(1), File.ReadAllText(args(2)))
        Using sesion = base.OpenSession()
            For Each lote In args.Skip(3)
                For Each resultado In sesion.Execute(lote, New List(Of Engine.Parameter))
                    If resultado.ErrorMessage IsNot Nothing Then Console.Error.WriteLine(resultado.ErrorMessage)
                Next
            Next
        End Using

        Dim escucha As New TcpListener(IPAddress.Loopback, puerto)
        escucha.Start()
        Console.WriteLine("SqlServer escuchando en 127.0.0.1:" & puerto)
        Dim numero = 50
        Do
            Dim cliente = escucha.AcceptTcpClient()
            numero += 1
            Dim conexion As New TdsConexion(cliente, base, numero)
            Dim hilo As New Thread(AddressOf conexion.Atender)
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

End Module

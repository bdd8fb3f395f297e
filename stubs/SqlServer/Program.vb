' A stand-in for Microsoft SQL Server: the program. Listens on 127.0.0.1 and serves each client
' connection on its own thread; the catalogs are SQLite files in the data folder.
'   dotnet SqlServer.dll [--port 1433] [--data DIR] [--user sa] [--password ""]
'                        [--catalog JiTuanGuanKong] [--schema FILE]
' --port 0 takes a free port. The first line printed is "listening on 127.0.0.1:PORT".
' The catalog named by --catalog is created from the schema script (default: JiTuanGuanKong.sql
' beside this program) when its file does not exist yet.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Dim port As Integer = 1433
        Dim catalog As String = "JiTuanGuanKong"
        Catalogs.DataDir = Path.Combine(AppContext.BaseDirectory, "data")
        Catalogs.SchemaPath = Path.Combine(AppContext.BaseDirectory, "JiTuanGuanKong.sql")
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : port = Integer.Parse(args(i + 1))
                Case "--data" : Catalogs.DataDir = Path.GetFullPath(args(i + 1))
                Case "--user" : Catalogs.User = args(i + 1)
                Case "--password" : Catalogs.Password = args(i + 1)
                Case "--catalog" : catalog = args(i + 1)
                Case "--schema" : Catalogs.SchemaPath = Path.GetFullPath(args(i + 1))
                Case Else
                    Console.Error.WriteLine("unknown setting " & args(i))
                    Return 2
            End Select
        Next
        Directory.CreateDirectory(Catalogs.DataDir)
        If Catalogs.Find("master") Is Nothing Then Catalogs.Open(Catalogs.PathFor("master")).Dispose()
        If catalog <> "" AndAlso Catalogs.Find(catalog) Is Nothing Then Catalogs.CreateFromSchema(catalog)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim t As New Thread(AddressOf New Session(client).Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Function
End Module

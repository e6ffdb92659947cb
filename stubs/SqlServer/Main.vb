' Stand-in for Microsoft SQL Server (not the real thing): entry point of a small TDS server
' that keeps each database as a SQLite file. Settings: port (first argument or SQLSTANDIN_PORT,
' default 1433) and data folder (second argument or SQLSTANDIN_DATA, default ./sqldata).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public DataFolder As String

    Function Main(args As String()) As Integer
        Dim port As Integer = 1433
        Dim envPort = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT")
        If Not String.IsNullOrEmpty(envPort) Then port = Integer.Parse(envPort)
        If args.Length > 0 AndAlso args(0) <> "" Then port = Integer.Parse(args(0))
        DataFolder = Environment.GetEnvironmentVariable("SQLSTANDIN_DATA")
        If args.Length > 1 AndAlso args(1) <> "" Then DataFolder = args(1)
        If String.IsNullOrEmpty(DataFolder) Then DataFolder = "sqldata"
        DataFolder = IO.Path.GetFullPath(DataFolder)
        IO.Directory.CreateDirectory(DataFolder)
        SqlFunctions.RegisterAll()
        Catalog.EnsureMaster()

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        ' "localhost" may resolve to ::1 first, so the IPv6 loopback is served too where available.
        Try
            Dim listener6 As New TcpListener(IPAddress.IPv6Loopback, port)
            listener6.Start()
            Dim t6 As New Thread(Sub() AcceptLoop(listener6))
            t6.IsBackground = True
            t6.Start()
        Catch ex As Exception
        End Try
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", data folder " & DataFolder)
        AcceptLoop(listener)
        Return 0
    End Function

    Private Sub AcceptLoop(listener As TcpListener)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() RunClient(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub RunClient(client As TcpClient)
        Try
            client.NoDelay = True
            Using s As New TdsSession(client.GetStream())
                s.Run()
            End Using
        Catch ex As Exception
            If Environment.GetEnvironmentVariable("SQLSTANDIN_DEBUG") <> "" Then Console.Error.WriteLine(ex.ToString())
        Finally
            client.Close()
        End Try
    End Sub
End Module

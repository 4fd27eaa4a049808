' Stand-in for Microsoft SQL Server: listens on 127.0.0.1 and serves each TDS connection with a TdsSession over PostgreSQL.
' Usage: SqlServerStandIn [port (14330)] [PostgreSQL connection string] [procs folder]
'   (also from the environment: SQLSTANDIN_PG, SQLSTANDIN_PROCS)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Dim port = If(args.Length > 0, Integer.Parse(args(0)), 14330)
        Dim pg = If(args.Length > 1, args(1), If(Environment.GetEnvironmentVariable("SQLSTANDIN_PG"),
                    "Host=127.0.0.1;Port=5433;Username=postgres;Database=payroll"))
        Dim procs = If(args.Length > 2, args(2), If(Environment.GetEnvironmentVariable("SQLSTANDIN_PROCS"),
                    Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "sql", "procs")))
        procs = Path.GetFullPath(procs)
        ' One PostgreSQL connection per TDS connection, closed with it.
        If Not pg.ToLowerInvariant().Contains("pooling") Then pg &= ";Pooling=false"
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:{0}, PostgreSQL '{1}', procedures in {2}", port, pg, procs)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim session As New TdsSession(client, pg, procs)
            Dim t As New Thread(AddressOf session.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module

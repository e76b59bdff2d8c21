' Stand-in for Microsoft SQL Server, which cannot run on this machine: listens on 127.0.0.1:49178,
' speaks the TDS protocol the way the program's System.Data.SqlClient does, and runs every statement
' on a local PostgreSQL server through Npgsql (see Database.vb for what of T-SQL it bridges).
'
'   SqlServer --pg "Host=127.0.0.1;Port=5433;Username=postgres" [--schema db/schema.sql --database Name] [--port 49178]
'
' With --schema it creates the database and loads the file (batches split on GO lines) when the
' database does not exist yet, then serves.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Sub Main(ByVal args As String())
        Dim port As Integer = 49178
        Dim schema As String = Nothing
        Dim database As String = Nothing
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--pg" : SqlServer.Database.PgBase = args(i + 1)
                Case "--schema" : schema = args(i + 1)
                Case "--database" : database = args(i + 1)
                Case "--port" : port = CInt(args(i + 1))
            End Select
        Next
        If schema IsNot Nothing Then SqlServer.Database.EnsureDatabase(database, schema)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Call New Session(client).Run())
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

End Module

' Stand-in for Microsoft SQL Server, written for this project: a small TDS 7.4 front end over
' PostgreSQL (through Npgsql). It is not SQL Server's code. It answers what Mono's
' System.Data.SqlClient sends (MS-TDS): PRELOGIN without TLS, LOGIN7, SQL batches,
' transaction-manager requests, attention and the reset bit. RPC (parameterized commands) is not
' supported. Each batch statement is rewritten by TSql (the few T-SQL forms the program uses) and run
' on PostgreSQL; result sets, row counts and errors go back as TDS tokens.
'
' Usage: SqlServer <port> <npgsql connection string>
'   e.g. SqlServer 14330 "Host=/var/run/postgresql;Database=miterio;Username=postgres"

Module Program

    Sub Main(args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer <port> <npgsql connection string>")
            Environment.Exit(2)
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SqlServer stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim s As New Session(client, args(1))
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

End Module

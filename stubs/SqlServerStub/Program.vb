' Entry point of the SQL Server stand-in: SqlServerStub.exe <SQLite file> <TCP port> [seed script]
' creates the file from the schema of database Sw (and the seed) when it is missing, then serves it.
Module Program
    Sub Main(args As String())
        Dim server As New StubServer(args(0), CInt(args(1)))
        server.CreateDatabase(If(args.Length > 2, args(2), ""))
        server.Start()
        Console.WriteLine("SQLEXPRESS stand-in: " & args(0) & " on 127.0.0.1:" & args(1))
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module

' A stand-in for SQL Server written for this project: a TDS server on 127.0.0.1 that hands the program's
' SQL on to SQLite (one file per database in the data folder, created from src/Database/<Name>.sql).
' Usage: SqlServer --port 14330 --data <folder> --schema src/Database
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Function Main(args As String()) As Integer
        Dim port As Integer = 14330
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--data" Then Db.DataDir = Path.GetFullPath(args(i + 1))
            If args(i) = "--schema" Then Db.SchemaDir = Path.GetFullPath(args(i + 1))
        Next
        If Db.DataDir Is Nothing OrElse Db.SchemaDir Is Nothing Then
            Console.Error.WriteLine("usage: SqlServer --port 14330 --data <folder> --schema src/Database")
            Return 2
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", data " & Db.DataDir & ", schema " & Db.SchemaDir)
        Do
            Dim c As TcpClient = listener.AcceptTcpClient()
            c.NoDelay = True
            Dim t As New Thread(AddressOf New Session(c).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

End Module

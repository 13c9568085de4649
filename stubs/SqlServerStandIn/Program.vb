Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Stand-in for Microsoft SQL Server: a small TDS server on 127.0.0.1 that answers the part of the
''' protocol System.Data.SqlClient uses (pre-login without encryption, LOGIN7 with SQL Server
''' authentication, SQL batches and sp_executesql), keeping each database in one SQLite file.
''' It is no SQL Server: statements run on SQLite, with only the T-SQL forms the program sends
''' rewritten (see ServerCatalog).
''' Settings, as arguments: port (14330), data folder (./data), password of sa (StandIn#2026).
''' </summary>
Module Program
    Sub Main(args As String())
        Dim lnPort As Integer = If(args.Length > 0, CInt(args(0)), 14330)
        Dim lsDataFolder As String = Path.GetFullPath(If(args.Length > 1, args(1), "data"))
        Dim lsSaPassword As String = If(args.Length > 2, args(2), "StandIn#2026")
        Dim loCatalog As New ServerCatalog(lsDataFolder, lsSaPassword)
        Dim loListener As New TcpListener(IPAddress.Loopback, lnPort)
        loListener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & lnPort & ", data in " & lsDataFolder)
        Do
            Dim loClient As TcpClient = loListener.AcceptTcpClient()
            Dim loThread As New Thread(AddressOf New TdsSession(loClient, loCatalog).Run) With {.IsBackground = True}
            loThread.Start()
        Loop
    End Sub
End Module

' Stand-in for Microsoft SQL Server (not available here): it takes the program's SqlClient
' connections on 127.0.0.1 and runs their statements on the local PostgreSQL through Npgsql.
' Usage: mono SqlServerStandIn.exe <port> "<Npgsql connection string>"
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client, args(1)))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient, strPgConnect As String)
        Try
            Using client
                Call New TdsSession(client.GetStream(), strPgConnect).Run()
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("SQL Server stand-in: " & ex.Message)
        End Try
    End Sub

End Module

' Part of the SQL Server stand-in (a replacement for Microsoft SQL Server used for running and
' testing the site). This file is its command line: it builds the catalogs from their scripts
' into a fresh data folder and then serves TDS on 127.0.0.1, one thread per client connection.
'   SqlServer.dll --port 14330 --data <folder> --catalog NAME=file1.sql[,file2.sql...] [--catalog ...]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program
    Public Function Main(args As String()) As Integer
        Dim port As Integer = 14330
        Dim folder As String = Nothing
        Dim specs As New List(Of String())
        Dim i As Integer = 0
        While i < args.Length - 1
            Select Case args(i)
                Case "--port" : port = Integer.Parse(args(i + 1))
                Case "--data" : folder = Path.GetFullPath(args(i + 1))
                Case "--catalog" : specs.Add(args(i + 1).Split(New Char() {"="c}, 2))
                Case Else : i -= 1
            End Select
            i += 2
        End While
        If folder Is Nothing OrElse specs.Count = 0 OrElse i <> args.Length Then
            Console.Error.WriteLine("usage: SqlServer --port PORT --data FOLDER --catalog NAME=file1.sql[,file2.sql...] [--catalog ...]")
            Return 2
        End If
        Try
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Directory.CreateDirectory(folder)
            For Each c As String() In specs
                Dim scripts As String() = If(c.Length > 1, c(1).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries), New String() {})
                Catalogs.Create(c(0), folder, scripts.Select(Function(s) Path.GetFullPath(s)))
            Next
        Catch ex As Exception
            Console.Error.WriteLine("SqlServer: " & ex.Message)
            Return 1
        End Try
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim t As New Thread(AddressOf New TdsConnection(client).Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Function
End Module

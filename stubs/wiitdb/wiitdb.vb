' Stands in for the wiitdb.com web server. The program reaches it through the proxy setting
' (http_proxy=http://127.0.0.1:<port>); it answers GET and HEAD with the file of the folder that the
' URL's path names (titles.txt?LANG=XX takes titles_XX.txt when the folder has it), 404 otherwise.
' Usage: wiitdb.exe <port> <folder>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Main accepts connections forever, handing each to a pool thread; Answer reads the request line,
''' skips the headers, writes one HTTP/1.0 reply, omitting the body for HEAD, then closes the
''' connection, ignoring IOExceptions.
''' </summary>
Module wiitdb
    Dim Root As String

    Sub Main(ByVal cmdArgs() As String)
        Root = Path.GetFullPath(cmdArgs(1))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(cmdArgs(0)))
        listener.Start()
        Console.WriteLine("serving " & Root & " on 127.0.0.1:" & cmdArgs(0))
        Do
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Answer, listener.AcceptTcpClient())
        Loop
    End Sub

    Sub Answer(ByVal state As Object)
        Using client As TcpClient = CType(state, TcpClient)
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream)
                Dim request() As String = reader.ReadLine().Split(" "c)
                Do While reader.ReadLine() <> ""
                Loop
                Dim url As New Uri(New Uri("http://wiitdb.com/"), request(1))
                Dim file As String = Path.Combine(Root, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
                Dim lang As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(url.Query, "LANG=(\w+)")
                If lang.Success AndAlso IO.File.Exists(Path.ChangeExtension(file, Nothing) & "_" & lang.Groups(1).Value & Path.GetExtension(file)) Then
                    file = Path.ChangeExtension(file, Nothing) & "_" & lang.Groups(1).Value & Path.GetExtension(file)
                End If
                Dim status As String = "404 Not Found", body() As Byte = {}
                If IO.File.Exists(file) Then
                    status = "200 OK"
                    body = IO.File.ReadAllBytes(file)
                End If
                Console.WriteLine(request(0) & " " & request(1) & " " & status)
                Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                If request(0) <> "HEAD" Then stream.Write(body, 0, body.Length)
            Catch ex As IOException
            End Try
        End Using
    End Sub
End Module

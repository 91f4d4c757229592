' Stand-in for the flipnote servers, which are gone: www.ugomemo.hatena.ne.jp, ugomemo.hatena.ne.jp,
' flipnote.hatena.com and image.ugomemo.hatena.ne.jp. An HTTP proxy on 127.0.0.1 (reached through
' http_proxy) that serves the files of a folder laid out as <folder>/<host>/<path>.
' Usage: mono hatena.exe <port> <folder>
Module hatena

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Serve(client, args(1)))
        Loop
    End Sub

    ''' <summary>Answers one request, "GET http://host/path?query HTTP/1.1", and closes.</summary>
    Private Sub Serve(ByVal client As TcpClient, ByVal folder As String)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream)
            Dim target As New Uri(reader.ReadLine().Split(" "c)(1))
            Do While reader.ReadLine() <> ""
            Loop

            Dim file As String = Path.Combine(folder, target.Host & Uri.UnescapeDataString(target.AbsolutePath))
            If file.EndsWith("/") Then file &= "index.html"
            Dim status As String = "200 OK"
            Dim type As String = "application/octet-stream"
            Dim body As Byte() = {}
            If IO.File.Exists(file) Then
                body = IO.File.ReadAllBytes(file)
                If {".html", ""}.Contains(Path.GetExtension(file)) Then type = "text/html"
            Else
                status = "404 Not Found"
            End If

            Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
                "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            stream.Write(head, 0, head.Length)
            stream.Write(body, 0, body.Length)
        End Using
    End Sub

End Module

' Stand-in for the update server, which can't be had here: UpdateServer PORT FOLDER answers each GET,
' plain or in proxy form, with the bytes of the file at the request's path under FOLDER, or with 404.
Module UpdateServer
    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Do
            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                Dim reader As New StreamReader(stream)
                Dim target = reader.ReadLine().Split(" "c)(1)
                Do While reader.ReadLine() <> ""
                Loop
                Dim path = Uri.UnescapeDataString(New Uri(New Uri("http://localhost"), target).AbsolutePath)
                Dim file = IO.Path.Combine(args(1), path.TrimStart("/"c))
                Dim found = IO.File.Exists(file)
                Dim body = If(found, IO.File.ReadAllBytes(file), New Byte() {})
                Dim status = If(found, "200 OK", "404 Not Found")
                Dim head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module

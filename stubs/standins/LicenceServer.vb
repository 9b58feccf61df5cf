' Stand-in for the licence server: a small HTTP listener on loopback that the start command makes the
' proxy (http_proxy), so that the request for the licence server's address reaches it. It answers
' every request with an "error:" line: it always refuses. Each request line is appended to the log file
' when one is given.   licserver PORT [LOGFILE]
Module LicenceServer

    Function Run(ByVal args() As String) As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                Dim stream As Net.Sockets.NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Text.Encoding.ASCII)
                Dim request As String = reader.ReadLine()
                Do While reader.ReadLine() > ""
                Loop
                If args.Length > 1 Then File.AppendAllText(args(1), request & vbLf)
                Dim body As String = "error: the licence server refuses this request" & vbCrLf
                Dim answer() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf &
                    "Content-Type: text/plain" & vbCrLf & "Content-Length: " & body.Length & vbCrLf &
                    "Connection: close" & vbCrLf & vbCrLf & body)
                stream.Write(answer, 0, answer.Length)
            End Using
        Loop
    End Function

End Module

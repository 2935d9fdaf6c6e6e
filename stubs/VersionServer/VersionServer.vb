' Stand-in for the download server of CrawlNotes, which can't be reached here: it answers every
' request with the bytes of the file named first on its command line, on the port named second,
' bound to this machine only. CrawlNotes reaches it as its proxy: http_proxy=http://127.0.0.1:PORT
Imports System.Net
Imports System.Net.Sockets

Module VersionServer

    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New IO.StreamReader(stream)
                ' The request ends at its first empty line.
                Do Until String.IsNullOrEmpty(reader.ReadLine())
                Loop
                Dim body() As Byte = IO.File.ReadAllBytes(args(0))
                Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Loop
    End Sub
End Module

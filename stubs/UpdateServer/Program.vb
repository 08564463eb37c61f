' Stand-in for RightClick's update server, which can't be had here: an HTTP server on 127.0.0.1
' that serves the files of a folder by the request's path, whatever the host. The program reaches
' it through http_proxy, so its own http://updates.example/applications/... URLs stay unchanged.
' Usage: UpdateServer [folder] [port]   (defaults: the www folder beside it, port 8123)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program

    Sub Main(ByVal args As String())
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"))
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8123)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Serving " & folder & " on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                ' A request through a proxy names the whole URL, a direct one only its path.
                Dim target As String = reader.ReadLine().Split(" "c)(1)
                Do While reader.ReadLine() <> ""
                Loop
                Dim file As String = Path.Combine(folder, Uri.UnescapeDataString(New Uri(New Uri("http://localhost/"), target).AbsolutePath).TrimStart("/"c))
                Console.WriteLine("GET " & target)
                Dim found As Boolean = System.IO.File.Exists(file)
                Dim content As Byte() = If(found, System.IO.File.ReadAllBytes(file), New Byte() {})
                Dim status As String = If(found, "200 OK", "404 Not Found")
                Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(content, 0, content.Length)
            End Using
        Loop
    End Sub

End Module

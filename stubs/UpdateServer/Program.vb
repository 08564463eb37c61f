' Stand-in for RightClick's update server, which can't be had here: an HTTPS server on 127.0.0.1
' that serves the files of a folder by the request's path, whatever the host. The program reaches
' it through http_proxy, which tunnels its https://updates.example/applications/... URLs here
' (CONNECT); the tunnel then carries TLS with the certificate in $UPDATE_CERT (a .pfx for
' updates.example that the program's machine trusts). A request outside a tunnel gets 404.
' Usage: UpdateServer [folder] [port]   (defaults: the www folder beside it, port 8123)
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Module Program

    Sub Main(ByVal args As String())
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"))
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8123)
        Dim certificate As New X509Certificate2(Environment.GetEnvironmentVariable("UPDATE_CERT"), "")
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Serving " & folder & " on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim channel As Stream = stream
                Dim request As String() = ReadRequest(channel)
                Dim secure As Boolean = request(0) = "CONNECT"
                If secure Then
                    Dim established As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    stream.Write(established, 0, established.Length)
                    Dim tls As New SslStream(stream)
                    tls.AuthenticateAsServer(certificate)
                    channel = tls
                    request = ReadRequest(channel)
                End If
                Dim target As String = request(1)
                Dim file As String = Path.Combine(folder, Uri.UnescapeDataString(New Uri(New Uri("https://localhost/"), target).AbsolutePath).TrimStart("/"c))
                Console.WriteLine(If(secure, "GET (TLS) ", "GET ") & target)
                Dim found As Boolean = secure AndAlso System.IO.File.Exists(file)
                Dim content As Byte() = If(found, System.IO.File.ReadAllBytes(file), New Byte() {})
                Dim status As String = If(found, "200 OK", "404 Not Found")
                Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                channel.Write(head, 0, head.Length)
                channel.Write(content, 0, content.Length)
                channel.Close()
            End Using
        Loop
    End Sub

    ''' <summary>Reads a request's head and returns its first line's words (method, target).</summary>
    Private Function ReadRequest(ByVal stream As Stream) As String()
        ' The client sends nothing more until it is answered, so the reader takes no byte beyond the head.
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim request As String() = reader.ReadLine().Split(" "c)
        Do While reader.ReadLine() <> ""
        Loop
        Return request
    End Function

End Module

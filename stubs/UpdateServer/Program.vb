'Stand-in for the program's update server (updates.example), which can't be had here. It serves the files
'below its own folder (update/adblocker/...) by the request's path over HTTPS, and 404 for any other path.
'The program's https URLs reach it as a proxy, through http_proxy=http://127.0.0.1:8765: each connection
'asks CONNECT updates.example:443, then speaks TLS with the stand-in's own certificate for updates.example.
'That certificate is made once with openssl beside the stand-in and added to a Mono trust store there
'(.mono/ below its folder), which Mono takes as its user's store when XDG_CONFIG_HOME names that folder.
Module Program

    Sub Main()
        Dim certificate As New X509Certificate2(MakeCertificate(), "")
        Dim listener As New TcpListener(IPAddress.Loopback, 8765)
        listener.Start()
        While True
            'A client that drops its connection, or refuses the certificate, ends only its own request.
            Try
                Using client As TcpClient = listener.AcceptTcpClient()
                    ReadRequest(client.GetStream())
                    Answer(client.GetStream(), "200 Connection established", New Byte() {})
                    Using tls As New SslStream(client.GetStream())
                        tls.AuthenticateAsServer(certificate)
                        Dim served As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ReadRequest(tls).Split(" "c)(1).TrimStart("/"c))
                        If File.Exists(served) Then
                            Answer(tls, "200 OK", File.ReadAllBytes(served))
                        Else
                            Answer(tls, "404 Not Found", New Byte() {})
                        End If
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End While
    End Sub

    'Reads the head of a request and gives its first line.
    Private Function ReadRequest(ByVal stream As Stream) As String
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim first As String = reader.ReadLine()
        While reader.ReadLine() <> ""
        End While
        Return first
    End Function

    Private Sub Answer(ByVal stream As Stream, ByVal status As String, ByVal data As Byte())
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " + status + vbCrLf + "Content-Length: " + data.Length.ToString() + vbCrLf + vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(data, 0, data.Length)
    End Sub

    Private Function MakeCertificate() As String
        Dim pfx As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "updates.example.pfx")
        If Not File.Exists(pfx) Then
            Run("openssl", "req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=updates.example -addext subjectAltName=DNS:updates.example -addext basicConstraints=critical,CA:FALSE -keyout updates.example.key -out updates.example.pem")
            Run("openssl", "pkcs12 -export -legacy -passout pass: -inkey updates.example.key -in updates.example.pem -out updates.example.pfx")
            Run("cert-sync", "--user updates.example.pem")
        End If
        Return pfx
    End Function

    Private Sub Run(ByVal command As String, ByVal arguments As String)
        Dim start As New ProcessStartInfo(command, arguments) With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
        start.EnvironmentVariables("XDG_CONFIG_HOME") = AppDomain.CurrentDomain.BaseDirectory
        Process.Start(start).WaitForExit()
    End Sub
End Module

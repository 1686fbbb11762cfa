' Stand-in for the video site (its watch pages and video files) and its thumbnail host, which
' these machines can't reach. The program reaches it unchanged through the proxy setting:
'     mono VideoSite.exe FOLDER PORT
'     http_proxy=http://127.0.0.1:PORT mono PelriTia.exe
' A secure link arrives as "CONNECT youtube.com:443"; the stand-in answers it with its own
' certificate (site.crt beside VideoSite.exe, made with openssl on the first start), which the
' program accepts once it is trusted: cert-sync --user site.crt
' FOLDER holds one sub-folder per video id with title.txt, one file per format named by its itag
' (18.mp4, 43.webm, ...) and, where there is one, the thumbnail default.jpg.
Public Class VideoSite
    ReadOnly Folder As String
    ReadOnly Listener As New HttpListener
    ReadOnly Front As Sockets.TcpListener
    ReadOnly ListenerPort As Integer
    Public ReadOnly Certificate As X509Certificate2 = MakeCertificate()

    Public Sub New(folder As String, port As Integer)
        Me.Folder = folder
        ' The listener answers on a free port of its own; Relay hands it each connection to PORT.
        ListenerPort = FreePort()
        ' The program asks for http://youtube.com/... through the proxy, so any host is taken.
        Listener.Prefixes.Add("http://*:" & ListenerPort & "/")
        Listener.Start()
        Listener.BeginGetContext(AddressOf Answer, Nothing)
        Front = New Sockets.TcpListener(IPAddress.Any, port)
        Front.Start()
        Front.BeginAcceptTcpClient(AddressOf Relay, Nothing)
    End Sub

    ''' <summary>A loopback port that nothing listens on now.</summary>
    Public Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>The certificate for youtube.com, made once with openssl beside this program.</summary>
    Shared Function MakeCertificate() As X509Certificate2
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        If Not File.Exists(Path.Combine(dir, "site.pfx")) Then
            OpenSsl(dir, "req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=youtube.com -addext subjectAltName=DNS:youtube.com,DNS:*.youtube.com -keyout site.key -out site.crt")
            ' Algorithms that Mono can read.
            OpenSsl(dir, "pkcs12 -export -in site.crt -inkey site.key -out site.pfx -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1")
        End If
        Return New X509Certificate2(Path.Combine(dir, "site.pfx"), "")
    End Function

    Shared Sub OpenSsl(dir As String, arguments As String)
        Using run As Process = Process.Start(New ProcessStartInfo("openssl", arguments) With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardError = True})
            run.StandardError.ReadToEnd()
            run.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Passes one connection of the program to the listener and its answers back. A CONNECT,
    ''' which a secure link sends to the proxy, is answered and its tunnel decrypted first.
    ''' </summary>
    Sub Relay(ar As IAsyncResult)
        Dim accepted As Sockets.TcpClient = Front.EndAcceptTcpClient(ar)
        Front.BeginAcceptTcpClient(AddressOf Relay, Nothing)
        Dim worker As New Threading.Thread(
            Sub()
                Using client As Sockets.TcpClient = accepted, inner As New Sockets.TcpClient("127.0.0.1", ListenerPort)
                    Try
                        Dim outside As Stream = client.GetStream(), head As New MemoryStream
                        Do Until Encoding.ASCII.GetString(head.ToArray()).EndsWith(vbCrLf & vbCrLf)
                            Dim one As Integer = outside.ReadByte()
                            If one < 0 Then Return
                            head.WriteByte(CByte(one))
                        Loop
                        If Encoding.ASCII.GetString(head.ToArray()).StartsWith("CONNECT ") Then
                            Dim established() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                            outside.Write(established, 0, established.Length)
                            Dim tls As New Security.SslStream(outside)
                            tls.AuthenticateAsServer(Certificate)
                            outside = tls
                            head.SetLength(0)
                        End If
                        head.WriteTo(inner.GetStream())
                        Dim back As New Threading.Thread(
                            Sub()
                                Try
                                    inner.GetStream().CopyTo(outside)
                                Catch ex As Exception
                                End Try
                                client.Close()
                            End Sub) With {.IsBackground = True}
                        back.Start()
                        outside.CopyTo(inner.GetStream())
                    Catch ex As Exception
                        ' The program or the listener closed the connection.
                    End Try
                End Using
            End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub

    Shared Sub Main(args As String())
        Dim site As New VideoSite(args(0), CInt(args(1)))
        Console.WriteLine("Serving {0} on port {1}", args(0), args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>The signature that a video link must carry, worked out from the id and itag.</summary>
    Public Shared Function Signature(id As String, itag As String) As String
        Using sha As Security.Cryptography.SHA1 = Security.Cryptography.SHA1.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(id & "/" & itag))).Replace("-", "")
        End Using
    End Function

    ''' <summary>The format files of a video, by itag, or none for an unknown id.</summary>
    Function Formats(id As String) As SortedDictionary(Of String, String)
        Dim found As New SortedDictionary(Of String, String)
        Dim dir As String = Path.Combine(Folder, id)
        If Directory.Exists(dir) Then
            For Each f As String In Directory.GetFiles(dir)
                Dim itag As String = Path.GetFileNameWithoutExtension(f)
                If Integer.TryParse(itag, Nothing) Then found(itag) = f
            Next
        End If
        Return found
    End Function

    ''' <summary>
    ''' The watch page: its title, and per format "\u0026url=" with the encoded link, then
    ''' "\u0026sig=" with its signature, each ending at a backslash.
    ''' </summary>
    Function WatchPage(id As String) As String
        Dim titleFile As String = Path.Combine(Folder, id, "title.txt")
        Dim page As New StringBuilder("<html><head><title>")
        page.Append(If(File.Exists(titleFile), File.ReadAllText(titleFile).Trim() & " - ", "")).Append("YouTube</title></head><body><script>var fmt_map = """)
        For Each itag As String In Formats(id).Keys
            Dim link As String = "http://youtube.com/videoplayback?id=" & id & "&itag=" & itag
            page.AppendFormat("itag={0}\u0026url={1}\u0026sig={2}\u0026quality=medium,", itag, Uri.EscapeDataString(link), Signature(id, itag))
        Next
        Return page.Append(""";</script></body></html>").ToString()
    End Function

    Sub Answer(ar As IAsyncResult)
        Dim context As HttpListenerContext = Listener.EndGetContext(ar)
        Listener.BeginGetContext(AddressOf Answer, Nothing)
        Dim query As Specialized.NameValueCollection = context.Request.QueryString
        Dim parts() As String = context.Request.Url.AbsolutePath.Split("/"c)
        ' /vi/ID/default.jpg
        Dim thumbnail As String = If(parts.Length = 4 AndAlso parts(1) = "vi" AndAlso parts(3) = "default.jpg", Path.Combine(Folder, parts(2), "default.jpg"), "")
        Try
            If parts(1) = "watch" Then
                Send(context.Response, Encoding.UTF8.GetBytes(WatchPage(query("v"))), 0)
            ElseIf parts(1) = "videoplayback" Then
                Dim file As String = Nothing
                If Not Formats(query("id")).TryGetValue(query("itag"), file) Then
                    context.Response.StatusCode = 404
                ElseIf query("signature") <> Signature(query("id"), query("itag")) Then
                    context.Response.StatusCode = 403
                Else
                    ' Paced at about 160 KB a second, so that progress and cancelling can be seen.
                    Send(context.Response, IO.File.ReadAllBytes(file), 50)
                End If
            ElseIf File.Exists(thumbnail) Then
                Send(context.Response, File.ReadAllBytes(thumbnail), 0)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Catch ex As Exception
            ' The program cancelled or closed the download.
            context.Response.Abort()
        End Try
    End Sub

    ''' <summary>Sends the bytes with their length, in 8 KB pieces that wait pause ms each.</summary>
    Sub Send(response As HttpListenerResponse, data() As Byte, pause As Integer)
        response.ContentLength64 = data.Length
        For offset As Integer = 0 To data.Length - 1 Step 8192
            response.OutputStream.Write(data, offset, Math.Min(8192, data.Length - offset))
            response.OutputStream.Flush()
            Threading.Thread.Sleep(pause)
        Next
    End Sub
End Class

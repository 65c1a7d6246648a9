' Stand-in for the bus interface device's network side: the TCP socket the driver writes DXP,
' DXPP and FXP frames to (one reply per request), and the HTTPS server of DFH/WEBCON, which gets
' GET <path>?<password>&<ioserver>&<Base64 of the FXP frame> and answers with the Base64 of the
' reply frame. Both listen on 127.0.0.1 only and share one Device.
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Serves one shared Device to loopback clients over two listeners, with each accepted connection
''' handled on its own background thread. On the TCP side, bytes are buffered until
''' Device.FrameLength reports a whole frame; a negative length drops the buffer, and the frame's
''' reply is written at once, or skipped on a bad checksum. The HTTPS side runs only when a
''' certificate was given and handles one TLS 1.2 GET per connection. It decodes the Base64 after
''' the last '&amp;' and answers with the Base64 reply or 400. Stop ends both accept loops through
''' their caught exceptions.
''' </summary>
Public Class DeviceServer
    Public ReadOnly Device As New Device
    Public Log As Boolean = True
    Private Tcp As TcpListener, Https As TcpListener
    Private Certificate As X509Certificate2

    ''' <summary>
    ''' Port 0 takes a free port (see Port/HttpsPort). With no certificate, no HTTPS.
    ''' </summary>
    Public Sub New(ByVal port As Integer, Optional ByVal httpsPort As Integer = 0, Optional ByVal cert As X509Certificate2 = Nothing)
        Tcp = New TcpListener(IPAddress.Loopback, port)
        Certificate = cert
        If cert IsNot Nothing Then Https = New TcpListener(IPAddress.Loopback, httpsPort)
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return CType(Tcp.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public ReadOnly Property HttpsPort() As Integer
        Get
            Return If(Https Is Nothing, 0, CType(Https.LocalEndpoint, IPEndPoint).Port)
        End Get
    End Property

    Public Sub Start()
        Tcp.Start()
        StartThread(AddressOf AcceptTcp)
        If Https IsNot Nothing Then Https.Start() : StartThread(AddressOf AcceptHttps)
    End Sub

    Public Sub [Stop]()
        Tcp.Stop()
        If Https IsNot Nothing Then Https.Stop()
    End Sub

    Private Shared Sub StartThread(ByVal p As Threading.ParameterizedThreadStart, Optional ByVal o As Object = Nothing)
        Dim t As New Threading.Thread(p)
        t.IsBackground = True
        t.Start(o)
    End Sub

    Private Sub Print(ByVal s As String)
        If Log Then Console.WriteLine(s)
    End Sub

    Private Shared Function HexStr(ByVal b() As Byte, ByVal n As Integer) As String
        Return BitConverter.ToString(b, 0, n).Replace("-", " ")
    End Function

    Private Sub AcceptTcp(ByVal o As Object)
        Try
            Do
                StartThread(AddressOf ServeTcp, Tcp.AcceptTcpClient())
            Loop
        Catch ex As SocketException ' listener stopped
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ' Reads one request frame at a time and writes its reply in one send
    Private Sub ServeTcp(ByVal o As Object)
        Dim c As TcpClient = CType(o, TcpClient)
        Dim b(511) As Byte, n As Integer = 0, l As Integer, k As Integer
        c.NoDelay = True
        Print("TCP: connected " & c.Client.RemoteEndPoint.ToString())
        Try
            Dim s As NetworkStream = c.GetStream()
            Do
                k = s.Read(b, n, b.Length - n)
                If k = 0 Then Exit Do
                n += k
                Do
                    l = Device.FrameLength(b, n)
                    If l < 0 Then Print("RX: not a request, dropped " & HexStr(b, n)) : n = 0
                    If l <= 0 Or n < l Then Exit Do
                    Dim q(l - 1) As Byte
                    Array.Copy(b, q, l)
                    Array.Copy(b, l, b, 0, n - l) : n -= l
                    Dim r() As Byte = Reply(q, False)
                    If r IsNot Nothing Then s.Write(r, 0, r.Length)
                Loop
            Loop
        Catch ex As IO.IOException
        Catch ex As ObjectDisposedException
        End Try
        c.Close()
        Print("TCP: closed")
    End Sub

    Private Function Reply(ByVal q() As Byte, ByVal https As Boolean) As Byte()
        If Not Device.ChecksumOK(q) Then Print("RX: bad checksum, no reply " & HexStr(q, q.Length)) : Return Nothing
        Dim r() As Byte = Device.Answer(q, https)
        Print("RX: " & HexStr(q, q.Length) & "  TX: " & HexStr(r, r.Length))
        Return r
    End Function

    Private Sub AcceptHttps(ByVal o As Object)
        Try
            Do
                StartThread(AddressOf ServeHttps, Https.AcceptTcpClient())
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ' One GET per connection: the frame is the last '&' field of the query, Base64 as sent (not
    ' URL-escaped, so '+' stays '+')
    Private Sub ServeHttps(ByVal o As Object)
        Dim c As TcpClient = CType(o, TcpClient)
        Try
            Dim ssl As New Security.SslStream(c.GetStream(), False)
            ssl.AuthenticateAsServer(Certificate, False, System.Security.Authentication.SslProtocols.Tls12, False)
            Dim rd As New IO.StreamReader(ssl, Text.Encoding.ASCII)
            Dim line As String = rd.ReadLine(), h As String
            Do
                h = rd.ReadLine()
            Loop Until h Is Nothing OrElse h = ""
            Dim status As String = "400 Bad Request", body As String = ""
            Dim target() As String = If(line, "").Split(" "c)
            If target.Length >= 2 And target(0) = "GET" Then
                Dim f As String = Uri.UnescapeDataString(target(1).Substring(target(1).LastIndexOf("&"c) + 1))
                Try
                    Dim q() As Byte = Convert.FromBase64String(f)
                    If q.Length >= 3 AndAlso Device.FrameLength(q, q.Length) = q.Length Then
                        Dim r() As Byte = Reply(q, True)
                        If r IsNot Nothing Then status = "200 OK" : body = Convert.ToBase64String(r)
                    Else
                        Print("HTTPS: not a request frame " & line)
                    End If
                Catch ex As FormatException
                    Print("HTTPS: not Base64 " & line)
                End Try
            End If
            Dim a() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf & _
                "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
            ssl.Write(a, 0, a.Length)
            ssl.Flush()
            ssl.Close()
        Catch ex As Exception
            Print("HTTPS: " & ex.Message)
        End Try
        c.Close()
    End Sub
End Class

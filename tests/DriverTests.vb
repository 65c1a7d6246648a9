Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports NUnit.Framework
Imports DXPDriver

''' <summary>
''' The driver as the IDE drives it: settings through clsDriver, then Transmit / DXPPRead / ... and
''' DataAvailable, Ack, RxData. The interface is a scripted peer on 127.0.0.1.
''' </summary>
<TestFixture()> _
Public Class DriverTests
    ''' <summary>
    ''' The peer for the current test; Connect creates it and Disconnect stops it, so each test gets
    ''' a fresh listener and an empty reply queue.
    ''' </summary>
    Private P As Peer

    <OneTimeSetUp()> _
    Public Sub StartDriver()
        clsDriver.Initialize()
        ' AckErrorDescription is compared word for word in GetAck_NakStatuses, so the message
        ' language has to be fixed here.
        clsDriver.ChangeLanguage(1)                                  ' English
        ' Sets how long a request with no answer waits; NoAnswer_TimesOut waits this long for
        ' nothing.
        clsDriver.ComTimeout = 500
        clsDriver.InterfaceAddress = 0
    End Sub

    <TearDown()> _
    Public Sub Disconnect()
        clsDriver.RemoteIPEnabled = False
        ' P is still Nothing when a test fails before Connect; the check keeps TearDown from
        ' throwing a second error over the first.
        If P IsNot Nothing Then P.Stop()
        P = Nothing
    End Sub

    Private Sub Connect(ByVal Interf As String, Optional ByVal Https As Boolean = False)
        P = New Peer(Https)
        clsDriver.DFInterface = Interf
        clsDriver.RemoteIP = "127.0.0.1"
        ' The peer's listener was opened on port 0, so this is the free port the system chose for
        ' it.
        clsDriver.RemotePort = P.Port
        clsDriver.RemoteIPEnabled = True
    End Sub

    Private Shared Function B(ByVal ParamArray v() As Integer) As Byte()
        ' CByte throws OverflowException for any value outside 0..255, so a mistyped frame byte
        ' fails loudly.
        Return Array.ConvertAll(v, Function(x) CByte(x))
    End Function

    <Test()> _
    Public Sub DFRS_SendsDXPFrameAndReadsAnswer()
        Connect("DFRS")
        Assert.IsTrue(clsDriver.IPStatus)
        ' DXP checksum: 55+82+B0+05+00+01 = 18D, low byte 8D, one's complement 72, so all seven
        ' bytes sum to FF mod 256. The request below checks the same way: 55+82+30+05+33+33 = 172,
        ' giving 8D.
        P.Replies.Enqueue(B(&H55, &H82, &HB0, 5, 0, 1, &H72))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        ' The request is compared byte for byte, so the frame layout and checksum are both fixed
        ' by this line.
        Assert.AreEqual(B(&H55, &H82, &H30, 5, &H33, &H33, &H8D), P.Request())
        Assert.IsTrue(clsDriver.DataAvailable)
        Assert.IsFalse(clsDriver.Busy)
        Assert.IsTrue(clsDriver.Ack)
        Assert.AreEqual(&HB0, clsDriver.RxData(0))
        Assert.AreEqual(1, clsDriver.RxData(3))
        Assert.IsTrue(clsDriver.ComOnLine)
    End Sub

    <Test()> _
    Public Sub GetAck_NakStatuses()
        Connect("DFRS")
        ' The status in the sixth byte carries the NAK; D7+F0 = 1C7 and the complement of C7 is
        ' 38, so the frame itself is valid.
        P.Replies.Enqueue(B(&H55, &H82, 0, 0, 0, &HF0, &H38))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.IsFalse(clsDriver.Ack)
        StringAssert.EndsWith("5", clsDriver.AckErrorDescription)   ' module address of the request

        P.Replies.Enqueue(B(&H55, &H82, 0, 0, 0, &HA, &H1E))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.IsFalse(clsDriver.Ack)
        StringAssert.EndsWith("A !", clsDriver.AckErrorDescription)  ' unknown status in hex

        P.Replies.Enqueue(B(&H55, &H82, 0, 0, 0, &HFF, &H29))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.IsFalse(clsDriver.Ack)
        Assert.AreEqual("Transmission error.", clsDriver.AckErrorDescription)  ' message 7, no status

        P.Replies.Enqueue(B(&H55, &H82, &HB0, 5, 0, 1, &H71))        ' checksum off by one
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.IsFalse(clsDriver.Ack)
    End Sub

    <Test()> _
    Public Sub NoAnswer_TimesOut()
        Connect("DFRS")
        ' No reply is queued, so the peer answers with zero bytes and the driver runs into
        ' ComTimeout.
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.IsFalse(clsDriver.Busy)
        Assert.IsFalse(clsDriver.DataAvailable)
        Assert.IsFalse(clsDriver.ComOnLine)
    End Sub

    <Test()> _
    Public Sub DFCP_SendsDXPPAndFXPFrames()
        Connect("DFCP")
        ' DFCP frames carry 00, a command, then a payload length (4 here) before the data;
        ' 92+04+B0+05+01 = 14C and the complement of 4C is B3.
        P.Replies.Enqueue(B(0, &H92, 4, &HB0, 5, 0, 1, &HB3))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.AreEqual(B(0, &H92, 4, &H30, 5, &H33, &H33, &HCE), P.Request())
        Assert.IsTrue(clsDriver.Ack)
        Assert.AreEqual(&HB0, clsDriver.RxData(0))

        P.Replies.Enqueue(B(0, &H92, 4, 0, 0, 0, &HF0, &H79))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        P.Request()
        Assert.IsFalse(clsDriver.Ack)

        clsDriver.DXPPRead(0, &HF00, 14)
        ' The address F00 goes out high byte first as 0F 00, followed by the length 0E (14).
        Assert.AreEqual(B(0, &H98, 4, 0, &HF, 0, &HE, &H46), P.Request())

        clsDriver.FXPSetVirtual(0, 20, 1)                            ' FXP frame, 2-byte checksum
        ' The FXP checksum is 16-bit: 78+03+14+01 = 90, and FFFF-90 = FF6F, sent high byte first.
        Assert.AreEqual(B(0, &H78, 3, 0, &H14, 1, &HFF, &H6F), P.Request())
    End Sub

    <Test()> _
    Public Sub Whois_KeepsTheDataOffsetOfDFCP()
        Connect("DFCP")
        P.Replies.Enqueue(B(&H55, &H80, &H7F, 1, 0, 0, &HAA))
        ' The WHOIS exchange uses DXP framing even on DFCP; the next Transmit shows the data
        ' offset still fits the DFCP reply.
        clsDriver.DXPWhois()
        Assert.AreEqual(B(&H55, &H80, 0, 0, 0, 0, &H2A), P.Request())
        Assert.IsTrue(clsDriver.Ack)
        P.Replies.Enqueue(B(0, &H92, 4, &HB0, 5, 0, 1, &HB3))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.AreEqual(&HB0, clsDriver.RxData(0))
    End Sub

    <Test()> _
    Public Sub DFH_SendsFXPOverHttps()
        Connect("DFH", True)
        ' The FXP payload 82 B0 05 00 01 is a DXP answer with length 05; FFFF-(41+05+82+B0+05+01)
        ' = FE81.
        P.Replies.Enqueue(B(0, &H41, 5, &H82, &HB0, 5, 0, 1, &HFE, &H81))
        clsDriver.Transmit(&H30, 5, &H33, &H33)
        Assert.AreEqual(B(0, &H41, 5, &H82, &H30, 5, &H33, &H33, &HFE, &H9C), P.Request())
        Assert.IsTrue(clsDriver.Ack)                                 ' FXP answer reframed as DXP
        Assert.AreEqual(&HB0, clsDriver.RxData(0))
        Assert.AreEqual(1, clsDriver.RxData(3))
        Assert.IsTrue(clsDriver.IPStatus)
    End Sub
End Class

''' <summary>
''' Scripted interface for the tests on 127.0.0.1: records each frame the driver sends and answers
''' it with the next queued reply (none queued: no answer). With Https it answers as the DFH/WEBCON
''' link expects: the frame is the last query field in Base64, the reply body is Base64.
''' </summary>
Friend Class Peer
    Public Port As Integer
    ''' <summary>
    ''' The test thread fills this queue and the accept thread drains it, so it is a concurrent
    ''' queue.
    ''' </summary>
    Public Replies As New Concurrent.ConcurrentQueue(Of Byte())
    Private Requests As New Concurrent.BlockingCollection(Of Byte())
    Private L As TcpListener
    Private Cert As X509Certificate2

    Public Sub New(ByVal Https As Boolean)
        If Https Then Cert = TestCertificate()
        L = New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Port = CType(L.LocalEndpoint, IPEndPoint).Port
        Dim t As New Threading.Thread(AddressOf Run)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Function Request() As Byte()
        Dim r() As Byte = Nothing
        ' Waits up to 2000 ms and returns Nothing if the driver sent no frame by then.
        Requests.TryTake(r, 2000)
        Return r
    End Function

    Public Sub [Stop]()
        ' Stopping the listener makes AcceptTcpClient throw, which ends Run through its empty
        ' Catch.
        L.Stop()
    End Sub

    Private Function NextReply() As Byte()
        Dim r() As Byte = Nothing
        If Replies.TryDequeue(r) Then Return r
        ' An empty reply sends nothing back and leaves the driver to time out.
        Return New Byte() {}
    End Function

    Private Sub Run()
        Try
            Do
                Dim c As TcpClient = L.AcceptTcpClient()
                ' Clients are served one after another on this thread. A missing certificate means
                ' plain TCP.
                If Cert Is Nothing Then Serve(c) Else ServeHttps(c)
            Loop
        Catch
        End Try
    End Sub

    Private Sub Serve(ByVal c As TcpClient)
        Dim s As NetworkStream = c.GetStream()
        Dim b(299) As Byte
        Dim n As Integer
        Do
            ' Each Read is taken as one whole frame of at most 300 bytes. A return of 0 means the
            ' driver closed the connection.
            n = s.Read(b, 0, b.Length)
            If n <= 0 Then Exit Do
            Dim f(n - 1) As Byte
            Array.Copy(b, f, n)
            Requests.Add(f)
            Dim r() As Byte = NextReply()
            s.Write(r, 0, r.Length)
        Loop
        c.Close()
    End Sub

    Private Sub ServeHttps(ByVal c As TcpClient)
        Using ssl As New SslStream(c.GetStream())
            ssl.AuthenticateAsServer(Cert)
            Dim rd As New IO.StreamReader(ssl)
            ' The second space-separated field of the request line is the target that holds the
            ' query.
            Dim q As String = rd.ReadLine().Split(" "c)(1)               ' GET /?pw&io&frame HTTP/1.1
            ' In VB, Nothing compares equal to "", so the loop also stops at end of stream.
            Do While rd.ReadLine() <> ""
            Loop
            ' The frame is the Base64 text after the last "&".
            Requests.Add(Convert.FromBase64String(q.Substring(q.LastIndexOf("&") + 1)))
            Dim body As String = Convert.ToBase64String(NextReply())
            ' Base64 is plain ASCII, so the character count of body equals its byte count in
            ' Content-Length. Connection: close limits each connection to a single request.
            Dim h() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
            ssl.Write(h)
            ssl.Flush()
        End Using
        c.Close()
    End Sub
End Class

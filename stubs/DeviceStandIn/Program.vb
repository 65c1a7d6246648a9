' Stand-in for the bus interface device: console start. DeviceStandIn.exe [port [httpsport [cert.pfx]]]
' (defaults 1001, 1443, standin.pfx; HTTPS only if the certificate file exists). Lines typed on the
' console change the bus state (see Device.Command).
Imports System.Security.Cryptography.X509Certificates

Module Program
    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(Val(args(0))), 1001)
        Dim httpsPort As Integer = If(args.Length > 1, CInt(Val(args(1))), 1443)
        Dim file As String = If(args.Length > 2, args(2), "standin.pfx")
        Dim cert As X509Certificate2 = Nothing
        If IO.File.Exists(file) Then cert = New X509Certificate2(file, "") Else Console.WriteLine("no certificate " & file & ": HTTPS off")
        Dim server As New DeviceServer(port, httpsPort, cert)
        server.Start()
        Console.WriteLine("bus interface stand-in on 127.0.0.1:" & server.Port & If(cert Is Nothing, "", ", HTTPS on 127.0.0.1:" & server.HttpsPort))
        Console.WriteLine(server.Device.Command("help"))
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Console.WriteLine(server.Device.Command(line))
            line = Console.ReadLine()
        Loop
        ' Console input closed: keep serving
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

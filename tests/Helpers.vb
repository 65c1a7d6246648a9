Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports Ide

''' <summary>
''' What the fixtures share: a form's private handlers and fields reached by name, a blank map
''' element record, the open message box, and the certificate of the HTTPS peers.
''' </summary>
Friend Module Helpers
    Friend Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private Cert As X509Certificate2

    ''' <summary>Calls method name of o, a private handler too.</summary>
    Friend Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, NP).Invoke(o, args)
    End Function

    ''' <summary>Calls the shared method name of t (a module).</summary>
    Friend Function RunShared(ByVal t As Type, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return t.GetMethod(name, NP).Invoke(Nothing, args)
    End Function

    Friend Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, NP).GetValue(o)
    End Function

    Friend Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, NP).SetValue(o, value)
    End Sub

    ''' <summary>The message box open (Mono's MessageBoxForm), its text in text; Nothing if none.</summary>
    Friend Function OpenMessageBox(Optional ByRef text As String = Nothing) As Form
        For Each m As Form In Application.OpenForms
            If m.GetType().Name = "MessageBoxForm" Then
                text = CStr(m.GetType().GetField("msgbox_text", NP).GetValue(m))
                Return m
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>A map element record with its fixed-length fields, as frmIconCfg starts one.</summary>
    Friend Function Blank() As modPublic.t_ANIMATION
        Dim a As New modPublic.t_ANIMATION
        a.TextFontName = New Byte(31) {} : a.Description1 = New Byte(31) {} : a.Description2 = New Byte(31) {}
        a.IconOffName = New Byte(31) {} : a.IconOnName = New Byte(31) {} : a.IconAltName = New Byte(31) {}
        a.IconOffText = New Byte(31) {} : a.IconOnText = New Byte(31) {} : a.IconAltText = New Byte(31) {}
        a.RFU = New Byte(111) {}
        Return a
    End Function

    ''' <summary>
    ''' A self-signed certificate for 127.0.0.1, made once per run with openssl as the README makes
    ''' the device stand-in's (Mono reads only the older PKCS#12 ciphers).
    ''' </summary>
    Friend Function TestCertificate() As X509Certificate2
        If Cert IsNot Nothing Then Return Cert
        Dim d As String = Path.Combine(Path.GetTempPath(), "testcert" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Try
            For Each a As String In {"req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=127.0.0.1",
                                     "pkcs12 -export -in c.pem -inkey k.pem -out c.pfx -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1"}
                Dim p As Process = Process.Start(New ProcessStartInfo("openssl", a) With {.UseShellExecute = False, .WorkingDirectory = d, .RedirectStandardError = True})
                p.StandardError.ReadToEnd()
                p.WaitForExit()
            Next
            Cert = New X509Certificate2(File.ReadAllBytes(Path.Combine(d, "c.pfx")), "", X509KeyStorageFlags.Exportable)
        Finally
            Directory.Delete(d, True)
        End Try
        Return Cert
    End Function
End Module

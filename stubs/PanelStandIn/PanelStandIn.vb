' Stand-in for the DFTouch2 touch panel as the IDE reaches it over its USB virtual serial port
' (frmDFTouchProgram, frmDFTouchDebug, frmDFTouchFW). No panel can be had here, so this program
' sits on one end of a pseudo-terminal pair made by socat and answers the panel's script commands.
' It keeps the panel's memory as folders under the folder given on its command line: NAND, NANDMNU
' and NANDLIB (the flash areas) and SDHC (the SD card), so what is written is listed and read back.
'   socat pty,raw,echo=0,link=/tmp/dft-panel pty,raw,echo=0,link=/tmp/dft-ide &
'   mono PanelStandIn.exe /tmp/dft-panel <folder>
Imports System.Globalization
Imports System.Text

Public Module Program
    Public Sub Main(ByVal args() As String)
        If args.Length < 2 Then
            Console.WriteLine("usage: PanelStandIn <device> <folder>")
            Return
        End If
        Console.WriteLine("DFTouch2 panel stand-in on " & args(0) & ", memory in " & args(1))
        Dim p As New TouchPanel(args(0), args(1))
        p.Run()
    End Sub
End Module

Public Class TouchPanel
    ''' <summary>The flash areas, in the order of the listing's third field.</summary>
    Public Shared ReadOnly Areas() As String = {"NAND", "NANDMNU", "NANDLIB"}
    ''' <summary>What VERS_IAPP and SWVERSION read: "v" + version, ended by a CR.</summary>
    Public Version As String = "v2.05"
    ''' <summary>What FwVersion reads: panel ID &amp;H6F in the high byte, firmware 1.2 in the low.</summary>
    Public FwVersion As Integer = &H6F12

    Private ReadOnly Device As String
    Private ReadOnly Folder As String
    Private ReadOnly Latin As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly Vars As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Line As New List(Of Byte)
    Private Input As FileStream
    Private Output As FileStream
    ' The file being received by LOAD(<area>,"EXT/<name>?size=...").
    Private RawData As List(Of Byte)
    Private RawLen As Integer
    Private RawPath As String
    Private RawTime As Date
    Private RawCheck As Boolean
    Private RawAck As Boolean
    ' The SD file opened by FILE("OPEN",...).
    Private SDFile As FileStream

    Public Sub New(ByVal Device As String, ByVal Folder As String)
        Me.Device = Device
        Me.Folder = Path.GetFullPath(Folder)
        For Each a As String In Areas
            Directory.CreateDirectory(Path.Combine(Me.Folder, a))
        Next
        Directory.CreateDirectory(Path.Combine(Me.Folder, "SDHC"))
    End Sub

    ''' <summary>Runs the panel on a background thread (for a test that holds it in-process).</summary>
    Public Sub Start()
        Dim t As New Threading.Thread(AddressOf Run)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>Reads the port until it fails (socat gone) and answers each command.</summary>
    Public Sub Run()
        Dim Buf(4095) As Byte
        Dim n As Integer
        Input = New FileStream(Device, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Output = New FileStream(Device, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Do
            Try
                n = Input.Read(Buf, 0, Buf.Length)
            Catch
                n = 0
            End Try
            If n <= 0 Then Exit Do
            For i As Integer = 0 To n - 1
                Take(Buf(i))
            Next
        Loop
        Input.Close()
        Output.Close()
    End Sub

    ' Command lines end with CR or LF (empty lines are skipped); after a file LOAD the next bytes
    ' are the file's data and checksum.
    Private Sub Take(ByVal b As Byte)
        If RawData IsNot Nothing Then
            RawData.Add(b)
            If RawData.Count = RawLen Then EndWrite()
        ElseIf b = 13 Or b = 10 Then
            If Line.Count = 0 Then Return
            Dim s As String = Latin.GetString(Line.ToArray)
            Line.Clear()
            For Each st As String In Statements(s)
                Try
                    Execute(st)
                Catch ex As Exception
                    Console.WriteLine("  error: " & ex.Message)
                End Try
            Next
        Else
            Line.Add(b)
        End If
    End Sub

    Private Sub Execute(ByVal st As String)
        Dim p As Integer = st.IndexOf("("c)
        If p < 0 Then Return
        Dim Name As String = st.Substring(0, p).Trim.ToUpper
        Dim Arg As List(Of String) = Args(st, p)
        Console.WriteLine(st)
        Select Case Name
            Case "LOAD"
                If Arg.Count < 2 Then Return
                If Arg(0).ToUpper = "USB" Then
                    Send(Value(Arg(1)))
                ElseIf Arg(0).ToUpper = "EXT" And Arg(1).ToUpper = "NAND" Then
                    Send(Listing())
                ElseIf Array.IndexOf(Areas, Arg(0).ToUpper) >= 0 And Unquote(Arg(1)).StartsWith("EXT/") Then
                    BeginWrite(Arg(0).ToUpper, Unquote(Arg(1)))
                Else
                    Vars(Arg(0)) = Value(Arg(1))
                End If
            Case "FILE"
                Select Case Unquote(Arg(0)).ToUpper
                    Case "DELETE"
                        Dim f As String = Place(Arg(2))
                        If File.Exists(f) Then File.Delete(f)
                    Case "COPY"
                        Dim Dst As String = Place(Arg(2))
                        Directory.CreateDirectory(Path.GetDirectoryName(Dst))
                        File.Copy(Place(Arg(3)), Dst, True)
                    Case "OPEN"
                        If SDFile IsNot Nothing Then SDFile.Close()
                        SDFile = File.OpenRead(Place(Arg(3)))
                    Case "READ"
                        Dim Blk(CInt(Arg(4)) - 1) As Byte
                        Array.Resize(Blk, SDFile.Read(Blk, 0, Blk.Length))
                        Vars(Arg(5)) = Blk
                    Case "CLOSE"
                        If SDFile IsNot Nothing Then SDFile.Close()
                        SDFile = Nothing
                End Select
            Case "CALC"
                If Arg.Count >= 4 AndAlso Unquote(Arg(3)).ToUpper = "DIR" Then
                    Vars(Arg(0)) = Latin.GetBytes(DirText(Place(Arg(1))))
                ElseIf Arg.Count >= 3 AndAlso Unquote(Arg(2)).ToUpper = "FREAD" Then
                    Vars(Arg(0)) = File.ReadAllBytes(Place(Arg(1)))
                End If
            Case "RESET"
                Select Case Arg(0).ToUpper
                    Case "NAND", "NANDMNU", "NANDLIB"
                        For Each a As String In Areas
                            If Arg(0).ToUpper = "NAND" Or Arg(0).ToUpper = a Then
                                For Each f As String In Directory.GetFiles(Path.Combine(Folder, a))
                                    File.Delete(f)
                                Next
                            End If
                        Next
                    Case "SYSTEM"
                        Vars.Clear()
                        If SDFile IsNot Nothing Then SDFile.Close()
                        SDFile = Nothing
                End Select
        End Select
        ' Anything else (AS1, TIMERn, RUN, WAIT, SETUP calibrate, RESET EEPROM/SDHC) is taken
        ' without a reply.
    End Sub

    ''' <summary>One line per stored file, File:name,size,area,YYYY:MM:DD:hh:mm:ss, CR between,
    ''' then END CR LF; "No files" when the memory is empty.</summary>
    Private Function Listing() As Byte()
        Dim Lines As New List(Of String)
        For n As Integer = 0 To Areas.Length - 1
            For Each f As String In Directory.GetFiles(Path.Combine(Folder, Areas(n)))
                Dim fi As New FileInfo(f)
                Lines.Add("File:" & fi.Name & "," & fi.Length & "," & n & "," & fi.LastWriteTime.ToString("yyyy:MM:dd:HH:mm:ss", CultureInfo.InvariantCulture))
            Next
        Next
        If Lines.Count = 0 Then Return Latin.GetBytes("No files" & vbCr)
        Return Latin.GetBytes(String.Join(vbCr, Lines.ToArray) & vbCr & "END" & vbCrLf)
    End Function

    ''' <summary>count,name1,...,nameN of a directory; sub-directories end with "/".</summary>
    Private Function DirText(ByVal d As String) As String
        Dim Names As New List(Of String)
        If Directory.Exists(d) Then
            For Each s As String In Directory.GetDirectories(d)
                Names.Add(Path.GetFileName(s) & "/")
            Next
            For Each s As String In Directory.GetFiles(d)
                Names.Add(Path.GetFileName(s))
            Next
        End If
        Names.Insert(0, CStr(Names.Count))
        Return String.Join(",", Names.ToArray)
    End Function

    Private Sub BeginWrite(ByVal Area As String, ByVal Spec As String)
        Dim q As Integer = Spec.IndexOf("?"c)
        Dim Opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each kv As String In Spec.Substring(q + 1).Split("&"c)
            Dim e As Integer = kv.IndexOf("="c)
            If e > 0 Then Opt(kv.Substring(0, e)) = kv.Substring(e + 1)
        Next
        RawCheck = Opt.ContainsKey("usechecksum") AndAlso Opt("usechecksum") = "1"
        RawAck = Opt.ContainsKey("useack") AndAlso Opt("useack") = "1"
        RawLen = CInt(Opt("size")) + If(RawCheck, 2, 0)
        RawTime = Date.Now
        If Opt.ContainsKey("timedate") Then RawTime = Date.ParseExact(Opt("timedate"), "yyyy:MM:dd:HH:mm:ss", CultureInfo.InvariantCulture)
        RawPath = Path.Combine(Path.Combine(Folder, Area), Path.GetFileName(Spec.Substring(4, q - 4)))
        RawData = New List(Of Byte)(RawLen)
        If RawLen = 0 Then EndWrite()
    End Sub

    ''' <summary>Keeps the received file when its checksum (16-bit byte sum, high byte first)
    ''' matches, replacing a copy of the same name in any area, and acknowledges.</summary>
    Private Sub EndWrite()
        Dim Data() As Byte = RawData.ToArray
        Dim n As Integer = Data.Length - If(RawCheck, 2, 0)
        Dim Ok As Boolean = True
        RawData = Nothing
        If RawCheck Then
            Dim Ck As Integer = 0
            For i As Integer = 0 To n - 1
                Ck += Data(i)
            Next
            Ok = (Ck And &HFFFF) = Data(n) * 256 + Data(n + 1)
        End If
        If Ok Then
            For Each a As String In Areas
                Dim Old As String = Path.Combine(Path.Combine(Folder, a), Path.GetFileName(RawPath))
                If File.Exists(Old) Then File.Delete(Old)
            Next
            Array.Resize(Data, n)
            File.WriteAllBytes(RawPath, Data)
            File.SetLastWriteTime(RawPath, RawTime)
        End If
        Console.WriteLine("  " & Path.GetFileName(RawPath) & ": " & n & " bytes, " & If(Ok, "kept", "checksum error"))
        If RawAck Then Send(Latin.GetBytes(If(Ok, "OK", "ERR") & vbCr))
    End Sub

    ''' <summary>A quoted literal, a variable, a panel value, a VAR declared in a stored script
    ''' (VAR(name,initial,type)), or else the text itself (as in LOAD(TIMER0,0)).</summary>
    Private Function Value(ByVal x As String) As Byte()
        Dim s As String = x.Trim
        If s.StartsWith("""") Then Return Latin.GetBytes(Unquote(s))
        If Vars.ContainsKey(s) Then Return Vars(s)
        Select Case s.ToUpper
            Case "VERS_IAPP", "SWVERSION"
                Return Latin.GetBytes(Version & vbCr)
            Case "FWVERSION"
                Return Latin.GetBytes(CStr(FwVersion))
        End Select
        For Each a As String In Areas
            For Each f As String In Directory.GetFiles(Path.Combine(Folder, a), "*.mnu")
                Dim t As String = File.ReadAllText(f, Latin)
                Dim i As Integer = t.IndexOf("VAR(" & s & ",", StringComparison.OrdinalIgnoreCase)
                If i >= 0 Then
                    t = t.Substring(i + 5 + s.Length)
                    Return Latin.GetBytes(Unquote(t.Substring(0, t.IndexOf(","c))))
                End If
            Next
        Next
        Return Latin.GetBytes(s)
    End Function

    ''' <summary>"NAND/x" is x in whichever flash area holds it; "SDHC/a/b" is a path on the card.</summary>
    Private Function Place(ByVal p As String) As String
        p = Unquote(p)
        Dim i As Integer = p.IndexOf("/"c)
        Dim Area As String = p.Substring(0, i).ToUpper
        Dim Rest As String = p.Substring(i + 1).Replace("/"c, Path.DirectorySeparatorChar)
        If Area = "NAND" Then
            For Each a As String In Areas
                If File.Exists(Path.Combine(Path.Combine(Folder, a), Rest)) Then Return Path.Combine(Path.Combine(Folder, a), Rest)
            Next
        End If
        Return Path.Combine(Path.Combine(Folder, Area), Rest)
    End Function

    Private Sub Send(ByVal b() As Byte)
        Output.Write(b, 0, b.Length)
        Output.Flush()
    End Sub

    ''' <summary>Splits a line at the semicolons outside quotes and braces.</summary>
    Private Shared Function Statements(ByVal s As String) As List(Of String)
        Dim r As New List(Of String)
        Dim Quote As Boolean = False
        Dim Depth As Integer = 0
        Dim St As Integer = 0
        For i As Integer = 0 To s.Length - 1
            Select Case s(i)
                Case """"c : Quote = Not Quote
                Case "{"c : If Not Quote Then Depth += 1
                Case "}"c : If Not Quote Then Depth -= 1
                Case ";"c
                    If Not Quote And Depth = 0 Then
                        r.Add(s.Substring(St, i - St).Trim)
                        St = i + 1
                    End If
            End Select
        Next
        If s.Substring(St).Trim <> "" Then r.Add(s.Substring(St).Trim)
        Return r
    End Function

    ''' <summary>The comma-separated arguments between the parenthesis at p and its match.</summary>
    Private Shared Function Args(ByVal s As String, ByVal p As Integer) As List(Of String)
        Dim r As New List(Of String)
        Dim Quote As Boolean = False
        Dim Depth As Integer = 0
        Dim St As Integer = p + 1
        For i As Integer = p + 1 To s.Length - 1
            Dim c As Char = s(i)
            If c = """"c Then Quote = Not Quote
            If Quote Then Continue For
            If c = "("c Then Depth += 1
            If (c = ","c And Depth = 0) Or (c = ")"c And Depth = 0) Then
                r.Add(s.Substring(St, i - St).Trim)
                St = i + 1
                If c = ")"c Then Exit For
            ElseIf c = ")"c Then
                Depth -= 1
            End If
        Next
        Return r
    End Function

    Private Shared Function Unquote(ByVal s As String) As String
        s = s.Trim
        If s.Length >= 2 AndAlso s.StartsWith("""") AndAlso s.EndsWith("""") Then Return s.Substring(1, s.Length - 2)
        Return s
    End Function
End Class

' Stand-in for the bus interface device (DFRS, DFCP, ... on TCP; DFH and WEBCON on HTTPS), which
' cannot be had here. It keeps the state of the field bus behind the interface: a point table of
' input, output, clock and DFCC modules, and a memory image per interface address (memory words,
' registers, virtual points, the clock block at &HF00). Answer turns one request frame of the
' driver into the reply frame the device gives; Command applies one console line.
Public Class Device
    Public Inputs(255) As Integer, Outputs(255) As Integer
    Public HasInput(255) As Boolean, HasOutput(255) As Boolean
    ' Output kind for SETOUT (&H10): "nibble" (default), "word" or "byte"
    Public OutKind(255) As String
    Public HasClock(4) As Boolean, ClockOffset(4) As TimeSpan
    Public HasDFCC(9) As Boolean, DFCC(9, 6) As Integer
    ' Channel values written by SETOUT with DataH <> 0 (dimmer and colour channels)
    Public Channels As New Dictionary(Of Integer, Byte)
    ' Memory bytes of every interface address, key = address * &H1000000 + memory address
    Private Memory As New Dictionary(Of Long, Byte)
    Public ID As Byte = &H7F, Version As Byte = 1, SlaveAddress As Byte = 0

    ''' <summary>
    ''' Length of the request frame starting in b (n bytes so far): 0 = not known yet, -1 = not a
    ''' request frame.
    ''' </summary>
    Public Shared Function FrameLength(ByVal b() As Byte, ByVal n As Integer) As Integer
        If n < 2 Then Return 0
        If b(0) = &H55 And b(1) >= &H80 And b(1) <= &H85 Then Return 7
        If n < 3 Then Return 0
        Dim ln As Integer = If(b(2) = 0, 256, b(2))
        Select Case b(1)
            Case &H91, &H92, &H94, &H95, &H98, &H99, &H9F : Return ln + 4
            Case &H40, &H41, &H78, &H7E, &H7F : Return ln + 5
        End Select
        Return -1
    End Function

    Private Shared Function IsFXP(ByVal code As Byte) As Boolean
        Return code = &H40 Or code = &H41 Or code = &H78 Or code = &H7E Or code = &H7F
    End Function

    ''' <summary>
    ''' The checksum of a whole request: FXP frames end with the 2-byte inverted sum, high byte
    ''' first; DXP and DXPP frames sum to &amp;HFF in the low byte.
    ''' </summary>
    Public Shared Function ChecksumOK(ByVal q() As Byte) As Boolean
        Dim s As Integer = 0, i As Integer
        If IsFXP(q(1)) Then
            For i = 0 To q.Length - 3 : s += q(i) : Next
            Return ((s Xor &HFFFF) And &HFFFF) = q(q.Length - 2) * 256 + q(q.Length - 1)
        End If
        For i = 0 To q.Length - 1 : s += q(i) : Next
        Return (s And &HFF) = &HFF
    End Function

    ''' <summary>
    ''' The reply frame to request q (complete, checksum checked), Nothing when the device gives
    ''' none. Over HTTPS FXP replies carry the 2-byte FXP checksum; on the socket every reply
    ''' carries the 1-byte DXP checksum, as the driver checks them.
    ''' </summary>
    Public Function Answer(ByVal q() As Byte, ByVal https As Boolean) As Byte()
        Dim r As New List(Of Byte)
        SyncLock Me
            Select Case q(1)
                Case &H80 To &H85
                    r.Add(&H55) : r.AddRange(Dxp(q(1), q(2), q(3), q(4), q(5)))
                Case &H91, &H92, &H94
                    r.AddRange({q(0), q(1), 4}) : r.AddRange(Dxp(q(1) - &H10, q(3), q(4), q(5), q(6)).Skip(1))
                Case &H9F : r.AddRange({q(0), q(1), 2, &HAA, &H55})
                Case &H95 : r.AddRange({q(0), q(1), 4, q(3), q(4), q(5), q(6)})
                Case &H98, &H7F
                    Dim n As Integer = If(q(6) = 0, 256, q(6))
                    r.AddRange({q(0), q(1), q(6)})
                    r.AddRange(Read(If(q(1) = &H98, q(0), 0), Addr(q), n))
                Case &H99, &H7E
                    Dim d(If(q(6) = 0, 256, q(6)) - 1) As Byte
                    Array.Copy(q, 7, d, 0, d.Length)
                    Write(If(q(1) = &H99, q(0), 0), Addr(q), d)
                    r.AddRange({q(0), q(1), 4, q(3), q(4), q(5), q(6)})
                Case &H78
                    SetVirtual(q(0), q(3) * 256 + q(4), q(5))
                    r.AddRange({q(0), q(1), 3, q(3), q(4), q(5)})
                Case &H40 : r.AddRange({q(0), q(1), 1, q(3)})
                Case &H41
                    r.AddRange({q(0), q(1), 5}) : r.AddRange(Dxp(q(3), q(4), q(5), q(6), q(7)))
            End Select
        End SyncLock
        Dim s As Integer = 0
        For Each b As Byte In r : s += b : Next
        If https And IsFXP(q(1)) Then
            r.Add(CByte(((s Xor &HFFFF) \ 256) And &HFF)) : r.Add(CByte((s Xor &HFFFF) And &HFF))
        Else
            r.Add(CByte((s And &HFF) Xor &HFF))
        End If
        Return r.ToArray()
    End Function

    Private Shared Function Addr(ByVal q() As Byte) As Integer
        Return q(3) * &H10000 + q(4) * &H100 + q(5)
    End Function

    ' One DXP command (code and four bytes) → code and four reply bytes
    Private Function Dxp(ByVal code As Byte, ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte) As Byte()
        Select Case code
            Case &H80 : Return {code, ID, Version, SlaveAddress, 0}
            Case &H82 : Return {code}.Concat(Bus(c, a, dh, dl)).ToArray()
            Case &H81 : Bus(c, a, dh, dl)
        End Select
        Return {code, c, a, dh, dl}
    End Function

    ''' <summary>
    ''' One bus frame to a module, answered with the ack code (code + &amp;H80), the address and a
    ''' 16-bit value; a module that is not on the bus leaves 00 00 00 F0.
    ''' </summary>
    Public Function Bus(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte) As Byte()
        Dim v As Integer = -1, k As Integer
        Select Case c
            Case &H30 : If HasInput(a) Then v = Inputs(a)
            Case &H31 : If HasOutput(a) Then v = Outputs(a)
            Case &H10, &H12, &H13
                If HasOutput(a) Then SetOut(c, a, dh, dl) : v = Outputs(a) : c = &H31
            Case &H6A, &H68
                k = (a - &H33) \ 16 + 1
                If a >= &H33 And (a - &H33) Mod 16 = 0 And k <= 4 AndAlso HasClock(k) Then
                    v = If(c = &H6A, MinuteOfTheWeek(ClockNow(k)), DayOfTheCentury(ClockNow(k)))
                End If
            Case &H33
                k = (a - &H53) \ 16 + 1
                If a >= &H53 And (a - &H53) Mod 16 = 0 And k <= 9 And dh <= 6 AndAlso HasDFCC(k) Then v = DFCC(k, dh)
        End Select
        If v < 0 Then Return {0, 0, 0, &HF0}
        Return {CByte(c Or &H80), a, CByte((v \ 256) And &HFF), CByte(v And &HFF)}
    End Function

    Private Sub SetOut(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        Dim o As Integer = Outputs(a), en As Integer
        Select Case c
            Case &H12 : o = (o And &HFF00) Or (o And &HFF And Not dh) Or (dl And dh)
            Case &H13 : o = (o And &HFF) Or (((o \ 256) And Not dh) Or (dl And dh)) * 256
            Case Else
                Select Case OutKind(a)
                    Case "word" : o = dh * 256 + dl
                    Case "byte" : o = dl
                    Case Else
                        ' high nibble of DataL enables the low-nibble bits it writes
                        If dh = 0 Then
                            en = dl \ 16
                            o = (o And Not en) Or (dl And en)
                        Else
                            Channels(a * 256 + dh) = dl
                        End If
                End Select
        End Select
        Outputs(a) = o And &HFFFF
    End Sub

    Public Function ClockNow(ByVal k As Integer) As DateTime
        Return DateTime.Now + ClockOffset(k)
    End Function

    ' Weekday 0 = Monday
    Private Shared Function MinuteOfTheWeek(ByVal t As DateTime) As Integer
        Return ((t.DayOfWeek + 6) Mod 7) * 1440 + t.Hour * 60 + t.Minute
    End Function

    Private Shared Function DayOfTheCentury(ByVal t As DateTime) As Integer
        Return 1 + (t.Year Mod 100) * 372 + (t.Month - 1) * 31 + (t.Day - 1)
    End Function

    Private Shared Function BCD(ByVal v As Integer) As Byte
        Return CByte((v \ 10) * 16 + v Mod 10)
    End Function

    Private Shared Function FromBCD(ByVal b As Byte) As Integer
        Return (b \ 16) * 10 + (b Mod 16)
    End Function

    ''' <summary>
    ''' n bytes of memory at m of interface address a. The clock block (&amp;HF00, 7 big-endian
    ''' BCD words HH MM SS DW DD MN YY) is filled from the unit-1 clock first.
    ''' </summary>
    Public Function Read(ByVal a As Integer, ByVal m As Integer, ByVal n As Integer) As Byte()
        Dim d(n - 1) As Byte, i As Integer, b As Byte
        If m < &HF0E And m + n > &HF00 Then
            Dim t As DateTime = ClockNow(1)
            Dim f() As Integer = {t.Hour, t.Minute, t.Second, (t.DayOfWeek + 6) Mod 7 + 1, t.Day, t.Month, t.Year Mod 100}
            For i = 0 To 6
                Memory(a * &H1000000L + &HF00 + 2 * i) = 0
                Memory(a * &H1000000L + &HF01 + 2 * i) = BCD(f(i))
            Next
        End If
        For i = 0 To n - 1
            If Memory.TryGetValue(a * &H1000000L + ((m + i) And &HFFFFFF), b) Then d(i) = b
        Next
        Return d
    End Function

    ''' <summary>
    ''' Writes d at m of interface address a; a write into the clock block sets the clock.
    ''' </summary>
    Public Sub Write(ByVal a As Integer, ByVal m As Integer, ByVal d() As Byte)
        Dim i As Integer
        If m < &HF0E And m + d.Length > &HF00 Then Read(a, &HF00, 14)
        For i = 0 To d.Length - 1
            Memory(a * &H1000000L + ((m + i) And &HFFFFFF)) = d(i)
        Next
        If m < &HF0E And m + d.Length > &HF00 Then
            Dim c() As Byte = Read2(a)
            Try
                Dim t As New DateTime(2000 + FromBCD(c(6)), FromBCD(c(5)), FromBCD(c(4)), FromBCD(c(0)), FromBCD(c(1)), FromBCD(c(2)))
                ClockOffset(1) = t - DateTime.Now
            Catch ex As ArgumentOutOfRangeException
                Console.WriteLine("clock: invalid date/time written")
            End Try
        End If
    End Sub

    ' The low bytes of the 7 clock words as stored
    Private Function Read2(ByVal a As Integer) As Byte()
        Dim c(6) As Byte, i As Integer
        For i = 0 To 6 : c(i) = Memory(a * &H1000000L + &HF01 + 2 * i) : Next
        Return c
    End Function

    ''' <summary>
    ''' Virtual point n (1-based) is bit (n-1) mod 16 of the big-endian word (n-1)\16+1 at &amp;H900.
    ''' </summary>
    Public Sub SetVirtual(ByVal a As Integer, ByVal n As Integer, ByVal v As Byte)
        Dim w As Integer = &H900 + 2 * ((n - 1) \ 16 + 1), bit As Integer = (n - 1) Mod 16
        Dim d() As Byte = Read(a, w, 2)
        Dim x As Integer = d(0) * 256 + d(1)
        If v <> 0 Then x = x Or (1 << bit) Else x = x And Not (1 << bit)
        Write(a, w, {CByte(x \ 256), CByte(x And &HFF)})
    End Sub

    ''' <summary>
    ''' One console line: in/out a word, add|del in|out|clock|dfcc n [kind], cc k f word,
    ''' mem a m [word], dump. Returns the text to show.
    ''' </summary>
    Public Function Command(ByVal line As String) As String
        Dim w() As String = line.Trim().ToLower().Split({" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
        Dim v(w.Length - 1) As Integer, i As Integer
        For i = 1 To w.Length - 1 : v(i) = CInt(Val(If(w(i).StartsWith("0x"), "&H" & w(i).Substring(2), w(i)))) : Next
        If w.Length = 0 Then Return ""
        SyncLock Me
            Try
                Select Case w(0)
                    Case "in" : HasInput(v(1)) = True : Inputs(v(1)) = v(2) And &HFFFF
                    Case "out" : HasOutput(v(1)) = True : Outputs(v(1)) = v(2) And &HFFFF
                    Case "add", "del"
                        Dim p As Boolean = (w(0) = "add")
                        Select Case w(1)
                            Case "in" : HasInput(v(2)) = p
                            Case "out" : HasOutput(v(2)) = p : If w.Length > 3 Then OutKind(v(2)) = w(3)
                            Case "clock" : HasClock(v(2)) = p
                            Case "dfcc" : HasDFCC(v(2)) = p
                            Case Else : Return "add|del in|out|clock|dfcc <n> [nibble|word|byte]"
                        End Select
                    Case "cc" : HasDFCC(v(1)) = True : DFCC(v(1), v(2)) = v(3) And &HFFFF
                    Case "mem"
                        If w.Length > 3 Then Write(v(1), v(2), {CByte((v(3) \ 256) And &HFF), CByte(v(3) And &HFF)})
                        Dim d() As Byte = Read(v(1), v(2), 2)
                        Return "mem " & v(1) & " &H" & Hex(v(2)) & " = " & (d(0) * 256 + d(1))
                    Case "dump" : Return Dump()
                    Case Else
                        Return "commands: in <a> <word> | out <a> <word> | add|del in|out|clock|dfcc <n> [kind] | cc <k> <field> <word> | mem <ia> <addr> [word] | dump"
                End Select
            Catch ex As IndexOutOfRangeException
                Return "address out of range"
            End Try
        End SyncLock
        Return "ok"
    End Function

    Public Function Dump() As String
        Dim s As New System.Text.StringBuilder, i As Integer, k As Integer
        For i = 0 To 255
            If HasInput(i) Then s.AppendLine("in " & i & " = " & Inputs(i))
            If HasOutput(i) Then s.AppendLine("out " & i & " = " & Outputs(i) & " (" & If(OutKind(i), "nibble") & ")")
        Next
        For Each c As KeyValuePair(Of Integer, Byte) In Channels
            s.AppendLine("out " & c.Key \ 256 & " channel " & c.Key Mod 256 & " = " & c.Value)
        Next
        For k = 1 To 4
            If HasClock(k) Then s.AppendLine("clock " & k & " = " & ClockNow(k).ToString("yyyy-MM-dd HH:mm:ss"))
        Next
        For k = 1 To 9
            If HasDFCC(k) Then s.AppendLine("dfcc " & k & " = " & DFCC(k, 0) & " " & DFCC(k, 1) & " " & DFCC(k, 2) & " " & DFCC(k, 3) & " " & DFCC(k, 4) & " " & DFCC(k, 5) & " " & DFCC(k, 6))
        Next
        Return s.ToString()
    End Function
End Class

' Builds pieces of generated web pages from project tables: SetXMLLine and SetPHPLine decide
' whether a point key such as "DOa3c1p2" still needs its own status line, EmbedAudio returns sound
' markup for a page, and SetPollingTask writes the JavaScript calls that poll status files. The
' two line functions scan the shared Animation array with the same key-building rules, so a change
' to one key format must be made in both to keep XML and PHP output in step. EmbedAudio reads the
' EventItem table, and SetPollingTask reads the module-level title, bVariables and bSlider plus
' modPublic.ProjectTarget and modPublic.RelativePath, so those must be set before it is called.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic

Partial Module modHTML

    ''' <summary>
    ''' Returns "" when any of the first n Animation entries produces a key equal to id, and returns
    ''' id unchanged otherwise. Each key is a prefix, then "a" with an address, "c" with a channel
    ''' and "p" with a point. Callers can therefore drop ids that an animation on the page already
    ''' covers.
    ''' </summary>
    Private Function SetXMLLine(ByVal id As String, ByVal n As Integer) As String

        Dim Tempo As String

        SetXMLLine = ""
        Tempo = ""
        ' Only indexes 0 to n-1 are read, so n must not exceed the number of Animation entries; n
        ' = 0 skips the loop and returns id.
        For i As Integer = 0 To n - 1
            ' With Option Strict Off, the And result (0 or 2) is treated as a Boolean. Built-in
            ' entries take their key from the Aux fields instead of the main module fields.
            If (Animation(i).BuiltInFlag And 2) Then
                Select Case Animation(i).ModuleIDAux
                    Case 128
                        ' Relay addresses fold address and point into one number: ModuleAddAux 2,
                        ' ModulePointAux 3 gives 16*2+3 = 35, so the key is "RAa35c1p1".
                        Tempo = "RAa" & Format(16 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 176
                        ' Memory-word keys use a factor of 256: address 1, point 5 gives
                        ' "MWa261c1p1".
                        Tempo = "MWa" & Format(256 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 48
                        Tempo = "AIa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                    Case 64 'toggle command
                        ' Built-in entries with BuiltInID 4, 5, 8 or 9 do not assign an AO key in
                        ' this branch.
                        If Not (Animation(i).BuiltInID = 4) And Not (Animation(i).BuiltInID = 5) And Not (Animation(i).BuiltInID = 8) And Not (Animation(i).BuiltInID = 9) Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                        End If
                End Select
            Else
                Select Case Animation(i).ModuleID
                    Case 16
                        Tempo = "DIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                    Case 112
                        Tempo = "VPa" & Format(Animation(i).ModuleAdd) & "c1p" & Format(Animation(i).ModulePoint)
                    Case 128
                        ' Same relay folding as above, from the main fields: ModuleAdd 1,
                        ' ModulePoint 4 gives "RAa20c1p1".
                        Tempo = "RAa" & Format(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                    Case 176
                        Tempo = "MWa" & Format(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                    Case 48
                        Tempo = "AIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                    Case 32, 175
                        Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                    Case 64 'toggle
                        Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                    Case 36 ' NumWheel
                        Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                    Case 52
                        ' Module 52 maps point 1 to an analog output key and every other point to
                        ' digital output point 3 on channel 1.
                        If Animation(i).ModulePoint = 1 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                        Else
                            Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c1p3"
                        End If
                    Case 10
                        ' Commands 0 to 4 and 14 map to a digital output key with the entry's own
                        ' point. Commands 5 to 9 map to an analog output key on channel 1. Any
                        ' other command assigns no key.
                        If Animation(i).Command = 0 Or Animation(i).Command = 1 Or Animation(i).Command = 3 Or Animation(i).Command = 4 Or Animation(i).Command = 14 Or Animation(i).Command = 2 Then
                            Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                        ElseIf Animation(i).Command = 5 Or Animation(i).Command = 6 Or Animation(i).Command = 7 Or Animation(i).Command = 8 Or Animation(i).Command = 9 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                        End If
                    Case 243
                        ' Module 243 maps point 1 to an analog output with the entry's channel and
                        ' any other point to digital output point 8 on channel 1.
                        If Animation(i).ModulePoint = 1 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                        Else
                            Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c1p8"
                        End If
                    Case 15 'System Variable
                        ' System variables are numbered from zero: ModulePoint 1 gives "SVa0c1p1".
                        Tempo = "SVa" & Format(Animation(i).ModulePoint - 1) & "c1p1"
                    Case 95 'User Variable
                        ' User variables start after 16 system slots, 8 per address: ModuleAdd 2,
                        ' ModulePoint 3 gives 16+8+3 = 27, so "SVa27c1p1".
                        Tempo = "SVa" & Format(16 + 8 * (Animation(i).ModuleAdd - 1) + Animation(i).ModulePoint) & "c1p1"
                End Select
            End If
            ' The first matching entry ends the search, so later entries are not examined.
            If id = Tempo Then
                Return ""
            End If

            ' Command 15 entries carry a second point in their Aux fields. That key is also
            ' compared, so id is dropped if it matches either the main key or the Aux key.
            If (Animation(i).Command = 15) Then
                Select Case Animation(i).ModuleIDAux
                    Case 112
                        Tempo = "VPa" & Format(Animation(i).ModuleAddAux) & "c1p" & Format(Animation(i).ModulePointAux)
                    Case 128
                        Tempo = "RAa" & Format(16 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 176
                        Tempo = "MWa" & Format(256 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 32, 175
                        Tempo = "DOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p" & Format(Animation(i).ModulePointAux)
                    Case 64 'toggle
                        Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                    Case 36
                        Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1"
                    Case 52
                        ' The AO/DO choice here reads ModulePoint from the main fields, while the
                        ' address comes from ModuleAddAux.
                        If Animation(i).ModulePoint = 1 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1"
                        Else
                            Tempo = "DOa" & Format(Animation(i).ModuleAddAux) & "c1p3"
                        End If
                    Case 10
                        If Animation(i).CommandAux = 0 Or Animation(i).CommandAux = 1 Or Animation(i).CommandAux = 3 Or Animation(i).CommandAux = 4 Or Animation(i).CommandAux = 14 Or Animation(i).CommandAux = 2 Then
                            Tempo = "DOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p" & Format(Animation(i).ModulePointAux)
                        ElseIf Animation(i).CommandAux = 5 Or Animation(i).CommandAux = 6 Or Animation(i).CommandAux = 7 Or Animation(i).CommandAux = 8 Or Animation(i).CommandAux = 9 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1"
                        End If
                    Case 243
                        If Animation(i).ModulePoint = 1 Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                        Else
                            Tempo = "DOa" & Format(Animation(i).ModuleAddAux) & "c1p8"
                        End If
                End Select
            End If
            If id = Tempo Then
                Return ""
            End If
        Next i
        ' No entry produced id, so it is returned for the caller to keep.
        Return id

    End Function

    ''' <summary>
    ''' Works like SetXMLLine, but a match also needs the entry's bit mask to equal m. It returns ""
    ''' only when both id and m match, and returns id otherwise. This lets separate bits of the same
    ''' register or output word be checked one at a time.
    ''' </summary>
    Private Function SetPHPLine(ByVal id As String, ByVal n As Integer, ByVal m As Integer) As String
        Dim i As Integer
        Dim mask As Integer
        Dim Tempo As String = ""
        mask = 0

        ' The function's return variable starts as id, so falling out of the loop returns id.
        SetPHPLine = id
        For i = 0 To n - 1
            If (Animation(i).BuiltInFlag And 2) Then
                ' Built-in entries take their mask directly from MaskAux instead of deriving it
                ' from the point.
                mask = Animation(i).MaskAux
                Select Case Animation(i).ModuleIDAux
                    Case 128
                        Tempo = "RAa" & Format(16 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 176
                        Tempo = "MWa" & Format(256 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
                    Case 48
                        Tempo = "AIa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                    Case 64 'toggle command
                        If Not (Animation(i).BuiltInID = 4) And Not (Animation(i).BuiltInID = 5) And Not (Animation(i).BuiltInID = 8) And Not (Animation(i).BuiltInID = 9) Then
                            Tempo = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
                        End If
                End Select
                If id = Tempo Then
                    If m = mask Then
                        Return ""
                    End If
                End If
                ' Built-in entries are matched only on their Aux key, because Continue For skips
                ' the main-field key below. Unlike SetXMLLine, no separate Command 15 check is
                ' made.
                Continue For
            End If
            Select Case Animation(i).ModuleID
                Case 16
                    Tempo = "DIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                    ' Single-bit points map to one bit: ModulePoint 3 gives 2^2 = 4. The Double
                    ' from ^ is converted to Integer implicitly under Option Strict Off.
                    mask = 2 ^ (Animation(i).ModulePoint - 1)
                Case 112
                    Tempo = "VPa" & Format(Animation(i).ModuleAdd) & "c1p" & Format(Animation(i).ModulePoint)
                    mask = 2 ^ (Animation(i).ModulePoint - 1)
                Case 128
                    Tempo = "RAa" & Format(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                    mask = Animation(i).Mask
                Case 176
                    Tempo = "MWa" & Format(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                    mask = Animation(i).Mask
                Case 48
                    Tempo = "AIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                    mask = Animation(i).Mask
                Case 32, 175
                    Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                    mask = 2 ^ (Animation(i).ModulePoint - 1)
                Case 64
                    Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                    mask = Animation(i).Mask
                Case 36 ' NumWheel
                    Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                    ' NumWheel uses two adjacent bits: ModulePoint 1 gives 3 (bits 0 and 1), and
                    ' ModulePoint 2 gives 6 (bits 1 and 2).
                    mask = 3 * 2 ^ (Animation(i).ModulePoint - 1)
                Case 52 ' Graphic Equalizer
                    If Animation(i).ModulePoint = 1 Then
                        Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                        mask = 3 * 2 ^ (Animation(i).ModulePoint - 1)
                    Else
                        Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c1p3"
                        ' The fixed DO point 3 key always pairs with mask 4, so m must be 4 to
                        ' match it.
                        mask = 4
                    End If
                Case 10
                    If Animation(i).Command = 0 Or Animation(i).Command = 1 Or Animation(i).Command = 3 Or Animation(i).Command = 4 Or Animation(i).Command = 14 Or Animation(i).Command = 2 Then
                        Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                        mask = 2 ^ (Animation(i).ModulePoint - 1)
                    ElseIf Animation(i).Command = 5 Or Animation(i).Command = 6 Or Animation(i).Command = 7 Or Animation(i).Command = 8 Or Animation(i).Command = 9 Then
                        Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                        ' The exponent is ModulePoint \ 2 (integer division), so each two-bit
                        ' field covers two points: ModulePoint 4 gives 3*2^2 = 12, and ModulePoint
                        ' 1 gives 3*2^0 = 3.
                        mask = 3 * 2 ^ (Animation(i).ModulePoint \ 2 + 1 - 1)
                    End If
                Case 243
                    If Animation(i).ModulePoint = 1 Then
                        Tempo = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
                        mask = Animation(i).Mask
                    Else
                        Tempo = "DOa" & Format(Animation(i).ModuleAdd) & "c1p8"
                        ' The fixed DO point 8 key pairs with the fixed mask 8.
                        mask = 8
                    End If
                Case 15 'System Variable
                    Tempo = "SVa" & Format(Animation(i).ModulePoint - 1) & "c1p1"
                    ' Variables are compared as whole 16-bit words, so only m = 65535 matches
                    ' them.
                    mask = 65535
                Case 95 ' User Variable
                    Tempo = "SVa" & Format(16 + 8 * (Animation(i).ModuleAdd - 1) + Animation(i).ModulePoint) & "c1p1"
                    mask = 65535
            End Select
            ' Both the key and the mask must agree. The same id with a different mask does not
            ' count as covered.
            If id = Tempo Then
                If m = mask Then
                    Return ""
                End If
            End If
        Next i
    End Function
    ''' <summary>
    ''' Returns embed/bgsound markup for the first qualifying event whose destination file name
    ''' equals fname. It returns "" when none match.
    ''' </summary>
    Private Function EmbedAudio(ByVal fname As String) As String
        Dim sTo As String
        Dim s As String
        EmbedAudio = ""
        ' Both fname and the destination are upper-cased, so the name comparison ignores case.
        fname = UCase(fname)
        ' At most 64 events are scanned. The first entry whose Audio array is Nothing ends the
        ' search with "", so entries after a gap are never reached.
        For i As Integer = 0 To 63
            If EventItem(i).Audio Is Nothing Then
                Exit Function
            End If
            ' Only events with Action 1 and a non-zero first audio byte are considered, so an
            ' event with an empty audio name is skipped.
            If EventItem(i).Action = 1 And EventItem(i).Audio(0) <> 0 Then
                sTo = UCase(modPublic.ByteArrayToString(EventItem(i).Destination))
                ' Keeps the characters after the last "/": "/PAGES/MAIN.HTM" has length 15 and its
                ' last slash at position 7, so 8 characters "MAIN.HTM" remain. With no slash,
                ' InStrRev is 0 and the whole string is kept.
                sTo = modCommon.RightStr(sTo, Len(sTo) - InStrRev(sTo, "/"))
                s = modPublic.ByteArrayToString(EventItem(i).Audio)
                If sTo = fname Then
                    ' The audio file is served from the /audio/ folder. The hidden embed
                    ' autostarts once, and noembed/bgsound covers browsers without embed support.
                    EmbedAudio = "    <embed src=""/audio/" & s & """ autostart=true loop=false volume=100 hidden=true>" & vbNewLine
                    EmbedAudio = EmbedAudio & "        <noembed><bgsound src=""/audio/" & s & """></noembed>" & vbNewLine
                    EmbedAudio = EmbedAudio & "    </embed>" & vbNewLine
                    Exit Function
                End If
            End If
        Next i
    End Function
    ''' <summary>
    ''' Returns JavaScript lines, each a newAJAXCommand call, that poll a page's status file and,
    ''' for project target 0, the shared events file. The status file name is completed in the
    ''' browser from document.title.
    ''' </summary>
    Private Function SetPollingTask(ByVal fName As String) As String
        Dim ext As String
        Dim param As String
        SetPollingTask = ""
        ' Targets 0 and 3 poll XML files with no query. Other targets poll PHP files, and the
        ' slider request adds "?refreshAll".
        If modPublic.ProjectTarget = 0 Or modPublic.ProjectTarget = 3 Then
            ext = "xml"
            param = ""
        Else
            ext = "php"
            param = "?refreshAll"
        End If

        ' Status polling is written only when bVariables is set. Each slider line is written
        ' before the status line of the same page, and the slider request passes false as its last
        ' argument while the status request passes true.
        If bVariables Then
            ' Pages other than "index" prefix the URL with RelativePath. The index page uses a
            ' path relative to itself.
            If LCase(title) <> "index" Then
                If InStr(fName, "\usera") Then
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_a." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_a." & ext & "', updateStatus, true);" & vbNewLine
                ElseIf InStr(fName, "\user1") Then
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_1." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_1." & ext & "', updateStatus, true);" & vbNewLine
                ElseIf InStr(fName, "\user2") Then
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_2." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_2." & ext & "', updateStatus, true);" & vbNewLine
                ElseIf InStr(fName, "\user3") Then
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_3." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_3." & ext & "', updateStatus, true);" & vbNewLine
                ElseIf InStr(fName, "\user4") Then
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_4." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '_4." & ext & "', updateStatus, true);" & vbNewLine
                Else
                    If bSlider Then
                        SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '." & ext & param & "', updateSlider, false);" & vbNewLine
                    End If
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_' + document.title + '." & ext & "', updateStatus, true);" & vbNewLine
                End If
            Else
                If bSlider Then
                    SetPollingTask = SetPollingTask & "    newAJAXCommand('" & ext & "/status_' + document.title + '." & ext & param & "', updateSlider, false);" & vbNewLine
                End If
                SetPollingTask = SetPollingTask & "    newAJAXCommand('" & ext & "/status_' + document.title + '." & ext & "', updateStatus, true);" & vbNewLine
            End If
        End If
        ' Event polling is added only for target 0, so it always requests status_Events.xml and
        ' hands the result to processEvents.
        If modPublic.ProjectTarget = 0 Then
            If LCase(title) <> "index" Then
                SetPollingTask = SetPollingTask & "    newAJAXCommand('" & modPublic.RelativePath & "/" & ext & "/status_Events." & ext & "', processEvents, true);" & vbNewLine
            Else
                SetPollingTask = SetPollingTask & "    newAJAXCommand('" & ext & "/status_Events." & ext & "', processEvents, true);" & vbNewLine
            End If
        End If

    End Function
End Module

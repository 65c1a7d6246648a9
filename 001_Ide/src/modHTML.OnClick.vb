' Builds the inline HTML event-handler text (highlight handlers plus an optional onclick) for one
' animated element, Animation(i), from a reference id and a command code. SetCommandString handles
' the main field set and SetCommandStringAux handles the auxiliary field set. Each builds scene
' and prompt or link handlers itself and passes every other id to SetOnClick, with cmdtype 0 or 15
' choosing which Animation fields it reads. SetOnClick maps the id to a reference group (digital,
' analog or paired output), and the command then picks the request URL or script helper. All of
' them read the shared ProjectTarget, RelativePath and Animation values, and the script text
' itself comes from SetOnClickArgument with an ONCLK_* selector. SetNewURL builds page-navigation
' handlers.
Partial Module modHTML

    ''' <summary>
    ''' Returns the handler-attribute text for one element, or an empty string when the reference
    ''' group or the command matches no case below. cmdtype 15 reads the Aux fields of Animation(i),
    ''' and any other value reads the main fields. refId is usually split into a two-character key
    ''' and the rest, so a refId of "ABcd" yields the query "AB=cd".
    ''' </summary>
    Private Function SetOnClick(ByVal cmdtype As UInt16, ByVal id As Byte, ByVal refId As String, ByVal command As Byte, ByVal i As Integer) As String
        
        ' valv holds the field full-scale value and valp the preset or step value, so the formulas
        ' below read as field range over engineering range.
        Dim val As Single, ext As String, valp As Single, valv As Single, zeroValp As Single, fullScaleValp As Single, zeroValv As Single, idAux As Byte, mask As UInt16, onclk As String
        Dim arg As String, arg1 As String
        Dim refGroup As Byte
        
        ' All seven values come from one field set, so the scaling formulas below never mix main
        ' and Aux ranges.
        If cmdtype = 15 Then
            idAux = Animation(i).ModulePointAux
            valp = Animation(i).ValueAux
            zeroValp = Animation(i).ZeroValueAux
            fullScaleValp = Animation(i).FullScaleValueAux
            zeroValv = Animation(i).FieldZeroValueAux
            valv = Animation(i).FieldFullScaleValueAux
            mask = Animation(i).MaskAux
        Else
            idAux = Animation(i).ModulePoint
            valp = Animation(i).Value
            zeroValp = Animation(i).ZeroValue
            fullScaleValp = Animation(i).FullScaleValue
            zeroValv = Animation(i).FieldZeroValue
            valv = Animation(i).FieldFullScaleValue
            mask = Animation(i).Mask
        End If
        
        onclk = ""
        
        ' Targets 0 and 3 call .cgi endpoints and every other target calls .php, which changes
        ' each DO_ request URL built below.
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ext = ".cgi"
        Else
            ext = ".php"
        End If
        
        ' refGroup starts as id, so ids 32, 175, 112, 64, 128, 176 and 36 pass straight to the
        ' second Select. Ids 52, 10 and 243 are remapped here, and any other id yields an empty
        ' result.
        refGroup = id
        Select Case id
            Case 52
                ' For id 52, an auxiliary point of 1 selects the paired-output group 36, and any
                ' other value treats the element as a single digital output.
                If idAux <> 1 Then
                    refGroup = 32
                Else
                    refGroup = 36
                End If
            Case 10
                ' Commands for id 10 outside these two lists leave refGroup at 10, which no case
                ' below handles, so the result is empty.
                If command = 0 Or command = 1 Or command = 3 Or command = 4 Or command = 14 Or command = 2 Then
                    refGroup = 32
                ElseIf command = 5 Or command = 6 Or command = 7 Or command = 8 Or command = 9 Then
                    ' Converts a point number into a pair number for group 36. Points 4 and 5 both
                    ' give 3, which later addresses outputs 5 and 6 (2*3-1 and 2*3).
                    idAux = idAux \ 2 + 1
                    refGroup = 36
                End If
            Case 243
                ' For id 243, an auxiliary point of 1 routes to the analog group, and other values
                ' are handled as digital.
                If idAux <> 1 Then
                    refGroup = 32
                Else
                    refGroup = 64
                End If
        End Select
        
        Select Case refGroup
            '*****************************************************
            'Digital reference
            '*****************************************************
            Case 32, 175, 112
                Select Case command
                    ' Momentary action: the ON request is sent on press and the OFF request on
                    ' release, each for mouse and touch, through ONCLK_TEMP with the matching
                    ' event source. onmouseout only clears the highlight and sends no request.
                    Case 2
                        arg = "'/DO_ON" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & """" & vbCrLf
                        onclk = onclk & "           onTouchStart = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & """" & vbCrLf
                        
                        arg = "'/DO_OFF" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = onclk & "           onmouseup = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & """" & vbCrLf
                        onclk = onclk & "           onTouchEnd = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & """" & vbCrLf
                        onclk = onclk & "           onmouseout = ""className='none'"""
                        Exit Select
                        
                    ' Commands 14, 3, 4 and 1 share one pattern: highlight handlers plus a single
                    ' onclick that issues an ONCLK_AJAX request to the pulse, on, off or toggle
                    ' endpoint.
                    Case 14
                        arg = "'/DO_Pulse" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                        
                    Case 3
                        arg = "'/DO_ON" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                    Case 4
                        arg = "'/DO_OFF" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                    Case 1
                        arg = "'/DO_Toggle" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                End Select
                
            '*****************************************************
            'LED riferimento analogico
            '*****************************************************
            Case 64, 128, 176
                Select Case command
                    ' Linear mapping from the engineering range to the field range. With zero 0,
                    ' full scale 100, field range 0 to 4000 and a preset of 25, val = 0 +
                    ' 25*4000/100 = 1000. Equal zero and full-scale values make the divisor zero,
                    ' which for Single gives a non-finite value rather than an exception.
                    Case 12
                        val = zeroValv + (valp - zeroValp) * (valv - zeroValv) / (fullScaleValp - zeroValp)
                        arg = FormatPoint(val, "") & ",'" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & mask
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_SEND2AO, i, arg, "") & """"
                        Exit Select
                    ' Passes the label with its engineering range, the key=value pair, both ranges
                    ' and the mask to the prompt helper, which gets the limits instead of a
                    ' precomputed value.
                    Case 13
                        arg = "'" & GetDescription(Animation(i)) & " (" & FormatPoint(zeroValp, "") & "÷" & FormatPoint(fullScaleValp, "") & ")','" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & FormatPoint(zeroValp, "") & "," & FormatPoint(fullScaleValp, "") & "," & FormatPoint(zeroValv, "") & "," & FormatPoint(valv, "") & "," & mask
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_PROMPT4SEND2AO, i, arg, "") & """"
                        Exit Select
                    ' Computes the step size only, without the zero offset: a step of 5 over
                    ' ranges 0 to 100 and 0 to 4000 gives +200. The field limits follow so the
                    ' helper can bound the result; they are written with CStr rather than
                    ' FormatPoint.
                    Case 10
                        val = valp * (valv - zeroValv) / (fullScaleValp - zeroValp)
                        arg = "+" & FormatPoint(val, "") & ", '" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & mask & "," & CStr(zeroValv) & "," & CStr(valv)
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_INCAO, i, arg, "") & """"
                        Exit Select
                    ' Same step as command 10, with a minus sign for decrement.
                    Case 11
                        val = valp * (valv - zeroValv) / (fullScaleValp - zeroValp)
                        arg = "-" & FormatPoint(val, "") & ", '" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & mask & "," & CStr(zeroValv) & "," & CStr(valv)
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_INCAO, i, arg, "") & """"
                        Exit Select
                    ' Finds the 1-based position of the lowest set mask bit, so mask &H8 gives
                    ' idAux 4 and the fragment "c1p1" in refId becomes "c1p4". A zero mask skips
                    ' the loop and keeps 1. Once the loop is entered, mask is a nonzero UInt16, so
                    ' it always reaches a set bit and stops.
                    Case 16
                        idAux = 1
                        If mask <> 0 Then
                            Do While (mask And &H1) = 0
                                mask = mask \ 2
                                idAux = idAux + 1
                            Loop
                        End If
                        refId = refId.Replace("c1p1", "c1p" & Format(idAux))
                        arg = "'/DO_Toggle" & ext & "?" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                End Select
                
            '*****************************************************
            'DIP/VAR
            '*****************************************************
            Case 36
                ' The paired group addresses two outputs numbered 2*idAux-1 and 2*idAux. Mid drops
                ' the first two and the last character of refId before the output number is
                ' appended, so refId must be at least three characters long or Mid raises an
                ' ArgumentException.
                Select Case command
                    ' Hold-to-run on the odd output (command 9 uses the even one). Release sends
                    ' OFF to both outputs of the pair, so neither stays on whichever one was
                    ' pressed.
                    Case 8
                        arg = "'/DO_ON" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux - 1) & "'"
                        onclk = "           onmousedown = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & """" & vbCrLf
                        onclk = onclk & "           onTouchStart = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & """" & vbCrLf
                        
                        arg = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux - 1) & "'"
                        arg1 = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux) & "'"
                        onclk = onclk & "           onmouseup = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg1) & """" & vbCrLf
                        onclk = onclk & "           onTouchEnd = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg1) & """" & vbCrLf
                        onclk = onclk & "           onmouseout = ""className='none'"""
                        Exit Select
                    Case 9
                        arg = "'/DO_ON" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux) & "'"
                        onclk = "           onmousedown = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & """" & vbCrLf
                        onclk = onclk & "           onTouchStart = ""className='hili';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & """" & vbCrLf
                        
                        arg = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux - 1) & "'"
                        arg1 = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux) & "'"
                        onclk = onclk & "           onmouseup = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg) & SetOnClickArgument(ONCLK_TEMP, i, "'mouse',", arg1) & """" & vbCrLf
                        onclk = onclk & "           onTouchEnd = ""className='none';" & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg) & SetOnClickArgument(ONCLK_TEMP, i, "'touch',", arg1) & """" & vbCrLf
                        onclk = onclk & "           onmouseout = ""className='none'"""
                        Exit Select
                    ' Commands 5 and 6 switch on the odd or even output with one click, and
                    ' command 7 sends OFF requests to both outputs in a single onclick.
                    Case 5
                        arg = "'/DO_ON" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux - 1) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                    Case 6
                        arg = "'/DO_ON" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & """"
                        Exit Select
                    Case 7
                        arg = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux - 1) & "'"
                        arg1 = "'/DO_OFF" & ext & "?DO=" & Mid(refId, 3, Len(refId) - 3) & Format(2 * idAux) & "'"
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_AJAX, i, arg, "") & SetOnClickArgument(ONCLK_AJAX, i, arg1, "") & """"
                        Exit Select
                    ' Adds 256*idAux to the scaled value so the pair number travels inside the
                    ' same number; for example, a scaled 10 with idAux 3 is sent as 778. The mask
                    ' is fixed at 65535.
                    Case 12
                        val = zeroValv + (valp - zeroValp) * (valv - zeroValv) / (fullScaleValp - zeroValp)
                        arg = FormatPoint(val + 256 * idAux, "") & ", '" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "', 65535"
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_SEND2AO, i, arg, "") & """"
                        Exit Select
                    ' Like analog command 13, but for the TP prompt helper, which gets the field
                    ' range, the pair number and mask 65535 instead of the engineering limits.
                    Case 13
                        arg = "'" & GetDescription(Animation(i)) & " (" & FormatPoint(zeroValp, "") & "÷" & FormatPoint(fullScaleValp, "") & ")', '" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & FormatPoint(zeroValv, "") & "," & FormatPoint(valv, "") & "," & Format(idAux) & ", 65535"
                        onclk = "          onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "          onclick = """ & _
                                SetOnClickArgument(ONCLK_PROMPT4SEND2TP, i, arg, "") & """"
                        Exit Select
                End Select
        End Select
        
        ' onclk is still empty here when no group or command case matched.
        SetOnClick = onclk
        
    End Function
    
    ''' <summary>
    ''' Entry point for the main field set. Scene (144) and set-value prompt (15) ids are built
    ''' here, and every other id goes to SetOnClick with cmdtype 0, so refId is used as given.
    ''' </summary>
    Private Function SetCommandString(ByVal id As Byte, ByVal refId As String, ByVal command As Byte, ByVal i As Integer) As String
        
        Dim ref As String, onclk As String
        
        ref = ""
        onclk = ""
        Select Case id
            Case 144
                ' Records in the shared flag that the page uses a scene command;
                ' SetCommandStringAux does not set it.
                bScene = True
                ' refId is placed between two quoted literals, so its text becomes part of the
                ' JavaScript path expression as is. For targets other than 0 and 3, ref stays
                ' empty and ONCLK_SETSCENE gets an empty argument.
                If ProjectTarget = 0 Then
                    ref = "'" & RelativePath & "/'" & refId & "'/SCEN" & Format(Animation(i).ModuleAdd) & ".XML'"
                Else
                    If ProjectTarget = 3 Then
                        ref = "'" & RelativePath & "/scene/scen" & Format(Animation(i).ModuleAdd) & ".xml'"
                    End If
                End If
                
                onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                        SetOnClickArgument(ONCLK_SETSCENE, i, ref, "") & """"
                
            Case 15
                ' Same argument layout as analog command 13 in SetOnClick, but always taken from
                ' the main fields and sent to the SV prompt helper.
                ref = "'" & GetDescription(Animation(i)) & " (" & FormatPoint(Animation(i).ZeroValue, "") & "÷" & FormatPoint(Animation(i).FullScaleValue, "") & ")', '" & LeftStr(refId, 2) & "=" & RightStr(refId, Len(refId) - 2) & "'," & FormatPoint(Animation(i).ZeroValue, "") & "," & FormatPoint(Animation(i).FullScaleValue, "") & "," & _
                      FormatPoint(Animation(i).FieldZeroValue, "") & "," & FormatPoint(Animation(i).FieldFullScaleValue, "") & "," & Animation(i).Mask
                onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                        SetOnClickArgument(ONCLK_PROMPT4SEND2SV, i, ref, "") & """"
                
            Case Else
                onclk = SetOnClick(0, id, refId, command, i)
                
        End Select
        
        SetCommandString = onclk
        
    End Function
    
    ''' <summary>
    ''' Counterpart for the auxiliary field set. The reference comes from SetReferenceAux rather
    ''' than a parameter, and the fallback passes cmdtype 15 so SetOnClick reads the Aux values.
    ''' </summary>
    Private Function SetCommandStringAux(ByVal id As Byte, ByVal command As Byte, ByVal i As Integer) As String
        Dim ref As String, scene As String, onclk As String, newWnd As Boolean
        
        scene = ""
        onclk = ""
        ref = SetReferenceAux(id, i)
        
        Select Case id
            Case 96
                ' A leading "/n/", in any letter case, requests a new window and is removed before
                ' the URL is used.
                If LCase(LeftStr(ref, 3)) = "/n/" Then
                    newWnd = True
                    ref = RightStr(ref, Len(ref) - 3)
                Else
                    newWnd = False
                End If
                
                ' Local references get an htm extension: "page.asp" becomes "page.htm" and "page"
                ' becomes "page.htm". Absolute http or https URLs are kept as they are.
                If InStr(LCase(ref), "http://") = 0 And InStr(LCase(ref), "https://") = 0 Then
                    If InStr(ref, ".") <> 0 Then
                        ref = LeftStr(ref, InStrRev(ref, "."))
                    Else
                        ref = ref & "."
                    End If
                    ref = ref & "htm"
                End If
                
                ' Flag bit 1 enables the link; without it the result is empty. Bit 64 makes it a
                ' popup: GetPopupSize is called with the .htm name and only the highlight handlers
                ' are emitted, with no onclick. Unlike the other builders, these strings end with
                ' vbCrLf.
                If (Animation(i).Flag And 1) <> 0 Then
                    If (Animation(i).Flag And 64) <> 0 Then
                        ' In the popup case, even an http or https URL gets .htm appended when it
                        ' does not already end that way.
                        If LCase(RightStr(ref, 4)) <> ".htm" Then ref = ref & ".htm"
                        GetPopupSize(ref)
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf
                    ElseIf (newWnd = True) Then
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_WNDWOPEN, i, "'" & ref & "'", "") & """" & vbCrLf
                    Else
                        onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                                SetOnClickArgument(ONCLK_LOCATION, i, "'" & ref & "'", "") & """" & vbCrLf
                    End If
                End If
                
            Case 144
                If ProjectTarget = 0 Then
                    ' Unlike SetCommandString, the scene folder is resolved in the browser by
                    ' calling SceneDir(), and the scene number comes from ModuleAddAux.
                    scene = "'" & RelativePath & "/' + SceneDir() + '/SCEN" & Format(Animation(i).ModuleAddAux) & ".XML'"
                Else
                    If ProjectTarget = 3 Then
                        scene = "'" & RelativePath & "/scene/scen" & Format(Animation(i).ModuleAddAux) & ".xml'"
                    End If
                End If
                
                onclk = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                        SetOnClickArgument(ONCLK_SETSCENE, i, scene, "") & """"
                
            Case Else
                ' ref from SetReferenceAux takes the place of the refId argument, so the key=value
                ' split in SetOnClick works on the auxiliary reference.
                onclk = SetOnClick(15, id, ref, command, i)
                
        End Select
        
        SetCommandStringAux = onclk
    End Function
    
    '*****************************************************
    'Apertura di una nuova pagina web
    '*****************************************************
    Private Function SetNewURL(ByVal i As Integer, ByVal NewWindow As Boolean, ByVal cmd As String, ByVal refId As String) As String
        ' Builds navigation handlers for a link to refId. A non-empty cmd is appended as a query
        ' string, so "page.htm" with "a=1" targets "page.htm?a=1".
        Dim oncmd As String
        
        oncmd = ""
        If cmd <> "" Then
            ' Flag bit 64 yields only the highlight handlers, with no onclick, whichever window
            ' was requested; the same holds in the branch without cmd.
            If (Animation(i).Flag And 64) <> 0 Then
                oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf
            Else
                ' NewWindow selects ONCLK_WNDWOPEN; otherwise the same-window ONCLK_LOCATION is used.
                If NewWindow Then
                    oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                            SetOnClickArgument(ONCLK_WNDWOPEN, i, "'" & refId & "?" & cmd & "'", "") & """"
                Else
                    oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                            SetOnClickArgument(ONCLK_LOCATION, i, "'" & refId & "?" & cmd & "'", "") & """"
                End If
            End If
        Else
            If (Animation(i).Flag And 64) <> 0 Then
                oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf
            Else
                If NewWindow Then
                    oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                            SetOnClickArgument(ONCLK_WNDWOPEN, i, "'" & refId & "'", "") & """"
                Else
                    oncmd = "           onmousedown = ""className='hili'"" onmouseout = ""className='none'"" onmouseup = ""className='none'"" onTouchStart = ""className='hili'"" onTouchEnd = ""className='none'""" & vbCrLf & "           onclick = """ & _
                            SetOnClickArgument(ONCLK_LOCATION, i, "'" & refId & "'", "") & """"
                End If
            End If
        End If
        
        Return oncmd
    End Function
    
End Module

' Builds HTML and CSS text for entries of the shared Animation array, indexed by i. The output
' covers gradient bar divs, iframe frames, reference tags and ProcessOnClick call strings. The
' reference tags are built from each entry's module address, channel and point. The bar builders
' set the module flag bVariables, and their output ends inside a still-open style attribute.
' SetHTMLFrame and the reference functions read Animation(i) only. Every function returns its text
' and writes to no page itself.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Strings = Microsoft.VisualBasic.Strings
Imports Conversion = Microsoft.VisualBasic.Conversion

Partial Module modHTML
    Private Const ONCLK_WNDWOPEN As Integer = 10 'Abre em nova guia ou em nova janela do browser

    ''' <summary>
    ''' Emits the opening of a div whose style holds four versions of the same gradient, one per
    ''' browser engine (IE filter, -moz, -webkit, -o). Each runs from BuiltinColor2 to BuiltinColor4
    ''' from left to right. The returned text stops after the -o- declaration, with no newline, no
    ''' closing quote and no closing div.
    ''' </summary>
    Private Function SetHTMLVBar(ByVal i As Integer, ByVal ref As String) As String
        ' The module flag is raised each time a bar is built, whichever orientation is used.
        bVariables = True

        ' The id joins ref, "_b" and the index. For example, ref "DIa1c2p3" with i 5 gives id
        ' "DIa1c2p3_b5". The style attribute is left open so the gradient lines below land inside
        ' it.
        SetHTMLVBar = "        <div id=" & Chr(34) & ref & "_b" & Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; border-style:solid; border-width:1px;" & vbCrLf

        ' The IE filter wants #AARRGGBB, so each byte is shifted down, converted with Hex and cut
        ' to two digits. If the color is a signed 32-bit value with the top bit set, say
        ' &H80FF0000, the alpha step gives -128. Hex of that is "FFFFFF80", and RightStr keeps
        ' "80", so the result is '#80FF0000'.
        SetHTMLVBar = SetHTMLVBar _
            & "              filter: progid:DXImageTransform.Microsoft.gradient(GradientType=1, startColorstr='#" _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF00) \ &H100), 2) _
            & RightStr("00" & Hex(Animation(i).BuiltinColor2 And &HFF), 2) & "', endColorstr='#" _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF00) \ &H100), 2) _
            & RightStr("00" & Hex(Animation(i).BuiltinColor4 And &HFF), 2) & "');" & vbCrLf

        ' The rgba form uses red, green and blue as decimal bytes, then alpha scaled to 0..1 with
        ' one decimal. The extra And &HFF after the integer division clears the sign that a set
        ' top bit would leave. So &H80FF0000 gives rgba(255,0,0,0.5), since 128/255 rounds to 0.5.
        SetHTMLVBar = SetHTMLVBar _
            & "              background: -moz-linear-gradient(left, rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "), rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "));" & vbCrLf

        ' This older WebKit syntax takes from/to points instead of a direction keyword. left
        ' center to right center keeps the run horizontal, matching GradientType=1 above.
        SetHTMLVBar = SetHTMLVBar _
            & "              background: -webkit-gradient(linear, left center, right center, from(rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & ")), to(rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & ")));" & vbCrLf

        ' This is the last declaration, so no vbCrLf follows it and the open style attribute is
        ' not closed here.
        SetHTMLVBar = SetHTMLVBar _
            & "              background: -o-linear-gradient(left, rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "), rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "));"

    End Function

    ''' <summary>
    ''' Same structure as SetHTMLVBar, but every gradient runs top to bottom. That means
    ''' GradientType=0 for the IE filter, "top" for -moz/-o and left top to left bottom for WebKit.
    ''' Any change to color extraction should be made in both functions.
    ''' </summary>
    Private Function SetHTMLHBar(ByVal i As Integer, ByVal ref As String) As String
        bVariables = True

        SetHTMLHBar = "        <div id=" & Chr(34) & ref & "_b" & Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; border-style:solid; border-width:1px;" & vbCrLf

        ' GradientType=0 is the vertical variant of the filter; the color bytes are packed exactly
        ' as in the vertical-bar function.
        SetHTMLHBar = SetHTMLHBar _
            & "              filter: progid:DXImageTransform.Microsoft.gradient(GradientType=0, startColorstr='#" _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor2 And &HFF00) \ &H100), 2) _
            & RightStr("00" & Hex(Animation(i).BuiltinColor2 And &HFF), 2) & "', endColorstr='#" _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000), 2) _
            & RightStr("00" & Hex((Animation(i).BuiltinColor4 And &HFF00) \ &H100), 2) _
            & RightStr("00" & Hex(Animation(i).BuiltinColor4 And &HFF), 2) & "');" & vbCrLf

        SetHTMLHBar = SetHTMLHBar _
            & "              background: -moz-linear-gradient(top, rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "), rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "));" & vbCrLf

        SetHTMLHBar = SetHTMLHBar _
            & "              background: -webkit-gradient(linear, left top, left bottom, from(rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & ")), to(rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & ")));" & vbCrLf

        ' As in SetHTMLVBar, the text ends inside the open style attribute.
        SetHTMLHBar = SetHTMLHBar _
            & "              background: -o-linear-gradient(top, rgba(" _
            & Format((Animation(i).BuiltinColor2 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor2 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor2 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor2 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "), rgba(" _
            & Format((Animation(i).BuiltinColor4 And &HFF0000) \ &H10000) _
            & "," & Format((Animation(i).BuiltinColor4 And &HFF00) \ &H100) _
            & "," & Format(Animation(i).BuiltinColor4 And &HFF) _
            & "," & FormatPoint(((Animation(i).BuiltinColor4 And &HFF000000) \ &H1000000 And &HFF) / CDbl(255), "0.0") _
            & "));"

    End Function

    ''' <summary>
    ''' Wraps an iframe in a hidden div with id "div_c" plus the index. The iframe is absolutely
    ''' positioned at the entry's ImageX0/ImageY0 corner, and its box comes from the ImageX0..X1 and
    ''' ImageY0..Y1 rectangle.
    ''' </summary>
    Private Function SetHTMLFrame(ByVal i As Integer) As String

        SetHTMLFrame = "    <div id=" & Chr(34) & "div_c" & Format(i) & Chr(34) & " style=" & Chr(34) & "visibility:hidden; " & Chr(34) & ">" & vbCrLf

        SetHTMLFrame = SetHTMLFrame _
            & "        <iframe style=" & Chr(34) & "position:absolute; left:" & Format(Animation(i).ImageX0) & "px; top:" & Format(Animation(i).ImageY0) & "px; "

        ' With flag bit &H4 clear, the frame gets a 10px border (set further down). Width and
        ' height are each reduced by 20 so that the content plus two borders fill the rectangle.
        ' For example, X0 100 and X1 400 give width 280, and 280 + 2×10 = 300. With the bit set
        ' there is no border, so the full size is used.
        If (Animation(i).BuiltInFlag And &H4) = 0 Then 'POPUP CHANNEL?
            SetHTMLFrame = SetHTMLFrame _
                & "width:" & Format(Animation(i).ImageX1 - Animation(i).ImageX0 - 20S) & "px;" _
                & " height:" & Format(Animation(i).ImageY1 - Animation(i).ImageY0 - 20S) & "px; "
        Else
            SetHTMLFrame = SetHTMLFrame _
                & "width:" & Format(Animation(i).ImageX1 - Animation(i).ImageX0) & "px;" _
                & " height:" & Format(Animation(i).ImageY1 - Animation(i).ImageY0) & "px; "
        End If

        ' A nonzero result of bit &H8 is treated as True and clips the frame content.
        If Animation(i).BuiltInFlag And &H8 Then SetHTMLFrame = SetHTMLFrame & "overflow:hidden;"

        SetHTMLFrame = SetHTMLFrame & vbCrLf
        ' The border style is always solid; only its width depends on bit &H4, and it must agree
        ' with the 20px size reduction above.
        SetHTMLFrame = SetHTMLFrame & "                       border-style:solid;"

        If (Animation(i).BuiltInFlag And &H4) = 0 Then 'POPUP CHANNEL?
            SetHTMLFrame = SetHTMLFrame & " border-width:10px; "
        Else
            SetHTMLFrame = SetHTMLFrame & " border-width:0px; "
        End If

        ' Only the low 24 bits of BuiltinColor1 are used, padded to six hex digits in the value's
        ' own digit order. &H0000FF80 becomes #00FF80; any top byte is dropped.
        SetHTMLFrame = SetHTMLFrame _
            & "border-color:#" & RightStr("000000" & Hex(Animation(i).BuiltinColor1 And &HFFFFFF), 6) & Chr(34) & vbCrLf

        ' The description string serves both as the iframe source and as the text between the
        ' tags, which shows where frames are not rendered.
        SetHTMLFrame = SetHTMLFrame _
            & "                src=" & Chr(34) & GetDescription(Animation(i)) & Chr(34) & ">" & GetDescription(Animation(i)) & vbCrLf

        SetHTMLFrame = SetHTMLFrame & "        </iframe>" & vbCrLf
        SetHTMLFrame = SetHTMLFrame & "    </div>" & vbCrLf

    End Function

    ''' <summary>
    ''' Maps a point type id to a reference tag, usually of the form prefix + "a" + address + "c" +
    ''' channel + "p" + point. For example, id &amp;H10 with address 2, channel 3 and point 4 gives
    ''' "DIa2c3p4". Ids not listed return "".
    ''' </summary>
    Private Function SetReference(ByVal id As Byte, ByVal i As Integer) As String

        Select Case id
            Case &HA0 : SetReference = "Nop"
            Case &H10 : SetReference = "DIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
            Case &H70 : SetReference = "VPa" & Format(Animation(i).ModuleAdd) & "c1p" & Format(Animation(i).ModulePoint)
            ' Register and memory-word ids fold the point into the address. Address 1 and point 5
            ' give "RAa21c1p1" here, and for &HB0 they would give "MWa261c1p1".
            Case &H80 : SetReference = "RAa" & Format(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Case &HB0 : SetReference = "MWa" & Format(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Case &H30 : SetReference = "AIa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
            Case &H20, &HAF : SetReference = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
            Case &H40 : SetReference = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1"
            Case &H24 : SetReference = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
            ' For this id, point 1 selects an analog tag; any other point maps to digital point 3
            ' of channel 1.
            Case &H34 : If Animation(i).ModulePoint = 1 Then SetReference = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1" Else SetReference = "DOa" & Format(Animation(i).ModuleAdd) & "c1p3"
            Case &HA
                ' For id &HA the tag type depends on Command. Commands 0–4 and 14 give a digital
                ' tag, commands 5–9 give an analog tag, and any other command gives "".
                If Animation(i).Command = 0 Or Animation(i).Command = 1 Or Animation(i).Command = 3 Or Animation(i).Command = 4 Or Animation(i).Command = 14 Or Animation(i).Command = 2 Then
                    SetReference = "DOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p" & Format(Animation(i).ModulePoint)
                ElseIf Animation(i).Command = 5 Or Animation(i).Command = 6 Or Animation(i).Command = 7 Or Animation(i).Command = 8 Or Animation(i).Command = 9 Then
                    SetReference = "AOa" & Format(Animation(i).ModuleAdd) & "c1p1"
                Else
                    SetReference = ""
                End If
            Case &HF3 : If Animation(i).ModulePoint = 1 Then SetReference = "AOa" & Format(Animation(i).ModuleAdd) & "c" & Format(Animation(i).ModuleChannel) & "p1" Else SetReference = "DOa" & Format(Animation(i).ModuleAdd) & "c1p8"
            ' The tag number is ModulePoint minus one, so point 1 gives "SVa0c1p1".
            Case &HF : SetReference = "SVa" & Format(Animation(i).ModulePoint - 1) & "c1p1"
            ' The tag number is 16 + 8 × (address − 1) + point, for example address 2 and point 3
            ' give "SVa27c1p1".
            Case &H5F : SetReference = "SVa" & Format(16 + 8 * (Animation(i).ModuleAdd - 1) + Animation(i).ModulePoint) & "c1p1"
            Case &H60 : SetReference = GetDescription(Animation(i))
            ' The tag here is the text of message 73 followed by the module address, not a
            ' prefix-address-channel-point tag.
            Case &H90 : SetReference = LMsg(73) & Format(Animation(i).ModuleAdd)
            Case Else : SetReference = ""
        End Select

    End Function

    ''' <summary>
    ''' Builds the second reference of an entry from its Aux address, channel, point and command
    ''' fields, using the same formulas as SetReference. It handles fewer ids: &amp;HA0, &amp;H10,
    ''' &amp;H30, &amp;HF and &amp;H5F fall to Case Else and return "". The &amp;H90 case reads
    ''' ModuleAdd, as SetReference does.
    ''' </summary>
    Private Function SetReferenceAux(ByVal id As Byte, ByVal i As Integer) As String
        Select Case id
            Case &H70 : SetReferenceAux = "VPa" & Format(Animation(i).ModuleAddAux) & "c1p" & Format(Animation(i).ModulePointAux)
            Case &H80 : SetReferenceAux = "RAa" & Format(16 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
            Case &HB0 : SetReferenceAux = "MWa" & Format(256 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux) & "c1p1"
            Case &H20, &HAF : SetReferenceAux = "DOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p" & Format(Animation(i).ModulePointAux)
            Case &H40 : SetReferenceAux = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1"
            Case &H24 : SetReferenceAux = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1"
            Case &H34 : If Animation(i).ModulePointAux = 1 Then SetReferenceAux = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1" Else SetReferenceAux = "DOa" & Format(Animation(i).ModuleAddAux) & "c1p3"
            Case &HA
                ' The command groups are the same as in SetReference but are tested against
                ' CommandAux.
                If Animation(i).CommandAux = 0 Or Animation(i).CommandAux = 1 Or Animation(i).CommandAux = 3 Or Animation(i).CommandAux = 4 Or Animation(i).CommandAux = 14 Or Animation(i).CommandAux = 2 Then
                    SetReferenceAux = "DOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p" & Format(Animation(i).ModulePointAux)
                ElseIf Animation(i).CommandAux = 5 Or Animation(i).CommandAux = 6 Or Animation(i).CommandAux = 7 Or Animation(i).CommandAux = 8 Or Animation(i).CommandAux = 9 Then
                    SetReferenceAux = "AOa" & Format(Animation(i).ModuleAddAux) & "c1p1"
                Else
                    SetReferenceAux = ""
                End If
            Case &HF3 : If Animation(i).ModulePointAux = 1 Then SetReferenceAux = "AOa" & Format(Animation(i).ModuleAddAux) & "c" & Format(Animation(i).ModuleChannelAux) & "p1" Else SetReferenceAux = "DOa" & Format(Animation(i).ModuleAddAux) & "c1p8"
            Case &H60 : SetReferenceAux = GetDescription(Animation(i))
            Case &H90 : SetReferenceAux = LMsg(73) & Format(Animation(i).ModuleAdd)
            Case Else : SetReferenceAux = ""
        End Select
    End Function

    ''' <summary>
    ''' Builds the JavaScript text "ProcessOnClick(cmdtype,flags,arg...);" for an onclick handler.
    ''' The flags value is Flag masked to bits 24–28 and written in decimal. For example, cmdtype 3,
    ''' Flag &amp;H05000010 and arg "'x';" give "ProcessOnClick(3,83886080,'x');".
    ''' </summary>
    Private Function SetOnClickArgument(ByVal cmdtype As Integer, ByVal i As Integer, ByVal arg As String, Optional ByVal arg1 As String = "") As String
        ' A trailing semicolon is removed only when arg also contains a single quote. An arg with
        ' no quote keeps its semicolon inside the call.
        If InStr(arg, "'") <> 0 AndAlso RightStr(arg, 1) = ";" Then arg = LeftStr(arg, Len(arg) - 1)
        SetOnClickArgument = "ProcessOnClick(" & cmdtype & "," & Format(Animation(i).Flag And &H1F000000) & "," & arg
        If arg1 <> "" Then
            ' arg1 always loses a trailing semicolon. It is appended directly after arg with no
            ' comma inserted, so any separator has to be part of the text passed in.
            If RightStr(arg1, 1) = ";" Then arg1 = LeftStr(arg1, Len(arg1) - 1)
            SetOnClickArgument = SetOnClickArgument & arg1
        End If
        SetOnClickArgument = SetOnClickArgument & ");"
    End Function

End Module

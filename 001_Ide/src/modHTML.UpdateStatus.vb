' Builds the source text of a JavaScript function, updateStatus(xmlData), which a generated page
' runs on each status response. For each entry of Animation it emits one block that reads a value
' by key and updates an image, a text, a bar, a slider or a colour. A Select on ModuleID picks a
' module name in Module_. It then jumps to one of three labelled sections in the same With block
' (DigitalStatus, AnalogStatus or TwoBitStatus), and each section ends with Continue For. Element
' ids come from Module_ plus Counter with the suffixes _i, _l and _b. TempStr collects all output,
' and ScanRA and ScanMW count the repeated passes through AnalogStatus that read three consecutive
' points as red, green and blue.
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Module modHTML

#Region "JavaScript"
    ''' <summary>
    ''' Returns the complete function text, with every line ended by CR LF, so the caller can place
    ''' it into a script section as it is.
    ''' </summary>
    Private Function JSFunction_UpdateStatus() As String

        Dim TempStr As String = "", Module_ As String = ""
        Dim AnalogID As String = "", ImageName As String = ""
        Dim TextName As String = "", ZeroValue As Single, FullScaleValue As Single
        Dim FieldZeroValue As Single, FieldFullScaleValue As Single
        Dim BlinkName As String, Counter As Integer
        Dim IconName1 As String, IconName2 As String, AltName As String
        Dim ScanRA As Integer, ScanMW As Integer
        Dim Mask As UInt16, ModMask As Integer, ShiftCount As Integer
        Dim Pos As Integer
        Dim Text0 As String, Text1 As String
        Dim OffText As String, OnText As String

        ImageName = ""
        TextName = ""
        AnalogID = ""

        ' Image path prefix that is joined to each icon file name before the name is looked up in
        ' imgArray, so the lookup matches only entries stored with this same prefix.
        BlinkName = RelativePath & "/img/"
        'function which scans the XML
        TempStr = TempStr & "function updateStatus(xmlData) {" & Chr(13) & Chr(10)
        ' Local JS variables shared by every block. Analog holds the current reading, XMLValue
        ' holds the raw masked value for Command 12 comparisons, and TwoComplement records a
        ' negative 16-bit reading.
        TempStr = TempStr & "    var XMLValue;" & Chr(13) & Chr(10)
        TempStr = TempStr & "    var Analog;" & Chr(13) & Chr(10)
        TempStr = TempStr & "    var TwoComplement;" & Chr(13) & Chr(10)
        TempStr = TempStr & "    var Digits;" & Chr(13) & Chr(10)
        TempStr = TempStr & Chr(13) & Chr(10)
        ' The emitted function does nothing when it is called without data, so no element is
        ' touched.
        TempStr = TempStr & "    if(!xmlData) {" & Chr(13) & Chr(10)
        TempStr = TempStr & "        return;" & Chr(13) & Chr(10)
        TempStr = TempStr & "    }" & Chr(13) & Chr(10)
        TempStr = TempStr & Chr(13) & Chr(10)

        'Scan all animations
        For Counter = 0 To AnimationNum - 1

            ' The labels below sit inside this With, so after any GoTo the leading dot still
            ' refers to Animation(Counter). Counter is added to every element id so that two
            ' entries on the same module point get different ids.
            With Animation(Counter)

                ZeroValue = .ZeroValue
                FullScaleValue = .FullScaleValue
                FieldZeroValue = .FieldZeroValue
                FieldFullScaleValue = .FieldFullScaleValue

                'module mask. Used to filter the received data.
                Mask = .Mask

                ' Each case either sets Module_ and jumps to a section, or emits its own block
                ' inline and then reaches the Continue For after End Select. A ModuleID with no
                ' case emits nothing.
                Select Case .ModuleID
                    Case 16
                        ' The name carries the address, channel and point. For example, ModuleAdd
                        ' 3, ModuleChannel 1 and ModulePoint 4 give "DIa3c1p4".
                        Module_ = "DIa" & Format$(.ModuleAdd) & "c" & Format$(.ModuleChannel) & "p" & Format$(.ModulePoint)
                        GoTo DigitalStatus
                    Case 112
                        Module_ = "VPa" & Format$(.ModuleAdd) & "c1p" & Format$(.ModulePoint)
                        GoTo DigitalStatus
                    Case 128
                        ScanRA = 0
                        ' Reset here so that a colour object on this entry starts at the red pass.
                        ' The address merges module and point, so ModuleAdd 2 with ModulePoint 3
                        ' gives "RAa35c1p1".
                        Module_ = "RAa" & Format$(16 * .ModuleAdd + .ModulePoint) & "c1p1"
                        GoTo AnalogStatus
                    Case 176
                        ScanMW = 0
                        ' Same merge with a factor of 256, so ModuleAdd 1 with ModulePoint 5 gives
                        ' "MWa261c1p1". ScanMW restarts the red, green and blue sequence.
                        Module_ = "MWa" & Format$(256 * .ModuleAdd + .ModulePoint) & "c1p1"
                        GoTo AnalogStatus
                    Case 48
                        Module_ = "AIa" & Format$(.ModuleAdd) & "c" & Format$(.ModuleChannel) & "p1"
                        GoTo AnalogStatus
                    ' These IDs build their name at DigitalOut from the channel and point, and
                    ' then fall through into DigitalStatus.
                    Case 32, 175
                        GoTo DigitalOut
                    Case 64
                        Module_ = "AOa" & Format$(.ModuleAdd) & "c" & Format$(.ModuleChannel) & "p1"
                        GoTo AnalogStatus
                    Case 36
                        GoTo TwoBitStatus
                    ' Point 1 of this module is read as a two-bit state. Every other point is
                    ' shown as the single digital name "DOa<add>c1p3".
                    Case 52
                        If .ModulePoint = 1 Then
                            GoTo TwoBitStatus
                        End If
                        Module_ = "DOa" & Format$(.ModuleAdd) & "c1p3"
                        GoTo DigitalStatus
                    ' Commands 0 to 4 and 14 are shown as digital outputs, and commands 5 to 9 as
                    ' two-bit states. Any other command reaches End Select without emitting
                    ' anything.
                    Case 10
                        If .Command = 0 Or .Command = 1 Or .Command = 3 Or .Command = 4 Or .Command = 14 Or .Command = 2 Then
                            GoTo DigitalOut
                        ElseIf .Command = 5 Or .Command = 6 Or .Command = 7 Or .Command = 8 Or .Command = 9 Then
                            GoTo TwoBitStatus
                        End If
                    ' Point 1 is an analog value on the channel. Every other point uses the
                    ' digital name ending in p8.
                    Case 243
                        If .ModulePoint = 1 Then
                            Module_ = "AOa" & Format$(.ModuleAdd) & "c" & Format$(.ModuleChannel) & "p1"
                            GoTo AnalogStatus
                        End If
                        Module_ = "DOa" & Format$(.ModuleAdd) & "c1p8"
                        GoTo DigitalStatus

                    ' Handled inline and not through a label. The name index is ModulePoint minus
                    ' 1, so point 1 reads "SVa0c1p1".
                    Case 15
                        Module_ = "SVa" & Format$(.ModulePoint - 1) & "c1p1"
                        AnalogID = Module_ & "_" & Format$(Counter)

                        ImageName = Module_ & "_i" & Format$(Counter)

                        TextName = Module_ & "_l" & Format(Counter)

                        TempStr = TempStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != null ) {" & Chr(13) & Chr(10)
                        ' Decodes the low byte as two BCD digits. For raw 0x25 (37): 10 * (0x20 /
                        ' 16) + 5 = 25. The division is exact because the low four bits were
                        ' masked off first.
                        TempStr = TempStr & indent & "    Analog = 10 * ((Analog & 0x00F0) / 16 ) + (Analog & 0x000F);" & Chr(13) & Chr(10)

                        ' For point 4 the decoded number is used as an index 0 to 7 into a table
                        ' of LMsg texts. Indexes 0 and 7 both map to LMsg(17).
                        If .ModulePoint = 4 Then
                            TempStr = TempStr & indent & "    var dw = ['" & LMsg(17) & "', '" & LMsg(11) & "', '" & LMsg(12) & "', '" & LMsg(13) & "', '" & LMsg(14) & "', '" & LMsg(15) & "', '" & LMsg(16) & "', '" & LMsg(17) & "'];" & Chr(13) & Chr(10)
                            TempStr = TempStr & indent & "    Analog = dw[Analog];" & Chr(13) & Chr(10)
                        Else
                            ' Other points are padded to two digits, so 7 becomes "07". The result
                            ' is a string from here on.
                            TempStr = TempStr & indent & "    if(Analog < 10) {" & Chr(13) & Chr(10)
                            TempStr = TempStr & indent & "        Analog = '0' + Analog;" & Chr(13) & Chr(10)
                            TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                        End If

                        OffText = ByteArrayToString(.IconOffText)

                        ' "<>" in the stored text marks where the value goes. With "T=<>C", Pos is
                        ' 3, the left part is "T=" and the right part is Len 5 - 3 - 1 = 1 char
                        ' "C". The result is the JS expression "T=" + Analog + "C". Text without a
                        ' marker becomes a plain literal.
                        Pos = InStr(OffText, "<>")

                        If Pos <> 0 Then
                            OffText = """" & LeftStr(OffText, Pos - 1) & """ + Analog " & " + """ & RightStr(OffText, Len(OffText) - Pos - 1) & """"
                        Else
                            OffText = """" & OffText & """"
                        End If

                        TempStr = TempStr & indent & "    document.getElementById('" & TextName & "').innerHTML = " & OffText & ";" & Chr(13) & Chr(10)

                        TempStr = TempStr & "    }" & Chr(13) & Chr(10)

                    Case 95

                        ' The index continues after the points used by ID 15. It starts at 16 and
                        ' steps 8 per module address, so ModuleAdd 2 with ModulePoint 3 gives 16 +
                        ' 8 + 3 = 27.
                        Module_ = "SVa" & Format$(16 + 8 * (.ModuleAdd - 1) + .ModulePoint) & "c1p1"
                        AnalogID = Module_ & "_" & Format$(Counter)
                        ImageName = Module_ & "_i" & Format$(Counter)
                        TextName = Module_ & "_l" & Format(Counter)

                        TempStr = TempStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != null ) {" & Chr(13) & Chr(10)

                        ' Points 1 and 5 are shown raw. Points 2, 3 and 6 are read as signed
                        ' 16-bit, so 65535 becomes -1. Other points are shown raw as well.
                        Select Case .ModulePoint
                            Case 1, 5

                            Case 2, 3, 6
                                TempStr = TempStr & indent & "    if(Analog > 32767) {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        Analog = Analog - 65536;" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                            Case 4
                                TempStr = TempStr & indent & "    if(Analog > 32767) {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        Analog = Analog - 65536;" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                                ' Point 4 is signed and scaled by 1/1000 before rounding. Raw
                                ' 64036 becomes -1500, then -1.5, and with Decimals 2 it shows
                                ' "-1.50".
                                TempStr = TempStr & indent & "    Analog = Analog / 1000;" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    Analog = Analog.toFixed(" & Format$(.Decimals) & ");" & Chr(13) & Chr(10)
                        End Select

                        OffText = ByteArrayToString(.IconOffText)

                        Pos = InStr(OffText, "<>")

                        If Pos <> 0 Then
                            OffText = """" & LeftStr(OffText, Pos - 1) & """ + Analog " & " + """ & RightStr(OffText, Len(OffText) - Pos - 1) & """"
                        Else
                            OffText = """" & OffText & """"
                        End If

                        TempStr = TempStr & indent & "    document.getElementById('" & TextName & "').innerHTML = " & OffText & ";" & Chr(13) & Chr(10)

                        TempStr = TempStr & "    }" & Chr(13) & Chr(10)
                    ' This ID emits nothing for the entry.
                    Case 144

                End Select
                ' The labelled sections below are reached only by GoTo. An entry that falls out of
                ' the Select skips them here.
                Continue For

' Entered only by GoTo from the IDs that need a full channel and point in the digital name.
' Control then runs on into DigitalStatus.
DigitalOut:
                Module_ = "DOa" & Format$(.ModuleAdd) & "c" & Format$(.ModuleChannel) & "p" & Format$(.ModulePoint)

' Every key and element id for this entry is derived from Module_ and Counter, with "_i" for the
' image and "_l" for the text.
DigitalStatus:
                AnalogID = Module_ & "_" & Format$(Counter)
                ImageName = Module_ & "_i" & Format$(Counter)
                TextName = Module_ & "_l" & Format(Counter)

                ' Bit 1 of Flag enables the image and bit 2 the text. With neither bit set, the
                ' entry is skipped before any JS is emitted for it.
                If (.Flag And 3) = 0 Then
                    Continue For
                End If

                'Buffer the Icon Name & path
                IconName1 = ByteArrayToString(.IconOffName)
                IconName2 = ByteArrayToString(.IconOnName)

                Text0 = ByteArrayToString(.IconOffText)
                Text1 = ByteArrayToString(.IconOnText)

                ' Targets 0 and 3 read with getXMLValue, which gives null on a miss, and compare
                ' with the string '1'. Other targets use getPHPValue, which gives -1 on a miss,
                ' and compare with the number 1.
                If ProjectTarget = 0 Or ProjectTarget = 3 Then
                    TempStr = TempStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != null ) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "    if( Analog == '1') {" & Chr(13) & Chr(10)
                Else
                    TempStr = TempStr & "    if( (Analog = getPHPValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != -1) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "    if( Analog == 1) {" & Chr(13) & Chr(10)
                End If

                ' The icon is emitted as its position in imgArray, found at generation time, so
                ' the script holds a fixed index into images and not a file name.
                If (.Flag And 1) <> 0 Then 'Just the image
                    TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName2)) & "].src;" & Chr(13) & Chr(10)

                    ' Bit 16 makes the image blink while the bit is on. The emitted check on
                    ' BlinkObject[name] makes the blink call only when that entry is not already
                    ' set.
                    If (.Flag And 16) <> 0 Then
                        TempStr = TempStr & indent & "        if ( !BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'blink');" & Chr(13) & Chr(10)
                    End If

                End If

                If (.Flag And 2) <> 0 Then 'Just the text

                    ' The on text is placed between double quotes as stored, so the page shows it
                    ' literally without any value substitution.
                    TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = """ & Text1 & """;" & Chr(13) & Chr(10)

                    If (.Flag And 32) <> 0 Then
                        TempStr = TempStr & indent & "        if ( !BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'blink');" & Chr(13) & Chr(10)
                    End If

                End If

                ' Off state. It shows the off icon and off text and stops blinking; bit 32
                ' controls blinking of the text in the same way bit 16 does for the image.
                TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)

                If (.Flag And 1) <> 0 Then 'Just the image
                    TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName1)) & "].src;" & Chr(13) & Chr(10)

                    If (.Flag And 16) <> 0 Then
                        TempStr = TempStr & indent & "        if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                    End If

                End If

                If (.Flag And 2) <> 0 Then 'Just the text
                    TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = """ & Text0 & """;" & Chr(13) & Chr(10)

                    If (.Flag And 32) <> 0 Then
                        TempStr = TempStr & indent & "        if ( BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'noblink');" & Chr(13) & Chr(10)
                    End If

                End If

                ' Closes the on/off if and then the outer read test, in that order.
                TempStr = TempStr & "        }" & Chr(13) & Chr(10)

                TempStr = TempStr & "    }" & Chr(13) & Chr(10)

                Continue For

' Reached from the Select and also re-entered from the colour passes below. Module_ may hold a
' different point on each pass, so the ids are rebuilt every time.
AnalogStatus:
                AnalogID = Module_ & "_" & Format$(Counter)
                ImageName = Module_ & "_i" & Format$(Counter)
                TextName = Module_ & "_l" & Format(Counter)

                ' An analog entry is kept when it shows an image or text, or when it drives a
                ' built-in object such as a bar or slider.
                If Not ((.Flag And 3) <> 0 Or .BuiltInID <> 0) Then
                    Continue For
                End If

                ' TwoComplement is reset before each read only when the field range goes negative.
                ' Without this reset, a flag left over from an earlier block would negate this
                ' value.
                If FieldZeroValue < 0 Then
                    TempStr = TempStr & "    TwoComplement = 0" & Chr(13) & Chr(10)
                End If

                If ProjectTarget = 0 Or ProjectTarget = 3 Then
                    TempStr = TempStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != null ) {" & Chr(13) & Chr(10)
                Else
                    TempStr = TempStr & "    if( (Analog = getPHPValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != -1) {" & Chr(13) & Chr(10)
                End If

                If FieldZeroValue < 0 Then
                    ' Converts a raw value of 32768 or more to its 16-bit magnitude and remembers
                    ' the sign. 65535 ^ 0xFFFF is 0, plus 1 gives 1, so the value is read as -1.
                    ' The sign is applied again after scaling.
                    TempStr = TempStr & indent & "    if (Analog >= 32768) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        Analog = Analog ^ 0xFFFF" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        Analog = Analog + 1" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        TwoComplement = 1" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                End If

                'Shift the value down to the first bit of the mask
                ModMask = Mask
                ' Counts the trailing zero bits of Mask to find where the field starts. Mask
                ' 0x0F00 gives ShiftCount 8 and ModMask 15. Mask 0 leaves the loop with ShiftCount
                ' 1 and ModMask 0.
                ShiftCount = 0
                Do While (ModMask And 1) = 0
                    ShiftCount += 1
                    ModMask \= 2
                    If ModMask = 0 Then
                        Exit Do
                    End If
                Loop

                If ShiftCount <> 0 Then
                    ' Drops the bits below the field. For ShiftCount 8, 65535 Xor 255 is 65280, so
                    ' this emits "(Analog & 0xFF00) / 256", and the division is exact because the
                    ' low bits are cleared.
                    TempStr = TempStr & indent & "    Analog = (Analog & 0x" & RightStr("0000" & Hex(65535 Xor CInt(2 ^ ShiftCount - 1)), 4) & ") / " & Format$(2 ^ ShiftCount) & ";" & Chr(13) & Chr(10)
                End If

                ' Keeps only the field width. Continuing the example, "Analog & 15" leaves the
                ' 4-bit field from bits 8 to 11.
                TempStr = TempStr & indent & "    Analog = Analog & " & Format$(ModMask) & ";" & Chr(13) & Chr(10)

                ' For Command 12 the unscaled field value is kept, so that the later comparisons
                ' with .Value use raw integers and not the scaled, rounded number.
                If .Command = 12 Then
                    TempStr = TempStr & indent & "    XMLValue = Analog;" & Chr(13) & Chr(10)
                End If

                ' Linear map from the field range to the engineering range. With Zero 0, FullScale
                ' 100, FieldZero 0, FieldFullScale 4095 and Analog 2048, the result is 2048 * 100
                ' / 4095, about 50.01.
                TempStr = TempStr & indent & "    Analog = " & FormatPoint(ZeroValue, "") & " + ( Analog - " & FormatPoint(FieldZeroValue, "") & " ) * (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FieldFullScaleValue, "") & " - " & FormatPoint(FieldZeroValue, "") & ");" & Chr(13) & Chr(10)

                ' Applies the remembered sign to the scaled magnitude.
                If FieldZeroValue < 0 Then
                    TempStr = TempStr & indent & "    if (TwoComplement == 1) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        Analog = -Analog" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                End If

                ' toFixed turns the value into a string with .Decimals places. The JS comparisons
                ' below with numbers rely on that string being converted back to a number.
                TempStr = TempStr & indent & "    Analog = Analog.toFixed(" & Format$(.Decimals) & ");" & Chr(13) & Chr(10)

                OffText = ByteArrayToString(.IconOffText)
                OnText = ByteArrayToString(.IconOnText)

                ' Zero padding is emitted only when a text shows the value through "<>" and Digits
                ' is non-zero. With Digits 3, "7.5" first becomes "07.5" (below 100) and then
                ' "007.5" (below 10).
                If (InStr(OffText, "<>") <> 0 Or InStr(OnText, "<>") <> 0) AndAlso .Digits <> 0 Then
                    TempStr = TempStr & indent & "    for( Digits = " & Format$(.Digits - 1) & "; Digits > 0; Digits --) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        if(Analog < Math.pow(10,Digits)) {" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "            Analog = '0' + Analog;" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "        }" & Chr(13) & Chr(10)
                    TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                End If

                Pos = InStr(OffText, "<>")

                ' Same "<>" substitution as the built-in ID cases. It turns the off text into a JS
                ' expression.
                If Pos <> 0 Then
                    OffText = """" & LeftStr(OffText, Pos - 1) & """ + Analog " & " + """ & RightStr(OffText, Len(OffText) - Pos - 1) & """"
                Else
                    OffText = """" & OffText & """"
                End If

                ' An empty on text stays empty, and the text section below uses that to show only
                ' the off text.
                If OnText <> "" Then
                    Pos = InStr(OnText, "<>")

                    If Pos <> 0 Then
                        OnText = """" & LeftStr(OnText, Pos - 1) & """ + Analog " & " + """ & RightStr(OnText, Len(OnText) - Pos - 1) & """"
                    Else
                        OnText = """" & OnText & """"
                    End If
                End If

                'Check for an analog status animation
                IconName1 = ByteArrayToString(.IconOffName)
                IconName2 = ByteArrayToString(.IconOnName)
                ' Image state is chosen by an exact raw match with .Value for Command 12. In every
                ' other case it is chosen by a non-zero scaled value, so 0.00 shows the off icon.
                If ((.Flag And 1) <> 0) Then

                    If .Command = 12 Then
                        TempStr = TempStr & indent & "    if(XMLValue == " & Format$(.Value) & ") {" & Chr(13) & Chr(10)
                        TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName2)) & "].src;" & Chr(13) & Chr(10)
                        If (.Flag And 16) <> 0 Then
                            TempStr = TempStr & indent & "        if ( !BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'blink');" & Chr(13) & Chr(10)
                        End If
                        TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)
                        TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName1)) & "].src;" & Chr(13) & Chr(10)
                        If (.Flag And 16) <> 0 Then
                            TempStr = TempStr & indent & "        if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If
                        TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                    Else
                        ' "Analog != 0" compares the string from toFixed as a number, so "0.0"
                        ' counts as off and "0.1" as on.
                        TempStr = TempStr & indent & "    if(Analog != 0) {" & Chr(13) & Chr(10)
                        TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName2)) & "].src;" & Chr(13) & Chr(10)
                        If (.Flag And 16) <> 0 Then
                            TempStr = TempStr & indent & "        if ( !BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'blink');" & Chr(13) & Chr(10)
                        End If
                        TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)
                        TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName1)) & "].src;" & Chr(13) & Chr(10)
                        If (.Flag And 16) <> 0 Then
                            TempStr = TempStr & indent & "        if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If
                        TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                    End If

                End If

                'Check for a string status animation
                If (.BuiltInID <> 4) And (.BuiltInID <> 5) And (.BuiltInID <> 8) And (.BuiltInID <> 9) Then
                    ' Text output is skipped for built-in IDs 4, 5, 8 and 9, whose passes are used
                    ' to collect colour channels.
                    If (.Flag And 2) <> 0 Then 'Just the text
                        ' The two-state text follows the same rule as the image above: an exact
                        ' raw match for Command 12, otherwise a non-zero value.
                        If OnText <> "" Then
                            If .Command = 12 Then
                                TempStr = TempStr & indent & "    if(XMLValue == " & Format$(.Value) & ") {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = " & OnText & ";" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = " & OffText & ";" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)

                            Else
                                TempStr = TempStr & indent & "    if(Analog != 0) {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = " & OnText & ";" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = " & OffText & ";" & Chr(13) & Chr(10)
                                TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)
                            End If
                        Else

                            ' With no on text, the off text, usually holding the "<>" value, is
                            ' written on every update.
                            TempStr = TempStr & indent & "    document.getElementById('" & TextName & "').innerHTML = " & OffText & ";" & Chr(13) & Chr(10)

                        End If
                    End If

                End If

                'Bargraf workaround for built in objects

                If (.BuiltInID <> 0) Then

                    ' Built-in objects reuse the scaled Analog. This happens after the texts, so
                    ' the changes made here to Analog do not affect what was already shown.
                    Select Case .BuiltInID
                        'analog bargraphs
                        Case 1, 2

                            ' Moves the value so that ZeroValue maps to 0 before it is turned into
                            ' pixels.
                            TempStr = TempStr & indent & "    Analog = Analog - " & FormatPoint(ZeroValue, "") & ";" & Chr(13) & Chr(10)

                            Select Case .BuiltInID
                                'vertical bar
                                Case 1
                                    ' Vertical bar height in pixels, clamped to the image height.
                                    ' With ImageY0 10, ImageY1 110, range 0 to 50 and value 25: 25
                                    ' * 100 / 50 = 50 px.
                                    TempStr = TempStr & indent & "    Analog = Analog * " & Format$(.ImageY1 - .ImageY0) & "/" & FormatPoint(FullScaleValue - ZeroValue, "") & ";" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "    if (Analog > " & Format$(.ImageY1 - .ImageY0) & ") Analog = " & Format$(.ImageY1 - .ImageY0) & ";" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "    if (Analog < 0 ) Analog = 0;" & Chr(13) & Chr(10)

                                    'horizontal bar
                                Case 2
                                    ' Horizontal bar width in pixels, clamped between 0 and the
                                    ' image width in the same way.
                                    TempStr = TempStr & indent & "    Analog = Analog * " & Format$(.ImageX1 - .ImageX0) & " / " & FormatPoint(FullScaleValue - ZeroValue, "") & ";" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "    if (Analog > " & Format$(.ImageX1 - .ImageX0) & ") Analog = " & Format$(.ImageX1 - .ImageX0) & ";" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "    if (Analog < 0 ) Analog = 0;" & Chr(13) & Chr(10)
                            End Select

                            ' Draws the bar rectangle on element "<Module_>_b<Counter>". The
                            ' arguments are x, y, width, height and then two rgba colours.
                            TempStr = TempStr & indent & "    refreshRectangle('"
                            TempStr = TempStr & Module_ & "_b" & Format$(Counter)
                            TempStr = TempStr & "',"
                            Select Case .BuiltInID

                                Case 1
                                    TempStr = TempStr & Format$(.ImageX0) & ","
                                    ' The vertical bar grows upward from the bottom edge. Its top
                                    ' is ImageY1 minus the height, and its full width is kept. The
                                    ' horizontal bar grows right from ImageX0 with the full
                                    ' height.
                                    TempStr = TempStr & Format$(.ImageY1) & "-Analog,"
                                    TempStr = TempStr & Format$(.ImageX1 - .ImageX0) & ","
                                    TempStr = TempStr & "Analog,"

                                Case 2
                                    TempStr = TempStr & Format$(.ImageX0) & ","
                                    TempStr = TempStr & Format$(.ImageY0) & ","
                                    TempStr = TempStr & "Analog,"
                                    TempStr = TempStr & Format$(.ImageY1 - .ImageY0) & ","

                            End Select

                            'rgba color1 (aarrggbb)
                            TempStr = TempStr & """rgba("
                            ' Colours are stored as aarrggbb. &H80FF0000 gives red 255, green 0
                            ' and blue 0.
                            TempStr = TempStr & Format$(((.BuiltinColor2) And &HFF0000) \ &H10000)
                            TempStr = TempStr & ","
                            TempStr = TempStr & Format$(((.BuiltinColor2) And &HFF00) \ &H100)
                            TempStr = TempStr & ","
                            TempStr = TempStr & Format$(((.BuiltinColor2) And &HFF))
                            TempStr = TempStr & ","
                            ' Alpha is the top byte divided by 255. The final And &HFF keeps the
                            ' byte in the range 0 to 255 even if the shifted value comes out
                            ' negative, so &H80 gives 128 / 255, written as "0.5".
                            TempStr = TempStr & FormatPoint(CSng((((.BuiltinColor2 And &HFF000000) \ &H1000000) And &HFF) / 255), "0.0")
                            TempStr = TempStr & ")"""
                            TempStr = TempStr & ","

                            TempStr = TempStr & """rgba("
                            TempStr = TempStr & Format$(((.BuiltinColor3) And &HFF0000) \ &H10000)
                            TempStr = TempStr & ","
                            TempStr = TempStr & Format$(((.BuiltinColor3) And &HFF00) \ &H100)
                            TempStr = TempStr & ","
                            TempStr = TempStr & Format$(((.BuiltinColor3) And &HFF))
                            TempStr = TempStr & ","
                            TempStr = TempStr & FormatPoint(CSng((((.BuiltinColor3 And &HFF000000) \ &H1000000) And &HFF) / 255), "0.0")
                            TempStr = TempStr & ")"""
                            TempStr = TempStr & ");" & Chr(13) & Chr(10)

                        ' Horizontal sliders, moved only when bit 1 of BuiltInFlag is set. IDs 6,
                        ' 3, 16 and 7 map the range onto 100, 200, 300 and 400 pixels.
                        Case 6
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateXPosition(100 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 3
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateXPosition(200 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 16
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateXPosition(300 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 7
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateXPosition(400 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If

                        ' Vertical sliders on 100, 200, 300 or 400 pixels are inverted so that the
                        ' top means full scale. For ID 11 with range 0 to 10 and value 2.5, the
                        ' position is 100 - 25 = 75.
                        Case 11
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateYPosition(100 - 100 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 10
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateYPosition(200 - 200 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 17
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateYPosition(300 - 300 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If
                        Case 12
                            If (.BuiltInFlag And 1) <> 0 Then
                                TempStr = TempStr & indent & "    slider" & Format$(Counter) & ".updateYPosition(400 - 400 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & Chr(13) & Chr(10)
                            End If

                        ' Colour objects read three consecutive points as red, green and blue.
                        ' Each pass stores one channel, closes its read block and jumps back to
                        ' AnalogStatus with the next point.
                        Case 4, 5, 8, 9

                            If .ModuleID = 128 Then
                                ' First pass: stores red and closes the read block opened by this
                                ' pass. It then advances ScanRA so that the next pass reads point
                                ' + 1.
                                If ScanRA = 0 Then
                                    TempStr = TempStr & indent & "    red = Analog;" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "}" & Chr(13) & Chr(10)

                                    ScanRA += 1

                                    ' ModuleAdd 1 with ModulePoint 2 reads RAa18, then RAa19 and
                                    ' RAa20. Each jump emits a new read block with the same mask
                                    ' and scaling.
                                    Module_ = "RAa" & Format$(16 * .ModuleAdd + .ModulePoint + ScanRA) & "c1p1"
                                    GoTo AnalogStatus
                                ElseIf ScanRA = 1 Then
                                    TempStr = TempStr & indent & "    green = Analog;" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "}" & Chr(13) & Chr(10)

                                    ScanRA += 1

                                    Module_ = "RAa" & Format$(16 * .ModuleAdd + .ModulePoint + ScanRA) & "c1p1"

                                    GoTo AnalogStatus
                                Else
                                    ' Third pass: Module_ goes back to the base point, so the
                                    ' drawn element id matches the first point, for example
                                    ' "RAa18c1p1_b<Counter>". The read block stays open and is
                                    ' closed at the shared brace after End Select.
                                    Module_ = "RAa" & Format$(16 * .ModuleAdd + .ModulePoint) & "c1p1"
                                    TextName = Module_ & "_b" & Format$(Counter)

                                    TempStr = TempStr & indent & "    blue = Analog;" & Chr(13) & Chr(10)
                                    ' IDs 4 and 8 draw a border in the collected colour, and IDs 5
                                    ' and 9 draw a crown.
                                    If .BuiltInID = 4 Or .BuiltInID = 8 Then
                                        TempStr = TempStr & "        drawBorder(document.getElementById('" & TextName & "'), 'rgb(' + red + ',' + green + ',' + blue + ')' );" & Chr(13) & Chr(10)
                                    Else
                                        TempStr = TempStr & "        drawCrown(document.getElementById('" & TextName & "'), 'rgb(' + red + ',' + green + ',' + blue + ')' );" & Chr(13) & Chr(10)
                                    End If

                                End If

                            ' Same three-pass sequence for ID 176 addresses, stepping by one from
                            ' 256 * ModuleAdd + ModulePoint.
                            ElseIf .ModuleID = 176 Then

                                If ScanMW = 0 Then
                                    TempStr = TempStr & indent & "    red = Analog;" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "}" & Chr(13) & Chr(10)

                                    ScanMW += 1

                                    Module_ = "MWa" & Format$(256 * .ModuleAdd + .ModulePoint + ScanMW) & "c1p1"
                                    GoTo AnalogStatus

                                ElseIf ScanMW = 1 Then
                                    TempStr = TempStr & indent & "    green = Analog;" & Chr(13) & Chr(10)
                                    TempStr = TempStr & indent & "}" & Chr(13) & Chr(10)

                                    ScanMW += 1

                                    Module_ = "MWa" & Format$(256 * .ModuleAdd + .ModulePoint + ScanMW) & "c1p1"
                                    GoTo AnalogStatus

                                Else
                                    Module_ = "MWa" & Format$(256 * .ModuleAdd + .ModulePoint) & "c1p1"
                                    TextName = Module_ & "_b" & Format$(Counter)

                                    TempStr = TempStr & indent & "    blue = Analog;" & Chr(13) & Chr(10)
                                    If .BuiltInID = 4 Or .BuiltInID = 8 Then
                                        TempStr = TempStr & "        drawBorder(document.getElementById('" & TextName & "'), 'rgb(' + red + ',' + green + ',' + blue + ')' );" & Chr(13) & Chr(10)
                                    Else
                                        TempStr = TempStr & "        drawCrown(document.getElementById('" & TextName & "'), 'rgb(' + red + ',' + green + ',' + blue + ')' );" & Chr(13) & Chr(10)
                                    End If

                                End If
                            End If

                    End Select

                End If

                ' Closes the read block opened in this section, or the last one opened by a colour
                ' sequence.
                TempStr = TempStr & "    }" & Chr(13) & Chr(10)
                Continue For

' Two-bit states always read the word of "AOa<add>c1p1". ModulePoint only chooses which bit pair
' of that word is used.
TwoBitStatus:
                Module_ = "AOa" & Format$(.ModuleAdd) & "c1p1"
                AnalogID = Module_ & "_" & Format$(Counter)
                ImageName = Module_ & "_i" & Format$(Counter)
                TextName = Module_ & "_l" & Format(Counter)
                TempStr = TempStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(AnalogID, Counter) & "')) != null ) {" & Chr(13) & Chr(10)
                ' Point 1 uses bits 0 and 1, point 2 bits 2 and 3, points 3 and 5 bits 4 and 5,
                ' and points 4 and 7 bits 6 and 7. For ID 10, point 3 uses bits 2 and 3. Any other
                ' point leaves the word unmasked.
                Select Case .ModulePoint
                    Case 1
                        TempStr = TempStr & indent & "    Analog = Analog & 0x0003;" & Chr(13) & Chr(10)
                    Case 2
                        TempStr = TempStr & indent & "    Analog = (Analog & 0x000C) / 4;" & Chr(13) & Chr(10)
                    Case 3
                        ' Example: word 0x24 with point 3 on another ID gives (0x24 & 0x30) / 16 =
                        ' 2, which selects the alternate state.
                        If .ModuleID = 10 Then
                            TempStr = TempStr & indent & "    Analog = (Analog & 0x000C) / 4;" & Chr(13) & Chr(10)
                        Else
                            TempStr = TempStr & indent & "    Analog = (Analog & 0x0030) / 16;" & Chr(13) & Chr(10)
                        End If
                    Case 5
                        TempStr = TempStr & indent & "    Analog = (Analog & 0x0030) / 16;" & Chr(13) & Chr(10)
                    Case 4, 7
                        TempStr = TempStr & indent & "    Analog = (Analog & 0x00C0) / 64;" & Chr(13) & Chr(10)
                End Select

                ' The read block is already open here, unlike in DigitalStatus, so it is closed
                ' before the entry is skipped.
                If (.Flag And 3) = 0 Then
                    TempStr = TempStr & "    }" & Chr(13) & Chr(10)
                    Continue For
                End If

                ' State 2 shows the alternate icon and text, state 1 the on icon and text, and any
                ' other value the off ones.
                TempStr = TempStr & indent & "    if(Analog == 2) {" & Chr(13) & Chr(10)

                If (.Flag And 1) <> 0 Then ' only image
                    AltName = ByteArrayToString(.IconAltName)
                    TempStr = TempStr & indent & "        document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & AltName)) & "].src;" & Chr(13) & Chr(10)

                    If (.Flag And 16) <> 0 Then ' blink

                        ' In state 2, commands 6 and 9 blink and every other command stops
                        ' blinking.
                        If .Command = 6 Or .Command = 9 Then
                            TempStr = TempStr & indent & "        if ( !BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'blink');" & Chr(13) & Chr(10)
                        Else
                            TempStr = TempStr & indent & "        if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If
                    End If
                End If

                If (.Flag And 2) <> 0 Then 'Just the text
                    TempStr = TempStr & indent & "        document.getElementById('" & TextName & "').innerHTML = """ & ByteArrayToString(.IconAltText) & """;" & Chr(13) & Chr(10)

                    ' The alternate text blinks only when both bit 32 and bit 16 of Flag are set.
                    If ((.Flag And 32) <> 0) AndAlso ((.Flag And 16) <> 0) Then
                        If .Command = 6 Or .Command = 9 Then
                            TempStr = TempStr & indent & "        if ( !BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'blink');" & Chr(13) & Chr(10)
                        Else
                            TempStr = TempStr & indent & "        if ( BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If
                    End If
                End If

                TempStr = TempStr & indent & "    } else {" & Chr(13) & Chr(10)
                ' State 1 blinks for commands 5 and 8 only, using bit 16 for the image and bit 32
                ' for the text.
                TempStr = TempStr & indent & "        if(Analog == 1) {" & Chr(13) & Chr(10)

                If (.Flag And 1) <> 0 Then 'Just the image

                    ' Buffer the Icon Name & path
                    IconName2 = ByteArrayToString(.IconOnName)

                    TempStr = TempStr & indent & "            document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName2)) & "].src;" & Chr(13) & Chr(10)

                    If ((.Flag And 16) <> 0) AndAlso ((.Flag And 16) <> 0) Then
                        If .Command = 5 Or .Command = 8 Then
                            TempStr = TempStr & indent & "            if ( !BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'blink');" & Chr(13) & Chr(10)
                        Else
                            TempStr = TempStr & indent & "            if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If

                    End If
                End If

                If (.Flag And 2) <> 0 Then 'Just the text
                    TempStr = TempStr & indent & "            document.getElementById('" & TextName & "').innerHTML = """ & ByteArrayToString(.IconOnText) & """;" & Chr(13) & Chr(10)

                    If (.Flag And 32) <> 0 Then
                        If .Command = 5 Or .Command = 8 Then
                            TempStr = TempStr & indent & "            if ( !BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'blink');" & Chr(13) & Chr(10)
                        Else
                            TempStr = TempStr & indent & "            if ( BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'noblink');" & Chr(13) & Chr(10)
                        End If

                    End If
                End If

                TempStr = TempStr & indent & "        } else {" & Chr(13) & Chr(10)

                ' Off state: shows the off icon and off text and always stops blinking.
                If (.Flag And 1) <> 0 Then 'Just the image
                    ' Buffer the Icon Name & path
                    IconName1 = ByteArrayToString(.IconOffName)
                    TempStr = TempStr & indent & "            document.getElementById('" & ImageName & "').src = images[" & Format$(Array.IndexOf(imgArray, BlinkName & IconName1)) & "].src;" & Chr(13) & Chr(10)

                    If (.Flag And 16) <> 0 Then
                        TempStr = TempStr & indent & "            if ( BlinkObject['" & ImageName & "'] ) BlinkObject('" & ImageName & "', 'noblink');" & Chr(13) & Chr(10)
                    End If
                End If

                If (.Flag And 2) <> 0 Then 'Just the text
                    TempStr = TempStr & indent & "            document.getElementById('" & TextName & "').innerHTML = """ & ByteArrayToString(.IconOffText) & """;" & Chr(13) & Chr(10)

                    If (.Flag And 32) <> 0 Then
                        TempStr = TempStr & indent & "            if ( BlinkObject['" & TextName & "'] ) BlinkObject('" & TextName & "', 'noblink');" & Chr(13) & Chr(10)
                    End If
                End If

                ' Closes the inner else, the outer if/else and then the read block, in that order.
                TempStr = TempStr & indent & "        }" & Chr(13) & Chr(10)

                TempStr = TempStr & indent & "    }" & Chr(13) & Chr(10)

                TempStr = TempStr & "    }" & Chr(13) & Chr(10)
                Continue For

            End With

        Next Counter

        'Add the first control call to setup.xml and config.xml loaded with AJAX
        If ProjectTarget = 3 Then
            ' For target 3, every status update also passes the same data to processEvents after
            ' all animations are refreshed.
            TempStr = TempStr & "    processEvents(xmlData);" & Chr(13) & Chr(10)
        End If

        TempStr = TempStr & "}" & Chr(13) & Chr(10)

        ' The closing brace above ends updateStatus. The returned text contains only that one
        ' function.
        Return TempStr

    End Function

#End Region

End Module

' Builds, as plain strings, the JavaScript functions for a generated HTML page, driven by the
' global Animation array (AnimationNum entries). Each function concatenates lines into RetStr and
' returns the text for the caller to place in the page. The emitted functions depend on each
' other: LoadSlider declares and creates the sliderN objects that updateSlider later moves, and
' LoadPicker likewise creates the colorpickerN objects. Element ids and object names are built
' from the animation index n, so the HTML for element n must use the same index. ProjectTarget
' decides how polled values are read and which names file is polled.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module modHTML

    'Create JSFunction_HideElements
    Private Function JSFunction_HideElements() As String
        ' Emits one guarded block per animation, so HideElements shows only the parts of element n
        ' whose flag bits are set. Elements with clear bits are never touched by this function.
        Dim RetStr As String
        Dim n As Integer
        Dim objNum, objLabel, objSNFeedback, BuiltInID, strIconOff, strIconOn As String

        objNum = ""
        objLabel = ""
        BuiltInID = ""
        RetStr = ""
        objSNFeedback = ""
        strIconOff = ""
        strIconOn = ""

        RetStr = RetStr & "function HideElements() {" & vbNewLine
        RetStr = RetStr & "    var Visible;" & vbNewLine
        RetStr = RetStr & vbNewLine

        'Check animation elements
        For n = 0 To AnimationNum - 1
            'HTML kind of object identification
            objNum = "div_i" & VB.Format(n)
            objLabel = "div_l" & VB.Format(n)
            BuiltInID = "div_c" & VB.Format(n)

            'Add Hide javascript function
            RetStr = RetStr & "    if ( SetVisibility(" & VB.Format(Animation(n).Flag And &H1F0000, "") & ") ) {" & vbNewLine

            ' Bit &H1 controls the icon div and bit &H2 the label div, so Flag &H3 makes both
            ' visible when the condition holds.
            If Animation(n).Flag And &H1 Then RetStr = RetStr & "        document.getElementById('" & objNum & "').style.visibility = 'visible';" & vbNewLine
            If Animation(n).Flag And &H2 Then RetStr = RetStr & "        document.getElementById('" & objLabel & "').style.visibility = 'visible';" & vbNewLine

            'Builtin
            If (Animation(n).BuiltInID <> 0) Then
                ' Any nonzero BuiltInID has a div_c container that is shown along with the icon
                ' and label.
                RetStr = RetStr & "        document.getElementById('" & BuiltInID & "').style.visibility = 'visible';" & vbNewLine
            End If

            RetStr = RetStr & "    }" & vbNewLine
        Next

        RetStr = RetStr & "}" & vbNewLine
        Return RetStr

    End Function

    'Create JSFunction_UpdateSliders
    Private Function JSFunction_UpdateSliders() As String
        ' Emits updateSlider(xmlData). For each slider animation it reads the raw value, applies
        ' the mask, scales it linearly, rounds it, then updates the icon, the label and the slider
        ' position. Animations whose ModuleID is not handled, and non-slider BuiltInIDs, emit
        ' nothing.
        Dim RetStr As String
        Dim n, i, j As Integer
        Dim FullScaleValue, ZeroValue, FieldFullScaleValue, FieldZeroValue As Single
        Dim Module_, imgPath, objValue, objNum, objLabel As String

        Module_ = ""
        objValue = ""
        objLabel = ""
        objNum = ""
        RetStr = ""

        ' Image lookups below use Array.IndexOf on imgArray with exact string matching, so this
        ' prefix must match how the entries in imgArray were built.
        imgPath = modPublic.RelativePath & "/img/"

        RetStr = RetStr & "function updateSlider(xmlData) {" & vbNewLine
        RetStr = RetStr & "    var Analog;" & vbNewLine
        RetStr = RetStr & "    var TwoComplement;" & vbNewLine
        RetStr = RetStr & "    var Digits;" & vbNewLine
        RetStr = RetStr & vbNewLine
        ' The emitted guard makes updateSlider a no-op when it is called without data.
        RetStr = RetStr & "    if(!xmlData) {" & vbNewLine
        RetStr = RetStr & "        return;" & vbNewLine
        RetStr = RetStr & "    }" & vbNewLine
        RetStr = RetStr & vbNewLine

        'Check animation elements
        For n = 0 To AnimationNum - 1
            'Get polling data
            ZeroValue = Animation(n).ZeroValue
            FullScaleValue = Animation(n).FullScaleValue
            FieldZeroValue = Animation(n).FieldZeroValue
            FieldFullScaleValue = Animation(n).FieldFullScaleValue
            j = Animation(n).Mask

            ' Builds the data key prefix from the module type. For example, &H80 with ModuleAdd 2
            ' and ModulePoint 3 gives "RAa35c1p1" (2*16+3).
            Select Case Animation(n).ModuleID
                Case &H80
                    Module_ = "RAa" & VB.Format(Animation(n).ModuleAdd * 16 + Animation(n).ModulePoint, "") & "c1p1"
                Case &HB0
                    ' &HB0 packs the address with a factor of 256 instead of 16, so ModuleAdd 1
                    ' with ModulePoint 5 gives "MWa261c1p1".
                    Module_ = "MWa" & VB.Format(Animation(n).ModuleAdd * 256 + Animation(n).ModulePoint, "") & "c1p1"
                Case &H30
                    Module_ = "AIa" & VB.Format(Animation(n).ModuleAdd, "") & _
                                      "c" & VB.Format(Animation(n).ModuleChannel, "") & "p1"
                Case &H40
                    Module_ = "AOa" & VB.Format(Animation(n).ModuleAdd, "") & _
                                      "c" & VB.Format(Animation(n).ModuleChannel, "") & "p1"
                ' For &HF3 only point 1 is treated as an analog output; any other point skips this
                ' animation entirely.
                Case &HF3
                    If Animation(n).ModulePoint = 1 Then
                        Module_ = "AOa" & VB.Format(Animation(n).ModuleAdd, "") & _
                                          "c" & VB.Format(Animation(n).ModuleChannel, "") & "p1"
                    Else
                        Continue For
                    End If
                Case Else
                    Continue For
            End Select

            ' objNum names the polled data value, objValue the icon img element and objLabel the
            ' label element, all suffixed with the index n.
            objNum = Module_ & "_" & VB.Format(n)
            objValue = Module_ & "_i" & VB.Format(n)
            objLabel = Module_ & "_l" & VB.Format(n)

            ' This BuiltInID list must match the lists in JSFunction_LoadSlider, because the
            ' sliderN object used below is only declared there.
            If Animation(n).BuiltInID = 6 Or Animation(n).BuiltInID = 3 Or Animation(n).BuiltInID = 16 Or Animation(n).BuiltInID = 7 Or _
               Animation(n).BuiltInID = 11 Or Animation(n).BuiltInID = 10 Or Animation(n).BuiltInID = 17 Or Animation(n).BuiltInID = 12 Then
                'Add UpdateSlider javascript function
                If (FieldZeroValue < 0) Then RetStr = RetStr & "    TwoComplement = 0" & vbNewLine
                If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                    ' WEBS and DFCP4 values are read as XML with null meaning absent. Other targets
                    ' are read with getPHPValue, where -1 means absent.
                    RetStr = RetStr & "    if( (Analog = getXMLValue(xmlData, '" & SetXMLValue(objNum, n) & "')) != null ) {" & vbNewLine
                Else
                    RetStr = RetStr & "    if( (Analog = getPHPValue(xmlData, '" & SetXMLValue(objNum, n) & "')) != -1) {" & vbNewLine
                End If
                ' When the field range starts below zero, raw values of 32768 or more are treated
                ' as 16-bit negatives. JavaScript ^ is XOR here, so 0xFFFF (65535) becomes 0 + 1 =
                ' 1, and TwoComplement is set so the sign can be restored after scaling.
                If (FieldZeroValue < 0) Then
                    RetStr = RetStr & indent & "    if (Analog >= 32768) {" & vbNewLine
                    RetStr = RetStr & indent & "        Analog = Analog ^ 0xFFFF" & vbNewLine
                    RetStr = RetStr & indent & "        Analog = Analog + 1" & vbNewLine
                    RetStr = RetStr & indent & "        TwoComplement = 1" & vbNewLine
                    RetStr = RetStr & indent & "    }" & vbNewLine
                End If

                'Clear not used bits
                i = j
                ' Counts the trailing zero bits of the mask, shifting i right each time, so that i
                ' ends up as the mask aligned to bit 0. A zero mask stops after one step with
                ' nShift 1 and i 0.
                Dim nShift As Integer = 0
                While (i And &H1) = 0
                    nShift = nShift + 1
                    i = i >> 1
                    If i = 0 Then Exit While ' prevents an infinite loop
                End While

                ' For mask &H0FF0, nShift is 4 and i is 255, so the emitted code is Analog =
                ' (Analog & 0xFFF0) / 16, followed by Analog & 255. Because the low bits are
                ' cleared first, the division is exact.
                If (nShift <> 0) Then RetStr = RetStr & indent & "    Analog = (Analog & 0x" & RightStr("0000" & Hex(65535 Xor CInt(2 ^ nShift - 1)), 4) & ") / " & VB.Format(2 ^ nShift, "") & ";" & vbNewLine
                RetStr = RetStr & indent & "    Analog = Analog & " & VB.Format(i, "") & ";" & vbNewLine

                'Calculate value
                RetStr = RetStr & indent & "    Analog = " & FormatPoint(ZeroValue, "") & " + ( Analog - " & FormatPoint(FieldZeroValue, "") & " ) * (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FieldFullScaleValue, "") & " - " & FormatPoint(FieldZeroValue, "") & ");" & vbNewLine

                ' The sign is reapplied only after scaling, because scaling used the magnitude
                ' produced by the two's complement step.
                If (FieldZeroValue < 0) Then
                    RetStr = RetStr & indent & "    if (TwoComplement == 1) {" & vbNewLine
                    RetStr = RetStr & indent & "        Analog = -Analog" & vbNewLine
                    RetStr = RetStr & indent & "    }" & vbNewLine
                End If

                'Round
                RetStr = RetStr & indent & "    Analog = Analog.toFixed(" & VB.Format(Animation(n).Decimals, "") & ");" & vbNewLine

                'Check Labels ............................................................................
                Dim tempOffLabel As String
                Dim tempOnLabel As String
                ' A "<>" inside a label text marks where the live value is inserted.
                tempOffLabel = ByteArrayToString(Animation(n).IconOffText)
                tempOnLabel = ByteArrayToString(Animation(n).IconOnText)

                ' Left-pads the value to Digits characters. With Digits 3 and value "7", the loop
                ' runs for 2 and then 1, giving "07" and then "007". Padding is emitted only when
                ' a label actually uses the value.
                If (InStr(tempOffLabel, "<>") <> 0 Or InStr(tempOnLabel, "<>") <> 0) AndAlso (Animation(n).Digits <> 0) Then
                    RetStr = RetStr & indent & "    for( Digits = " & VB.Format(Animation(n).Digits - 1, "") & "; Digits > 0; Digits --) {" & vbNewLine
                    RetStr = RetStr & indent & "        if(Analog < Math.pow(10,Digits)) {" & vbNewLine
                    RetStr = RetStr & indent & "            Analog = '0' + Analog;" & vbNewLine
                    RetStr = RetStr & indent & "        }" & vbNewLine
                    RetStr = RetStr & indent & "    }" & vbNewLine
                End If
                ' InStr is 1-based. For "T=<>C", i is 3, the left part is "T=" and the right part
                ' is Len 5 - 3 - 1 = 1 character, "C". The result is the JS expression "T=" +
                ' Analog  + "C".
                i = InStr(tempOffLabel, "<>")
                If i <> 0 Then
                    tempOffLabel = """" & LeftStr(tempOffLabel, i - 1) & """ + Analog  + """ & RightStr(tempOffLabel, Len(tempOffLabel) - i - 1) & """"
                Else
                    tempOffLabel = """" & tempOffLabel & """"
                End If
                ' An empty on-label stays empty rather than becoming "" in quotes. That emptiness
                ' selects the single-label branch further down.
                If tempOnLabel <> "" Then
                    i = InStr(tempOnLabel, "<>")
                    If i <> 0 Then
                        tempOnLabel = """" & LeftStr(tempOnLabel, i - 1) & """ + Analog  + """ & RightStr(tempOnLabel, Len(tempOnLabel) - i - 1) & """"
                    Else
                        tempOnLabel = """" & tempOnLabel & """"
                    End If
                End If
                '.........................................................................................

                'Icon and Label
                Dim tempOffName, tempOnName As String
                tempOffName = ByteArrayToString(Animation(n).IconOffName)
                tempOnName = ByteArrayToString(Animation(n).IconOnName)

                ' The icon swaps on whether the scaled value is nonzero. IndexOf returns -1 when
                ' the path is not in imgArray, and that -1 is written into the images[] index
                ' unchanged.
                If (Animation(n).Flag And &H1) Then
                    RetStr = RetStr & indent & "    if(Analog != 0) {" & vbNewLine
                    RetStr = RetStr & indent & "        document.getElementById('" & objValue & "').src = images[" & Array.IndexOf(imgArray, imgPath & tempOnName) & "].src;" & vbNewLine
                    RetStr = RetStr & indent & "    } else {" & vbNewLine
                    RetStr = RetStr & indent & "        document.getElementById('" & objValue & "').src = images[" & Array.IndexOf(imgArray, imgPath & tempOffName) & "].src;" & vbNewLine
                    RetStr = RetStr & indent & "    }" & vbNewLine
                End If

                ' With no on-label, the off-label is written on every update regardless of the
                ' value.
                If (Animation(n).Flag And &H2) Then
                    If tempOnLabel <> "" Then
                        RetStr = RetStr & indent & "    if(Analog != 0) {" & vbNewLine
                        RetStr = RetStr & indent & "        document.getElementById('" & objLabel & "').innerHTML = " & tempOnLabel & ";" & vbNewLine
                        RetStr = RetStr & indent & "    } else {" & vbNewLine
                        RetStr = RetStr & indent & "        document.getElementById('" & objLabel & "').innerHTML = " & tempOffLabel & ";" & vbNewLine
                        RetStr = RetStr & indent & "    }" & vbNewLine
                    Else
                        RetStr = RetStr & indent & "    document.getElementById('" & objLabel & "').innerHTML = " & tempOffLabel & ";" & vbNewLine
                    End If
                End If

                'Set slider
                Select Case Animation(n).BuiltInID
                    ' Horizontal sliders move across a span of 200 times the weight that
                    ' LoadSlider passes for the same BuiltInID. For example, ID 3 has weight 1 and
                    ' a span of 200, and the span times the value's fraction of the display range
                    ' gives the position.
                    Case 6
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateXPosition(100 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 3
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateXPosition(200 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 16
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateXPosition(300 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 7
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateXPosition(400 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 11
                        ' Vertical sliders invert the fraction, so the full-scale value sits at
                        ' position 0. For ID 11, the zero value maps to 100 and full scale to 0.
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateYPosition(100 - 100 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 10
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateYPosition(200 - 200 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 17
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateYPosition(300 - 300 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                    Case 12
                        RetStr = RetStr & indent & "    slider" & VB.Format(n) & ".updateYPosition(400 - 400 * (Analog - " & FormatPoint(ZeroValue, "") & ") / (" & FormatPoint(FullScaleValue, "") & " - " & FormatPoint(ZeroValue, "") & "));" & vbNewLine
                End Select

                ' Closes the value-present block opened by the getXMLValue or getPHPValue test, so
                ' nothing is updated for a missing value.
                RetStr = RetStr & "    }" & vbNewLine
            End If
        Next

        RetStr = RetStr & "}" & vbNewLine
        Return RetStr

    End Function

    'Create JSFunction_UpdateNames
    Private Function JSFunction_UpdateNames(ByVal fName As String) As String
        ' Emits updateNames, which copies scene names from the polled names data into labels,
        ' followed by StartPolling, which issues the first request for that data.
        Dim RetStr As String
        Dim n As Integer

        RetStr = ""

        RetStr = RetStr & "function updateNames(xmlData) {" & vbNewLine
        RetStr = RetStr & "    var Value;" & vbNewLine
        RetStr = RetStr & vbNewLine
        RetStr = RetStr & "    if(xmlData) {" & vbNewLine

        'Check elements
        For n = 0 To AnimationNum - 1
            ' Only &H90 animations whose off-label is exactly "<>" show a live name; labels that
            ' contain other text are left alone.
            If Animation(n).ModuleID = &H90 AndAlso ByteArrayToString(Animation(n).IconOffText) = "<>" Then
                ' The name is looked up by module address, so several animations with the same
                ' ModuleAdd show the same name.
                RetStr = RetStr & "        Value = getXMLValue(xmlData, 'sn_" & VB.Format(Animation(n).ModuleAdd, "") & "');" & vbNewLine
                RetStr = RetStr & "        document.getElementById('Scene_l" & VB.Format(n) & "').innerHTML = Value;" & vbNewLine
            End If
        Next

        RetStr = RetStr & "    }" & vbNewLine

        'Polling for names.xml
        RetStr = RetStr & SetPollingTask(fName)

        ' The output of SetPollingTask(fName) is placed inside updateNames after the data block,
        ' before this closing brace.
        RetStr = RetStr & "}" & vbNewLine

        RetStr = RetStr & "function StartPolling() {" & vbNewLine
        ' The request is delayed by 100 ms with setTimeout and sends its response to updateNames.
        ' On WEBS the scene folder comes from SceneDir() at run time.
        If ProjectTarget = Target.WEBS Then
            ' The timestamp makes every request URL unique, so the browser does not serve a cached
            ' names file. For targets other than WEBS and DFCP4, StartPolling has an empty body.
            RetStr = RetStr & "    setTimeout(""newAJAXCommand('" & modPublic.RelativePath & "/' + SceneDir() + '/NAMES.XML&' + new Date().getTime(), updateNames, false)"",100);" & vbNewLine
        ElseIf ProjectTarget = Target.DFCP4 Then
            ' DFCP4 always polls a fixed scene/names.xml path under the relative root.
            RetStr = RetStr & "    setTimeout(""newAJAXCommand('" & modPublic.RelativePath & "/scene/names.xml&' + new Date().getTime(), updateNames, false)"",100);" & vbNewLine
        End If
        RetStr = RetStr & "}" & vbNewLine

        Return RetStr

    End Function

    'Create JSFunction_LoadSlider
    Private Function JSFunction_LoadSlider() As String
        ' Emits global sliderN declarations, then LoadSlider, which constructs each slider.
        ' Globals are needed because updateSlider refers to the same names.
        Dim RetStr As String
        Dim n As Integer
        Dim id As String

        'Create slider objects
        RetStr = ""
        ' The BuiltInID set here and in the loop below must match the set in
        ' JSFunction_UpdateSliders, as that function's comment notes.
        For n = 0 To AnimationNum - 1
            If Animation(n).BuiltInID = 6 Or Animation(n).BuiltInID = 3 Or Animation(n).BuiltInID = 16 Or Animation(n).BuiltInID = 7 Or _
               Animation(n).BuiltInID = 11 Or Animation(n).BuiltInID = 10 Or Animation(n).BuiltInID = 17 Or Animation(n).BuiltInID = 12 Then
                RetStr = RetStr & "var slider" & VB.Format(n) & ";" & vbNewLine
            End If
        Next

        RetStr = RetStr & "function LoadSlider() {" & vbNewLine

        'Check animation elements
        For n = 0 To AnimationNum - 1
            'Create javascript object for sliders
            If Animation(n).BuiltInID = 6 Or Animation(n).BuiltInID = 3 Or Animation(n).BuiltInID = 16 Or Animation(n).BuiltInID = 7 Or _
                Animation(n).BuiltInID = 11 Or Animation(n).BuiltInID = 10 Or Animation(n).BuiltInID = 17 Or Animation(n).BuiltInID = 12 Then
                id = "AOa" & VB.Format(Animation(n).ModuleAdd, "") & _
                              "c" & VB.Format(Animation(n).ModuleChannel, "") & "p1"

                'slider<n> = new Slider(elmnt, weight, pos, decimals, flag);
                RetStr = RetStr & SetSlider(n)
                ' SetSlider(n) supplies the start of the constructor call. These lines append the
                ' weight and orientation (0 horizontal, 1 vertical), then the decimals and the
                ' flag, and finally the closing ");".
                If Animation(n).BuiltInID = 6 Then
                    RetStr = RetStr & ", 0.5, 0, "
                ElseIf Animation(n).BuiltInID = 3 Then
                    RetStr = RetStr & ", 1, 0, "
                ElseIf Animation(n).BuiltInID = 16 Then
                    RetStr = RetStr & ", 1.5, 0, "
                ElseIf Animation(n).BuiltInID = 7 Then
                    RetStr = RetStr & ", 2, 0, "
                ElseIf Animation(n).BuiltInID = 11 Then
                    RetStr = RetStr & ", 0.5, 1, "
                ElseIf Animation(n).BuiltInID = 10 Then
                    RetStr = RetStr & ", 1, 1, "
                ElseIf Animation(n).BuiltInID = 17 Then
                    RetStr = RetStr & ", 1.5, 1, "
                ElseIf Animation(n).BuiltInID = 12 Then
                    RetStr = RetStr & ", 2, 1, "
                End If
                ' Decimals goes through FormatPoint here, while updateSlider's toFixed uses
                ' VB.Format.
                RetStr = RetStr & FormatPoint(Animation(n).Decimals, "") & ", "
                ' 520093696 is &H1F000000, so only bits 24 to 28 of Flag are passed to the slider.
                RetStr = RetStr & VB.Format(Animation(n).Flag And 520093696, "")
                RetStr = RetStr & ");" & vbNewLine
            End If
        Next

        RetStr = RetStr & "}" & vbNewLine

        Return RetStr

    End Function

    'Create JSFunction_LoadPicker
    Private Function JSFunction_LoadPicker() As String
        ' Emits pagecentered, the global colorpickerN declarations and LoadPicker. LoadPicker
        ' loads at most one LC picker image and one CC picker image, and builds the pickers only
        ' once each image has finished loading.
        Dim RetStr As String
        Dim n As Integer
        Dim imgPath As String

        imgPath = modPublic.RelativePath & "/img/"

        'Add pagecentered var
        RetStr = ""
        ' Either bit &H2 of MapFlag or a positive UserPageFrame marks the page as centered.
        If (Info.MapFlag And &H2) Or (UserPageFrame > 0) Then
            RetStr = RetStr & "var pagecentered = true;" & vbNewLine
        Else
            RetStr = RetStr & "var pagecentered = false;" & vbNewLine
        End If

        'Create picker objects
        For n = 0 To AnimationNum - 1
            ' IDs 4 and 8 are LC pickers and 5 and 9 are CC pickers. Every one of them gets a
            ' global variable here.
            If Animation(n).BuiltInID = 4 Or Animation(n).BuiltInID = 5 Or Animation(n).BuiltInID = 8 Or Animation(n).BuiltInID = 9 Then
                RetStr = RetStr & "var colorpicker" & VB.Format(n) & ";" & vbNewLine
            End If
        Next

        'Create javascript code
        RetStr = RetStr & "function LoadPicker() {" & vbNewLine

        'Check for Picker LC objects
        For n = 0 To AnimationNum - 1
            ' The first LC picker found triggers a single shared image.
            If Animation(n).BuiltInID = 4 Or Animation(n).BuiltInID = 8 Then
                RetStr = RetStr & "    var lcpImg = new Image();" & vbNewLine
                RetStr = RetStr & "    lcpImg.onload = function() {" & vbNewLine

                'Create javascript object for Picker LC
                For i As Integer = n To AnimationNum - 1
                    ' The inner loop starts at the first match, so every later LC picker is also
                    ' created inside the same onload handler.
                    If Animation(i).BuiltInID = 4 Or Animation(i).BuiltInID = 8 Then
                        'colorpicker<x> = new Picker(elmnt, flag, height, anx, any, img);
                        RetStr = RetStr & SetPicker(i, "lcpImg")
                    End If
                Next

                RetStr = RetStr & "    }" & vbNewLine
                ' src is set after onload is assigned, so the handler is already in place when the
                ' image finishes loading.
                RetStr = RetStr & "    lcpImg.src = images[" & Array.IndexOf(imgArray, imgPath & "lcPicker.png") & "].src;" & vbNewLine
                ' Exit For keeps the LC image and its handler from being emitted more than once.
                Exit For
            End If
        Next

        'Check for Picker CC objects
        For n = 0 To AnimationNum - 1
            ' CC pickers follow the same one-image pattern, using a separate ccpImg and
            ' ccPicker.png.
            If Animation(n).BuiltInID = 5 Or Animation(n).BuiltInID = 9 Then
                RetStr = RetStr & "    var ccpImg = new Image();" & vbNewLine
                RetStr = RetStr & "    ccpImg.onload = function() {" & vbNewLine

                'Create javascript object for Picker CC
                For i As Integer = n To AnimationNum - 1
                    If Animation(i).BuiltInID = 5 Or Animation(i).BuiltInID = 9 Then
                        'colorpicker<x> = new Picker(elmnt, flag, height, anx, any, img);
                        RetStr = RetStr & SetPicker(i, "ccpImg")
                    End If
                Next

                RetStr = RetStr & "    }" & vbNewLine
                ' With no CC pickers, this block is never reached and no ccpImg is created.
                RetStr = RetStr & "    ccpImg.src = images[" & Array.IndexOf(imgArray, imgPath & "ccPicker.png") & "].src;" & vbNewLine
                Exit For
            End If
        Next

        RetStr = RetStr & "}" & vbNewLine

        Return RetStr

    End Function

End Module

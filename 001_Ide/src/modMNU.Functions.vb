' Builds the script text of the FUNC blocks for one page named by title, walking the Animation
' elements in several passes. The first pass writes a press and release handler pair for each
' element that can be touched. Later passes write the page's Update function and its Refresh
' function, and then one value function per element that Update and Refresh call by name. The
' SkipUpdate flags set around the Update pass decide which elements the Refresh and value passes
' include. All the text is returned as one concatenated string.
Option Strict Off
Option Explicit On
Partial Module modMNU

    ''' <summary>
    ''' Every generated name starts with title, and per-element names also carry the element index
    ''' i, so names such as &lt;title&gt;Fnc3D or &lt;title&gt;IVar12_3 differ between elements of
    ''' one page.
    ''' </summary>
    Private Function SetFUNC() As String

        Dim mskBand As UShort
        Dim zeroVal, fScale, fzero, fieldFull As Single
        Dim msk, n As Integer
        Dim cmd As UShort
        Dim tmp As String
        Dim i As Integer
        Dim x0, y0, width, height As Integer

        ' Marks module addresses whose reset line has already been written. It is indexed by
        ' ModuleAdd, so addresses must lie in 0..255.
        Dim bolRefElement(255) As Boolean

        SetFUNC = ""

        SetFUNC = SetFUNC & "// Functions" & vbCrLf

        ' The Show handler runs Update before showing the page, and points pRewind and pRefresh by
        ' name at this page's Show and Refresh functions.
        SetFUNC = SetFUNC & "FUNC(" & "Show" & title & ") { RUN(" & title & "Update); SHOW(" & title & "Pag); LOAD(pRewind>" & DQ & "Show" & title & DQ & "); LOAD(pRefresh>" & DQ & title & "Refresh" & DQ & "); }" & vbCrLf

        SetFUNC = SetFUNC & vbCrLf

        ' Each element gets at most one D/U handler pair. Through imageArea and keyFunc, the
        ' handler passes the element rectangle to keyPressed, while built-ins 3, 5, 6 and 16 get a
        ' pair that only runs the element's commands.
        For i = 0 To AnimationNum - 1

            ' Elements with a command take their rectangle from the image area when they show images
            ' and from the text area when they show text. Otherwise they go straight to the built-in check
            ' and skip the button module test.
            If Animation(i).Command <> 0 Then

                ''''''''''''''''''''''''''''''''''''''''''''
                '
                'Button on the images
                '
                ''''''''''''''''''''''''''''''''''''''''''''
                If (Animation(i).Flag And FLAG_IMAGES) <> 0 Then GoTo imageArea

                ' An element with a command but neither flag set can still get a handler, but only
                ' through its BuiltInID.
                If (Animation(i).Flag And FLAG_TEXT) = 0 Then GoTo checkBuiltIn

                'resolution

                x0 = Animation(i).TextX0
                y0 = Animation(i).TextY0
                ' Turns the corners into origin plus size: TextX0 20 and TextX1 120 give width
                ' 100.
                width = Animation(i).TextX1 - Animation(i).TextX0
                height = Animation(i).TextY1 - Animation(i).TextY0
                ' Jumps past the image rectangle, so the text values reach keyFunc unchanged.
                GoTo keyFunc

            End If

            ' Without a command, only map links and scenes get handlers, using the image area.
            Select Case Animation(i).ModuleID
                Case ID_MAP, ID_SCENE
                    GoTo imageArea
            End Select

checkBuiltIn:
            ' BuiltInID 0 leaves the element without any handler.
            If Animation(i).BuiltInID = 0 Then Continue For

            Select Case Animation(i).BuiltInID

                ' Built-ins 1 and 2 are handled like image buttons, with the image rectangle and
                ' keyPressed.
                Case 1, 2
                    GoTo imageArea

                ' These built-ins get handlers that run curReleased and the element commands, but
                ' pass no rectangle and never call keyPressed or keyReleased.
                Case 3, 6, 16

                    ' The D handler loads pFncU with the name of the matching U handler, pairing
                    ' press and release for this element.
                    SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "D) {" & vbCrLf
                    SetFUNC = SetFUNC & "    LOAD(pFncU>" & DQ & title & "Fnc" & Format(i) & "U" & DQ & ");" & vbCrLf
                    SetFUNC = SetFUNC & SetCommandDown(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf

                    SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "U) {" & vbCrLf
                    SetFUNC = SetFUNC & "    RUN(curReleased);" & vbCrLf
                    SetFUNC = SetFUNC & SetCommandUp(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf
                    Continue For

                ' Writes the same handler pair as cases 3, 6 and 16.
                Case 5

                    SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "D) {" & vbCrLf
                    SetFUNC = SetFUNC & "    LOAD(pFncU>" & DQ & title & "Fnc" & Format(i) & "U" & DQ & ");" & vbCrLf
                    SetFUNC = SetFUNC & SetCommandDown(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf

                    SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "U) {" & vbCrLf
                    SetFUNC = SetFUNC & "    RUN(curReleased);" & vbCrLf
                    SetFUNC = SetFUNC & SetCommandUp(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf
                    Continue For

                ' Any other built-in number gets no handler.
                Case Else
                    Continue For

            End Select

imageArea:
            'resolution
            x0 = Animation(i).ImageX0
            y0 = Animation(i).ImageY0
            ' Width and height are end minus start. A rectangle whose end is below its start gives
            ' a negative size, which is written out as it is.
            width = Animation(i).ImageX1 - Animation(i).ImageX0
            height = Animation(i).ImageY1 - Animation(i).ImageY0

' The key handlers are written on one line. Command text from SetCommandDown or SetCommandUp is
' added on a new line only when it is non-empty, so an element without commands gets single-line D
' and U functions.
keyFunc:
            SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "D) { "
            SetFUNC = SetFUNC & "LOAD(pFncU>" & DQ & title & "Fnc" & Format(i) & "U" & DQ & "); "
            ' FBCoord receives x, y, width and height, in that order, before keyPressed runs.
            SetFUNC = SetFUNC & "LOAD(FBCoord," & Format(x0) & "," & Format(y0) & "," & Format(width) & "," & Format(height) & "); "
            SetFUNC = SetFUNC & "RUN(keyPressed); "

            tmp = SetCommandDown(i)

            If tmp <> "" Then
                SetFUNC = SetFUNC & vbCrLf & tmp
            End If
            SetFUNC = SetFUNC & "}" & vbCrLf

            SetFUNC = SetFUNC & "FUNC(" & title & "Fnc" & Format(i) & "U) { "
            SetFUNC = SetFUNC & "RUN(keyReleased); "

            tmp = SetCommandUp(i)

            If tmp <> "" Then
                SetFUNC = SetFUNC & vbCrLf & tmp
            End If
            SetFUNC = SetFUNC & "}" & vbCrLf

        Next i

        'Set all the function to execute

        For i = 0 To AnimationNum - 1
            ' Every element starts out skipped. Only elements whose SkipUpdate is false right
            ' after UpdateList(i) are written into Update, and the same flags later filter the
            ' Refresh and value passes.
            SkipFunction(i) = False
            SkipUpdate(i) = True
        Next i

        'Set all the additional functions
        SetFUNC = SetFUNC & "FUNC(" & title & "Update) {" & vbCrLf

        For i = 0 To AnimationNum - 1

            UpdateList(i)

            If SkipUpdate(i) Then Continue For
            If SkipFunction(i) Then Continue For

            ' Virtual points, registers, words, DFCC and clock modules add no Update line.
            Select Case Animation(i).ModuleID

                'Array - INT

                Case ID_DIGINP, ID_ANAINP
                    ' The function name holds both the module address and the element index,
                    ' because several elements can read the same address.
                    SetFUNC = SetFUNC & "    RUN(" & title & "IVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");" & vbCrLf

                Case 32, 175, ID_DF8RIT, 36, 52, ID_DFDV
                    SetFUNC = SetFUNC & "    RUN(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");" & vbCrLf

                Case ID_ANAOUT
                    Select Case Animation(i).BuiltInID
                        ' A DMX built-in on an analog output has no OVar function (the value pass
                        ' skips it too), so nothing is written for it here, and FunctionList is
                        ' not called for it.
                        Case 5
                            Continue For
                        Case Else
                            SetFUNC = SetFUNC & "    RUN(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");" & vbCrLf
                    End Select

                Case ID_VIRT, ID_REGS, ID_WORD

                Case ID_DFCC, ID_CLOCK

            End Select

            ' Runs for each element that passed both skip checks, whatever its module type,
            ' including types that wrote no line.
            FunctionList(i)

        Next i

        ' The Update and Refresh bodies each end with a ;; line before their closing brace.
        SetFUNC = SetFUNC & "    ;;" & vbCrLf

        SetFUNC = SetFUNC & "}" & vbCrLf

        'Set all the function to execute

        For i = 0 To AnimationNum - 1
            ' Clearing SkipFunction again keeps values left by the Update pass from filtering
            ' Refresh. SkipUpdate is not reset, so elements left out of Update are left out here
            ' as well.
            SkipFunction(i) = False
        Next i

        'Set all the refresh

        SetFUNC = SetFUNC & "FUNC(" & title & "Refresh) {" & vbCrLf

        For i = 0 To AnimationNum - 1

            'Exception
            If SkipUpdate(i) Then Continue For
            If SkipFunction(i) Then Continue For

            Select Case Animation(i).ModuleID

                'Array - INT

                Case ID_DIGINP, ID_ANAINP
                    ' Runs the element's IVar function only while IVar.<address> is non-zero. The
                    ' reset lines at the end of this same Refresh body write 0 back to it.
                    SetFUNC = SetFUNC & "    IF(IVar." & Format(Animation(i).ModuleAdd) & " != 0 ? [RUN(" & title & "IVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");] );" & vbCrLf

                    'Elements

                Case 32, 175, ID_DF8RIT, 36, 52, ID_DFDV
                    SetFUNC = SetFUNC & "    IF(OVar." & Format(Animation(i).ModuleAdd) & " != 0 ? [RUN(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");] );" & vbCrLf

                Case ID_ANAOUT

                    Select Case Animation(i).BuiltInID

                        Case 5

                            ' The DMX built-in shows its three colour values directly as text
                            ' instead of calling a value function.
                            SetFUNC = SetFUNC & "    TEXT(" & title & "TxtR" & Format(i) & ",DMXRed);" & vbCrLf
                            SetFUNC = SetFUNC & "    TEXT(" & title & "TxtG" & Format(i) & ",DMXGreen);" & vbCrLf
                            SetFUNC = SetFUNC & "    TEXT(" & title & "TxtB" & Format(i) & ",DMXBlue);" & vbCrLf

                        Case Else

                            SetFUNC = SetFUNC & "    IF(OVar." & Format(Animation(i).ModuleAdd) & " != 0 ? [RUN(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ");] );" & vbCrLf

                    End Select

                Case ID_VIRT, ID_REGS, ID_WORD

                Case ID_DFCC

                    ' DFCCMap is indexed from 0 while ModuleAdd counts from 1, so ModuleAdd 1
                    ' reads DFCCMap.0. ModulePoint selects the field within that entry, and points
                    ' outside 0..6 load nothing.
                    Select Case Animation(i).ModulePoint

                        Case 0 'threshold

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & ".0);" & vbCrLf

                        Case 1 'sensitivity

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & ".1);" & vbCrLf

                        Case 2, 6

                            ' Points 2 and 6 are treated as signed 16-bit values: a raw 65535 is
                            ' above 32767 and becomes 65535 - 65536 = -1.
                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & "." & Format(Animation(i).ModulePoint) & ");" & vbCrLf
                            'Input

                            SetFUNC = SetFUNC & "    IF ( sVal" & title & " > 32767 ? [CALC(sVal" & title & ",sVal" & title & ",65536," & DQ & "-" & DQ & ");] );" & vbCrLf

                        Case 3 'delay

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & ".3);" & vbCrLf

                        Case 4 'decay

                            ' Decay goes into the float fVal, divided by 1000, so a raw 2500 gives
                            ' 2.5.
                            SetFUNC = SetFUNC & "    CALC(fVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & ".4,1000," & DQ & "/" & DQ & ");" & vbCrLf

                        Case 5 ' result

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DFCCMap." & Format(Animation(i).ModuleAdd - 1) & ".5);" & vbCrLf

                    End Select

                    ' The loaded value is left in sVal (fVal for decay) when the text from
                    ' RefreshList(i) is appended.
                    SetFUNC = SetFUNC & RefreshList(i)

                Case ID_CLOCK

                    ' ModulePoint 3 and values outside 1..7 load nothing, but still get
                    ' RefreshList.
                    Select Case Animation(i).ModulePoint

                        Case 1 'Hours

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",Hours);" & vbCrLf

                        Case 2 'Minutes

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",Minutes);" & vbCrLf

                        Case 4 'DayOfWeek

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",DayOfWeek);" & vbCrLf
                            ' The day of the week is also loaded into pItem under the name Day.
                            SetFUNC = SetFUNC & "    LOAD(pItem>" & DQ & "Day" & DQ & ",sVal" & title & ");" & vbCrLf

                        Case 5 'Date

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",Date);" & vbCrLf

                        Case 6 'Month

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",Month);" & vbCrLf

                        Case 7 'Year

                            ' Year modulo 100 keeps only the last two digits.
                            SetFUNC = SetFUNC & "    CALC(sVal" & title & ",Year,100," & DQ & "%" & DQ & ");" & vbCrLf

                    End Select

                    SetFUNC = SetFUNC & RefreshList(i)

            End Select

            ' Runs again for every element included in Refresh, including DFCC and clock elements.
            FunctionList(i)

        Next i

        'Set init variable

        For i = 0 To AnimationNum - 1
            bolRefElement(i) = False
        Next i

        ' This is still inside the Refresh body. It writes one reset to 0 for each IVar or OVar
        ' address used by elements of these types, regardless of SkipUpdate, and bolRefElement
        ' stops a second reset when two elements share an address.
        For i = 0 To AnimationNum - 1

            'If already set it again

            If (bolRefElement(Animation(i).ModuleAdd) = True) Then GoTo nextFunc2

            Select Case Animation(i).ModuleID

                'Array - INT

                Case ID_DIGINP, ID_ANAINP
                    SetFUNC = SetFUNC & "    LOAD(IVar." & Format(Animation(i).ModuleAdd) & ",0);" & vbCrLf
                    bolRefElement(Animation(i).ModuleAdd) = True

                    'Elements

                Case 32, 175, ID_DF8RIT, 36, 52, ID_DFDV
                    SetFUNC = SetFUNC & "    LOAD(OVar." & Format(Animation(i).ModuleAdd) & ",0);" & vbCrLf
                    bolRefElement(Animation(i).ModuleAdd) = True

                Case ID_ANAOUT

                    Select Case Animation(i).BuiltInID

                        ' The DMX built-in has no OVar function, so its address is neither reset
                        ' nor marked.
                        Case 5

                        Case Else

                            SetFUNC = SetFUNC & "    LOAD(OVar." & Format(Animation(i).ModuleAdd) & ",0);" & vbCrLf
                            bolRefElement(Animation(i).ModuleAdd) = True

                    End Select

                Case ID_VIRT, ID_REGS, ID_WORD

                Case ID_DFCC, ID_CLOCK

            End Select

' Elements whose address is already reset jump here, straight to the next element.
nextFunc2:
        Next i

        SetFUNC = SetFUNC & "    ;;" & vbCrLf

        SetFUNC = SetFUNC & "}" & vbCrLf

        'Set all the function to execute

        For i = 0 To AnimationNum - 1
            SkipFormula(i) = False
        Next i

        'Set all the calc
        For i = 0 To AnimationNum - 1

            ' Value functions are written only for elements that are still included after the
            ' Update pass.
            If SkipUpdate(i) Then Continue For
            If SkipFormula(i) Then Continue For

            zeroVal = Animation(i).ZeroValue
            fScale = Animation(i).FullScaleValue
            fzero = Animation(i).FieldZeroValue
            fieldFull = Animation(i).FieldFullScaleValue
            mskBand = Animation(i).Mask

            Select Case Animation(i).ModuleID

                'Array - INT

                Case ID_DIGINP

                    ' The digital input test masks IMap.<address> with bit ModulePoint-1. Point 3
                    ' gives 1 << 2 = 4, so the result is IMap & 4, which is 0 or 4 rather than 0
                    ' or 1.
                    SetFUNC = SetFUNC & "FUNC(" & title & "IVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & "," & Format(Animation(i).ModulePoint) & ",1," & DQ & "-" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",1,sVal" & title & "," & DQ & "<" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",IMap." & Format(Animation(i).ModuleAdd) & ",sVal" & title & "," & DQ & "&" & DQ & ");" & vbCrLf

                Case ID_ANAINP

                    SetFUNC = SetFUNC & "FUNC(" & title & "IVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                    ' An analog input takes the whole IMap word and scales it in calcSend.
                    SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",IMap." & Format(Animation(i).ModuleAdd) & ");" & vbCrLf

                    GoTo calcSend

                Case 32, 175
calcElement:
                    ' Applies the same single-bit test as digital inputs, but on OMap.
                    SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & "," & Format(Animation(i).ModulePoint) & ",1," & DQ & "-" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",1,sVal" & title & "," & DQ & "<" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ",sVal" & title & "," & DQ & "&" & DQ & ");" & vbCrLf

                Case ID_ANAOUT

                    Select Case Animation(i).BuiltInID

                        Case 5

                            Continue For

                        Case Else

                            ' Other analog outputs load the full OMap word and continue directly
                            ' into calcSend below.
                            SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                            SetFUNC = SetFUNC & "    LOAD(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ");" & vbCrLf

                    End Select

calcSend:
                    ' A negative field zero makes the raw value signed. A value of 32768 or more
                    ' is negated, and iVal records that the final result must be negated back.
                    If (fzero < 0) Then
                        SetFUNC = SetFUNC & "    IF( sVal" & title & " >= 32768 ? [CALC(sVal" & title & ",0,sVal" & title & "," & DQ & "-" & DQ & "); LOAD(iVal" & title & ",1);] : [LOAD(iVal" & title & ",0);] );" & vbCrLf
                    End If

                    'Calculate for pos and neg value
                    'Set the position to change the mask

                    msk = Animation(i).Mask

                    ' Counts the trailing zero bits of Mask into n and shifts msk down by the same
                    ' amount. Mask 4080 gives n 4 and msk 255, so the raw value is shifted right
                    ' by 4 and masked with 255. Mask 0 stops after one step with n 1 and msk 0,
                    ' which makes every value 0.
                    n = 0
                    Do While ((msk And 1) = 0)
                        n = n + 1
                        msk = msk \ 2
                        If (msk = 0) Then Exit Do
                    Loop

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",sVal" & title & "," & Format(n) & "," & DQ & ">" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",sVal" & title & "," & Format(msk) & "," & DQ & "&" & DQ & ");" & vbCrLf

                    'Calculate the value

                    SetFUNC = SetFUNC & "    CALC(fValA" & title & ",sVal" & title & "," & FormatPoint(fzero, "0.0") & "," & DQ & "-" & DQ & ");" & vbCrLf
                    ' Together with the line before, the next lines compute fVal = zeroVal + (raw
                    ' - fzero) * (fScale - zeroVal) / (fieldFull - fzero), mapping
                    ' fzero..fieldFull onto zeroVal..fScale. For example, with fzero 0, fieldFull
                    ' 4095, zeroVal 0 and fScale 100, a raw 2048 gives about 50.01.
                    SetFUNC = SetFUNC & "    CALC(fValB" & title & "," & FormatPoint(fScale, "0.0") & "," & FormatPoint(zeroVal, "0.0") & "," & DQ & "-" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(fValA" & title & ",fValA" & title & ",fValB" & title & "," & DQ & "*" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(fValB" & title & "," & FormatPoint(fieldFull, "0.0") & "," & FormatPoint(fzero, "0.0") & "," & DQ & "-" & DQ & ");" & vbCrLf

                    ' An empty raw range avoids the division: fValA is set to fScale, and the next
                    ' line still adds zeroVal.
                    SetFUNC = SetFUNC & "    IF(fValB" & title & " != 0.0 ? [CALC(fValA" & title & ",fValA" & title & ",fValB" & title & "," & DQ & "/" & DQ & ");] : [LOAD(fValA" & title & "," & FormatPoint(fScale, "0.0") & ");] );" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(fVal" & title & ",fValA" & title & "," & FormatPoint(zeroVal, "0.0") & "," & DQ & "+" & DQ & ");" & vbCrLf

                    If (fzero < 0) Then
                        ' Restores the sign that was removed before scaling.
                        SetFUNC = SetFUNC & "    IF(iVal" & title & " != 0 ? [CALC(fVal" & title & ",0.0,fVal" & title & "," & DQ & "-" & DQ & ");] );" & vbCrLf
                    End If

                    ' Clamp to the display range whichever end is larger. For example, zeroVal 100
                    ' with fScale 0 still limits the result to 0..100.
                    If (zeroVal < fScale) Then

                        SetFUNC = SetFUNC & "    IF(fVal" & title & " < " & FormatPoint(zeroVal, "0.0") & " ? [LOAD(fVal" & title & "," & FormatPoint(zeroVal, "0.0") & ");] );" & vbCrLf
                        SetFUNC = SetFUNC & "    IF(fVal" & title & " > " & FormatPoint(fScale, "0.0") & " ? [LOAD(fVal" & title & "," & FormatPoint(fScale, "0.0") & ");] );" & vbCrLf

                    Else

                        SetFUNC = SetFUNC & "    IF(fVal" & title & " > " & FormatPoint(zeroVal, "0.0") & " ? [LOAD(fVal" & title & "," & FormatPoint(zeroVal, "0.0") & ");] );" & vbCrLf
                        SetFUNC = SetFUNC & "    IF(fVal" & title & " < " & FormatPoint(fScale, "0.0") & " ? [LOAD(fVal" & title & "," & FormatPoint(fScale, "0.0") & ");] );" & vbCrLf

                    End If
                    'Return the value
                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",fVal" & title & ",0.0," & DQ & "+" & DQ & ");" & vbCrLf

                Case ID_VIRT, ID_REGS, ID_WORD

                Case 36
calcCells:
                    ' Tests a two-bit field with mask 3 << ((ModulePoint-1)*2). Point 1 gives mask
                    ' 3. Point 2 gives mask 12, and the result is shifted right 2 into 0..3. Other
                    ' points keep their bit position: point 3 masks with 48 and returns 0, 16, 32
                    ' or 48.
                    SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & "," & Format(Animation(i).ModulePoint) & ",1," & DQ & "-" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",2,sVal" & title & "," & DQ & "*" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",3,sVal" & title & "," & DQ & "<" & DQ & ");" & vbCrLf

                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ",sVal" & title & "," & DQ & "&" & DQ & ");" & vbCrLf

                    If (Animation(i).ModulePoint = 2) Then
                        SetFUNC = SetFUNC & "    CALC(sVal" & title & ",sVal" & title & ",2," & DQ & ">" & DQ & ");" & vbCrLf
                    End If

                Case 52

                    ' Point 1 uses the two-bit field, and any other point returns OMap & 4, which
                    ' is 0 or 4.
                    If (Animation(i).ModulePoint = 1) Then GoTo calcCells

                    SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf
                    SetFUNC = SetFUNC & "    CALC(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ",4," & DQ & "&" & DQ & ");" & vbCrLf

                Case ID_DFDV
                    ' Point 1 takes the low seven bits (0..127) and scales them in calcSend, while
                    ' other points return only OMap & 128, which is 0 or 128.
                    If (Animation(i).ModulePoint = 1) Then

                        SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf
                        SetFUNC = SetFUNC & "    CALC(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ",127," & DQ & "&" & DQ & ");" & vbCrLf

                        GoTo calcSend

                    Else

                        SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf
                        SetFUNC = SetFUNC & "    CALC(sVal" & title & ",OMap." & Format(Animation(i).ModuleAdd) & ",128," & DQ & "&" & DQ & ");" & vbCrLf

                    End If

                Case ID_DF8RIT

                    ' When Command is CMD_AUX the real command is in CommandAux. The on/off
                    ' commands use the single-bit test and the valve commands use the two-bit cells.
                    If Animation(i).Command = CMD_AUX Then
                        ' CMD_AUX elements are sorted by the command held in CommandAux.
                        cmd = Animation(i).CommandAux
                    Else
                        cmd = Animation(i).Command
                    End If

                    Select Case cmd

                        Case CMD_TOGGLE, CMD_TEMPORARY, CMD_SET, CMD_RESET, CMD_PULSE

                            GoTo calcElement

                        Case CMD_OPEN, CMD_CLOSE, CMD_STOP, CMD_MANUAL_OPEN, CMD_MANUAL_CLOSE

                            GoTo calcCells

                        Case Else

                            ' No value is computed here; the function body holds only the text
                            ' added at nextID.
                            SetFUNC = SetFUNC & "FUNC(" & title & "OVar" & Format(Animation(i).ModuleAdd) & "_" & Format(i) & ") {" & vbCrLf

                            GoTo nextID

                    End Select

                Case ID_DFCC, ID_CLOCK

            End Select

' Closes each value function opened above by appending RefreshList(i) and a brace. Module types
' that opened no function, and DMX built-ins that left through Continue For, get nothing here, so
' the braces stay balanced.
nextID:

            Select Case Animation(i).ModuleID

                Case ID_DIGINP, ID_ANAINP

                    SetFUNC = SetFUNC & RefreshList(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf

                Case 32, 175, ID_ANAOUT, ID_DF8RIT, 36, 52, ID_DFDV

                    SetFUNC = SetFUNC & RefreshList(i)
                    SetFUNC = SetFUNC & "}" & vbCrLf

                Case ID_VIRT, ID_REGS, ID_WORD

                Case ID_DFCC, ID_CLOCK

            End Select

        Next i

        ' A blank line ends the section after the last value function.
        SetFUNC = SetFUNC & vbCrLf

    End Function

End Module

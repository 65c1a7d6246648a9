Option Strict Off
Option Explicit On
Partial Module modMNU
	
	
	'*************************************************************************************
	' Function to make 'One Value' indicator (additional value icons to show first icon)
	'*************************************************************************************
	Private Function RefreshList(ByVal index As Integer) As String
		' Builds the display script lines for every element that shares the module type and
		' address of Animation(index). Lines are appended in Animation order, and SkipFormula is
		' set for the elements handled here. The module-level title is the stem of every script
		' name.
		Dim Digits As Integer
		' Digits and Decimals change meaning as the loop runs. For built-ins they first hold the
		' image width and height, and sliders then overwrite them with track constants. In the
		' text section they hold the element's own digit and decimal counts.
		Dim Decimals As Integer
		' These four Single copies of the scale of Animation(i) are filled only for built-in
		' elements. The icon and text sections compare the Animation fields directly instead.
		Dim ZeroValue As Single
		Dim FullScaleValue As Single
		Dim FieldZeroValue As Single
		Dim FieldFullScaleValue As Single
		' Command is a UShort holding the command tested for module type 10, after command 15 has
		' been resolved to CommandAux. It is reassigned from the current element before each test,
		' so a value left by an earlier sibling is not used.
		Dim Command As UShort
		' i is the loop position in Animation and also the number placed in every emitted object
		' name, such as Img3, Bar3 or Txt3 when i is 3.
		Dim i As Integer
		' End_Renamed collects the whole script. Each appended line starts with four spaces and
		' ends with vbCrLf, so the returned string is a block of CRLF-terminated lines.
		Dim End_Renamed As String
		' In the icon section these three hold icon file-name stems. In the text section they are
		' reused for the raw off, on and alt texts, which keep their full content.
		Dim IconOffName As String
		Dim IconOnName As String
		Dim IconAltName As String
		' j serves two purposes: it is the counter of the forward marking loops, and for built-ins
		' it holds the image Y origin that the POSN lines use.
		Dim j As Integer
		' p is set only for built-ins and holds ImageX0, the X offset that the slider lines add to
		' the computed position.
		Dim p As Integer
		' Mask is copied with the four scale values, so a built-in's grouping test compares all
		' five against Animation(index).
		Dim Mask As UShort
		' Every branch below only appends to this string, so it must start empty for each call.
		End_Renamed = ""
		' The scan covers the whole array, including entries before index, so the output is the
		' same whichever member of the group index names. Animation and SkipFormula must hold at
		' least AnimationNum entries.
		For i = 0 To AnimationNum - 1
            ' Elements are grouped by module type and address. The element at index always matches
            ' itself, so it is processed with its siblings. Script names include i, the element's
            ' position in Animation, so reordering Animation changes the emitted names.
            If (Animation(i).ModuleID = Animation(index).ModuleID) And (Animation(i).ModuleAdd = Animation(index).ModuleAdd) Then
                ' SelCase is a Byte, so ModuleID is narrowed when it is assigned under Option
                ' Strict Off. Every case label in both Select blocks fits in 0 to 255.
                Dim SelCase As Byte

                ' Bit 0 of Flag turns on the icon section. An element without it goes straight to
                ' the built-in check and, if its BuiltInID is 0, on to the text section.
                If (Animation(i).Flag And 1) <> 0 Then 'Icon flag
                    ' Icon names are stored as byte arrays and are converted with
                    ' ByteArrayToString before the extension is cut off.
                    IconOffName = ByteArrayToString(Animation(i).IconOffName)
                    ' Keeps only the text before the first dot, so "fan.bmp" becomes "fan".
                    IconOffName = LeftStr(IconOffName, (InStr(IconOffName, ".") - 1))
                    ' The on icon and the alt icon get the same stem extraction. Only the
                    ' three-state branches read the alt stem.
                    IconOnName = ByteArrayToString(Animation(i).IconOnName)
                    IconOnName = LeftStr(IconOnName, (InStr(IconOnName, ".") - 1))
                    IconAltName = ByteArrayToString(Animation(i).IconAltName)
                    IconAltName = LeftStr(IconAltName, (InStr(IconAltName, ".") - 1))

                    ' ModuleID decides how many states the icon has and which value variable, sVal
                    ' or fVal, the emitted test reads.
                    SelCase = Animation(i).ModuleID
                    ' A module type not listed in any Case leaves this Select with no line and no
                    ' mark.
                    Select Case SelCase
                        ' These types are two-state points. A sibling on the same point as index
                        ' is tested on sVal being 0.
                        Case 16, 32, 175
                            ' Siblings on other points of the same module and address are passed
                            ' over here, so one call covers only the point of Animation(index).
                            If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                ' No line is emitted when both icons are the same, but the element
                                ' is still marked as handled.
                                If IconOffName <> IconOnName Then
                                    ' Example: title "M1", i 3, off icon "fan" and on icon
                                    ' "fanRun" give IF(sValM1 == 0 ? [IMG(M1Img3,fan);] :
                                    ' [IMG(M1Img3,fanRun);]); after four spaces. Any nonzero sVal
                                    ' selects the on icon.
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                End If
                                ' The mark is set outside the inequality test. An element with
                                ' identical icons therefore counts as handled even though it adds
                                ' no line.
                                SkipFormula(i) = True
                            End If

                        Case 48, 64
                            ' These module types are grouped by identical scaling and mask rather
                            ' than by point, and switch on the float value fVal.
                            If (Animation(i).ZeroValue = Animation(index).ZeroValue) And (Animation(i).FullScaleValue = Animation(index).FullScaleValue) And (Animation(i).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(i).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(i).Mask = Animation(index).Mask) Then
                                ' The equality test and the mark follow the two-state case above.
                                ' Only the variable in the emitted test changes.
                                If IconOffName <> IconOnName Then
                                    ' The comparison with 0.0 is exact, so any nonzero fVal,
                                    ' however small, selects the on icon.
                                    End_Renamed = End_Renamed & "    IF(fVal" & title & " == 0.0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                End If
                                ' The mark depends only on matching scale and mask. An element
                                ' with equal icons is still marked.
                                SkipFormula(i) = True
                            End If

                        ' These module types produce no icon lines and are not marked here.
                        Case 112, 128, 176
                        Case 36
                            If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                ' Three-state point: lines are emitted when any two of the three
                                ' icons differ. Values 0, 1 and 2 pick the off, on and alt icon.
                                If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                    ' Each value gets its own IF with no else branch, so a value
                                    ' outside 0 to 2 leaves the image unchanged.
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] );" & vbCrLf
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");] );" & vbCrLf
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconAltName & ");] );" & vbCrLf
                                    ' Unlike the two-state cases, this mark is set only when lines
                                    ' are emitted. The loop below covers the case where all three
                                    ' icons are equal.
                                    SkipFormula(i) = True
                                End If
                            End If
                            ' Marks every element from i onward with the same module, address and
                            ' point as handled, whether or not a line was emitted. Entries before
                            ' i are left as they are.
                            For j = i To AnimationNum - 1
                                ' Entries from i onward with the same module, address and point as
                                ' index are marked ahead of their own turn. The test uses the
                                ' point of index, not of i, so it runs even when element i sits on
                                ' another point.
                                If (Animation(j).ModuleAdd = Animation(index).ModuleAdd) And (Animation(j).ModulePoint = Animation(index).ModulePoint) And (Animation(j).ModuleID = Animation(index).ModuleID) Then
                                    SkipFormula(j) = True
                                End If
                            Next j
                        Case 52
                            ' Point 1 of this module type is three-state; every other point is
                            ' two-state.
                            If (Animation(i).ModulePoint = 1) Then
                                ' On point 1, only a sibling whose point matches index emits
                                ' lines. The marking loop below still runs for any element on
                                ' point 1.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconAltName & ");] );" & vbCrLf
                                        SkipFormula(i) = True
                                    End If
                                End If
                                ' This is the same forward marking as for module type 36, and it
                                ' runs only on the three-state point.
                                For j = i To AnimationNum - 1
                                    If (Animation(j).ModuleAdd = Animation(index).ModuleAdd) And (Animation(j).ModulePoint = Animation(index).ModulePoint) And (Animation(j).ModuleID = Animation(index).ModuleID) Then
                                        SkipFormula(j) = True
                                    End If
                                Next j
                            Else
                                ' Points other than 1 follow the plain two-state pattern on sVal
                                ' and have no forward marking loop.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                    End If
                                    ' Only element i is marked on this branch.
                                    SkipFormula(i) = True
                                End If
                            End If
                        Case 243
                            ' Point 1 is matched on scaling and switches on fVal; other points are
                            ' matched on point and switch on sVal.
                            If (Animation(i).ModulePoint = 1) Then
                                ' Point 1 elements are grouped by scale and mask, not by point. An
                                ' element on point 1 is therefore included even when index is on
                                ' another point, as long as its scale and mask match.
                                If (Animation(i).ZeroValue = Animation(index).ZeroValue) And (Animation(i).FullScaleValue = Animation(index).FullScaleValue) And (Animation(i).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(i).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(i).Mask = Animation(index).Mask) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(fVal" & title & " == 0.0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                    End If
                                    ' The mark follows the scale match, whether or not a line was
                                    ' emitted.
                                    SkipFormula(i) = True
                                End If
                            Else
                                ' Points other than 1 must match the point of index.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                    End If
                                    SkipFormula(i) = True
                                End If
                            End If
                        Case 10
                            ' Command 15 takes the command to test from CommandAux.
                            If (Animation(i).Command = 15) Then
                                ' The command to test comes from CommandAux, so the two-state and
                                ' three-state sets below apply to that value.
                                Command = Animation(i).CommandAux
                            Else
                                ' Commands other than 15 are tested as they are.
                                Command = Animation(i).Command
                            End If
                            ' Commands 1 to 4 and 14 are two-state, and 5 to 9 are three-state.
                            ' Any other command yields no lines and no marks.
                            If (Command = 1) Or (Command = 3) Or (Command = 4) Or (Command = 14) Or (Command = 2) Then
                                ' Two-state commands use the same sVal test and single mark as
                                ' module types 16, 32 and 175.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] : [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");]);" & vbCrLf
                                    End If
                                    SkipFormula(i) = True
                                End If
                            ElseIf (Command = 5) Or (Command = 6) Or (Command = 7) Or (Command = 8) Or (Command = 9) Then
                                ' Three-state commands emit the three guarded IF lines and then
                                ' mark forward, as module type 36 does.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOffName & ");] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconOnName & ");] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [IMG(" & title & "Img" & Format(i, "") & "," & IconAltName & ");] );" & vbCrLf
                                        ' This mark is set only when lines are emitted. The
                                        ' forward loop below marks the element otherwise.
                                        SkipFormula(i) = True
                                    End If
                                End If
                                ' Forward marking runs only for three-state commands. Two-state
                                ' commands mark element i alone.
                                For j = i To AnimationNum - 1
                                    If (Animation(j).ModuleAdd = Animation(index).ModuleAdd) And (Animation(j).ModulePoint = Animation(index).ModulePoint) And (Animation(j).ModuleID = Animation(index).ModuleID) Then
                                        SkipFormula(j) = True
                                    End If
                                Next j
                            End If
                        ' These module types have no icon lines; they are handled only in the text
                        ' section.
                        Case 95, 15
                    End Select
                End If

                ' Built-in elements reuse the image rectangle: Digits holds the width ImageX1 -
                ' ImageX0, Decimals the height ImageY1 - ImageY0, and p and j the origin. j is
                ' free to reuse here because the For j loops above have finished.
                If Animation(i).BuiltInID <> 0 Then
                    ' The origin is saved before the scale test, so the slider lines can add the X
                    ' origin to the position and pass the Y origin to POSN.
                    p = Animation(i).ImageX0
                    j = Animation(i).ImageY0
                    ' Digits and Decimals are recomputed for each built-in, which replaces any
                    ' value left by an earlier element. Example: a rectangle from (10, 20) to (60,
                    ' 70) gives width 50 and height 50.
                    Digits = Animation(i).ImageX1 - Animation(i).ImageX0
                    Decimals = Animation(i).ImageY1 - Animation(i).ImageY0
                    ZeroValue = Animation(i).ZeroValue
                    FullScaleValue = Animation(i).FullScaleValue
                    FieldZeroValue = Animation(i).FieldZeroValue
                    FieldFullScaleValue = Animation(i).FieldFullScaleValue
                    Mask = Animation(i).Mask
                    ' Built-ins produce lines only when all four scale values and the mask match
                    ' the element at index. Otherwise the element is passed over completely, text
                    ' included.
                    If (ZeroValue = Animation(index).ZeroValue) And (FullScaleValue = Animation(index).FullScaleValue) And (FieldZeroValue = Animation(index).FieldZeroValue) And (FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Mask = Animation(index).Mask) Then
                        ' A BuiltInID other than 1, 2, 3, 6 and 16 matches no Case. It emits
                        ' nothing and reaches Continue For unmarked.
                        Select Case Animation(i).BuiltInID

                            Case 1
                                ' Bar length is (sVal - ZeroValue) * height / (FullScaleValue -
                                ' ZeroValue). Example: zero 0, full scale 100, height 50 and sVal
                                ' 40 give 40 * 50 / 100 = 20. ZeroValue and FullScaleValue must
                                ' differ, or the emitted divisor is 0.
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sVal" & title & "," & Format(ZeroValue, "") & ",""-"");" & vbCrLf
                                ' Multiplying by the height comes before the division. With the
                                ' example above, 40 * 50 = 2000 and then 2000 / 100 = 20.
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sBar" & title & "," & Format(Decimals, "") & ",""*"");" & vbCrLf
                                ' The span FullScaleValue - ZeroValue is computed here as a Single
                                ' and written out as a literal, so the script divides by a
                                ' constant. Zero 0 and full scale 100 write 100.
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sBar" & title & "," & Format(FullScaleValue - ZeroValue, "") & ",""/"");" & vbCrLf
                                ' The bar is vertical: its width stays at the rectangle width, and
                                ' the computed sBar becomes the drawn height.
                                End_Renamed = End_Renamed & "    DRAW(" & title & "Bar" & Format(i, "") & "," & Format(Digits, "") & ",sBar" & title & ");" & vbCrLf
                                ' The bar is marked as handled before the jump to its text lines.
                                SkipFormula(i) = True
                                ' Jumps past Continue For so that a bar element still gets its
                                ' text lines.
                                GoTo NextVarRepeated

                            ' The bar is horizontal: the value is scaled over the rectangle width
                            ' instead of the height.
                            Case 2
                                ' Same as built-in 1 but scaled over the width. The result is
                                ' passed as the first DRAW size, and the height stays fixed.
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sVal" & title & "," & Format(ZeroValue, "") & ",""-"");" & vbCrLf
                                ' Example: zero 0, full scale 100, width 80 and sVal 25 give 25 *
                                ' 80 / 100 = 20 as the drawn width.
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sBar" & title & "," & Format(Digits, "") & ",""*"");" & vbCrLf
                                End_Renamed = End_Renamed & "    CALC(sBar" & title & ",sBar" & title & "," & Format(FullScaleValue - ZeroValue, "") & ",""/"");" & vbCrLf
                                ' The computed width comes first, and the height is fixed at the
                                ' rectangle height.
                                End_Renamed = End_Renamed & "    DRAW(" & title & "Bar" & Format(i, "") & ",sBar" & title & "," & Format(Decimals, "") & ");" & vbCrLf
                                SkipFormula(i) = True
                                ' Like built-in 1, this jumps to the text section.
                                GoTo NextVarRepeated

                            ' Sliders of IDs 6, 3 and 16 differ only in the constants chosen
                            ' below. The sequence of emitted lines is otherwise the same.
                            Case 3, 6, 16
                                ' This inner Select replaces the width and height read from the
                                ' rectangle, so a slider's drawn size does not depend on ImageX1
                                ' or ImageY1.
                                Select Case Animation(i).BuiltInID
                                    Case 6
                                        ' Fixed track length and height per slider size replace
                                        ' the sizes read from the image rectangle. Decimals is the
                                        ' height later passed to DRAW.
                                        Digits = 100 : Decimals = 8
                                    Case 3
                                        Digits = 200 : Decimals = 12
                                    Case 16
                                        Digits = 300 : Decimals = 18
                                End Select
                                ' Slider position is (sVal - ZeroValue) * track length /
                                ' (FullScaleValue - ZeroValue) + ImageX0. Example: BuiltInID 3,
                                ' zero 0, full scale 100, sVal 50 and ImageX0 10 give 50 * 200 /
                                ' 100 + 10 = 110.
                                End_Renamed = End_Renamed & "    CALC(sSld" & title & ",sVal" & title & "," & Format(ZeroValue, "") & ",""-"");" & vbCrLf
                                ' Multiplying by the track length maps the value range onto 100,
                                ' 200 or 300 units.
                                End_Renamed = End_Renamed & "    CALC(sSld" & title & ",sSld" & title & "," & Format(Digits, "") & ",""*"");" & vbCrLf
                                End_Renamed = End_Renamed & "    CALC(sSld" & title & ",sSld" & title & "," & Format(FullScaleValue - ZeroValue, "") & ",""/"");" & vbCrLf
                                ' Adding p turns the offset along the track into an absolute X
                                ' coordinate.
                                End_Renamed = End_Renamed & "    CALC(sSld" & title & ",sSld" & title & "," & Format(p, "") & ",""+"");" & vbCrLf
                                ' The POSN, TEXT and DRAW lines take effect only while SlideMove
                                ' is 0. The position arithmetic above is emitted without that
                                ' guard.
                                End_Renamed = End_Renamed & "    IF(SlideMove == 0 ? [POSN(sSld" & title & "," & Format(j, "") & "," & title & "Img" & Format(i, "") & ");] );" & vbCrLf
                                ' The Key object with the D suffix is moved to the same X and Y as
                                ' the image, so both follow the knob.
                                End_Renamed = End_Renamed & "    IF(SlideMove == 0 ? [POSN(sSld" & title & "," & Format(j, "") & "," & title & "Key" & Format(i, "") & "D);] );" & vbCrLf
                                ' The slider's text shows the raw sVal, not the scaled position.
                                End_Renamed = End_Renamed & "    IF(SlideMove == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",sVal" & title & ");] );" & vbCrLf
                                ' A second Select on the same ID is needed because Digits was used
                                ' in the multiplication above and now takes a new constant.
                                Select Case Animation(i).BuiltInID
                                    Case 6
                                        ' Digits is reused as the constant for the remaining
                                        ' width: 108, 216 or 324 plus ImageX0.
                                        Digits = 108 + Animation(i).ImageX0
                                    ' Each constant is longer than its track: 108 - 100 = 8, 216 -
                                    ' 200 = 16 and 324 - 300 = 24.
                                    Case 3
                                        Digits = 216 + Animation(i).ImageX0
                                    Case 16
                                        Digits = 324 + Animation(i).ImageX0
                                End Select
                                ' Turns the knob position into the remaining width: sSld =
                                ' (constant + ImageX0) - sSld. Continuing the example: 216 + 10 -
                                ' 110 = 116, which DRAW uses as width, with the height held in
                                ' Decimals.
                                End_Renamed = End_Renamed & "    CALC(sSld" & title & "," & Format(Digits, "") & ",sSld" & title & ",""-"");" & vbCrLf
                                ' The drawn width shrinks as the knob moves right. At the zero
                                ' value sSld equals ImageX0, so the width is the full constant,
                                ' 216 for BuiltInID 3.
                                End_Renamed = End_Renamed & "    IF(SlideMove == 0 ? [DRAW(" & title & "Slide" & Format(i, "") & ",sSld" & title & "," & Format(Decimals, "") & ");] );" & vbCrLf
                                ' No GoTo follows, so a slider ends at Continue For and never
                                ' reaches the text section. Its value text comes from the TEXT
                                ' line above.
                                SkipFormula(i) = True
                        End Select
                    End If
                    ' Reached by built-ins other than 1 and 2 and by built-ins whose scales do not
                    ' match. For these, the text section below is skipped.
                    Continue For
                End If
' This label is reached by the jump from bars 1 and 2, and by falling through for an element whose
' BuiltInID is 0.
NextVarRepeated:

                ' The text flag is bit 1. An element with both flags gets its icon lines first,
                ' then its text lines.
                If (Animation(i).Flag And 2) <> 0 Then 'Text flag
                    ' The text fields are read whole. Unlike the icon names, no extension is cut
                    ' off.
                    IconOffName = ByteArrayToString(Animation(i).IconOffText)
                    IconOnName = ByteArrayToString(Animation(i).IconOnText)
                    IconAltName = ByteArrayToString(Animation(i).IconAltText)
                    ' Digits and Decimals now hold the text format settings, replacing the
                    ' rectangle sizes used by built-ins.
                    Digits = Animation(i).Digits
                    ' Decimals decides between float and integer formatting. Digits decides
                    ' whether the number is zero-padded and trimmed.
                    Decimals = Animation(i).Decimals
                    SelCase = Animation(i).ModuleID
                    Select Case SelCase
                        ' The grouping is the same as in the icon section: these types compare the
                        ' two texts on sVal being 0, for the point of index.
                        Case 16, 32, 175
                            If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                If IconOffName <> IconOnName Then
                                    ' Example: texts "Closed" and "Open" at i 3 with title "M1"
                                    ' give IF(sValM1 == 0 ? [TEXT(M1Txt3,"Closed");] :
                                    ' [TEXT(M1Txt3,"Open");]);. The doubled quotes in the VB
                                    ' source put one quote into the output.
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] : [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);]);" & vbCrLf
                                End If
                                SkipFormula(i) = True
                            End If

                        Case 48, 64
                            ' Analog elements are grouped by scale and mask, as in the icon
                            ' section. An element that does not match gets neither text lines nor
                            ' a mark.
                            If (Animation(i).ZeroValue = Animation(index).ZeroValue) And (Animation(i).FullScaleValue = Animation(index).FullScaleValue) And (Animation(i).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(i).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(i).Mask = Animation(index).Mask) Then
                                ' A "<>" in the off-text marks where the value goes. The text
                                ' before it is the prefix, and the text after it is the suffix.
                                If InStr(IconOffName, "<>") <> 0 Then
                                    ' When Decimals > 0, the float fVal is formatted with %f and
                                    ' that many decimals; otherwise the integer sVal is used. With
                                    ' Digits 0 there is no padding or trimming, and the value is
                                    ' inserted as it is.
                                    If Decimals > 0 Then
                                        ' When Digits is 0, there is no padding, and the LOAD on
                                        ' the else branch inserts the value directly between
                                        ' prefix and suffix.
                                        If Digits <> 0 Then
                                            ' Negative values are negated so the zero-padded
                                            ' format sees a positive number. iVal records the sign
                                            ' for the LOAD that follows.
                                            End_Renamed = End_Renamed & "    IF(fVal" & title & " < 0.0 ? [CALC(fVal" & title & ",0.0,fVal" & title & ",""-""); LOAD(iVal" & title & ",1);] : [LOAD(iVal" & title & ",0);]);" & vbCrLf
                                            ' Example: Digits 3 and Decimals 1 give the pattern
                                            ' "000" with %f1%fVal, so fVal is formatted with one
                                            ' decimal against three zeros.
                                            End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & StrDup(Digits, "0") & """,%f" & Format(Decimals, "") & "%fVal" & title & ");" & vbCrLf
                                            ' LEN stores the formatted length in sVal and
                                            ' overwrites the integer value there. Later lines that
                                            ' need the number again read it back from fVal.
                                            End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOff" & title & ",0,""LEN"");" & vbCrLf
                                            ' Subtracts the field width Digits + Decimals + 1
                                            ' (integer digits, point, decimals) from the formatted
                                            ' length, and the difference is the count passed to
                                            ' DEL. Example: Digits 3 and Decimals 1 with a
                                            ' 7-character result give 7 - 5 = 2.
                                            End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits + Decimals + 1, "") & ",""-"");" & vbCrLf
                                            ' DEL leaves the trimmed number in txtOn, which serves
                                            ' here only as a temporary. The next line puts the
                                            ' final off-text back into txtOff.
                                            End_Renamed = End_Renamed & "    CALC(txtOn" & title & ",txtOff" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                            ' Splits the text at "<>" into the part before it and
                                            ' the part after it. For "T=<>C", InStr gives 3, so
                                            ' the prefix is the first 2 characters, "T=", and the
                                            ' suffix is the last 5 - 3 - 1 = 1 character, "C".
                                            ' When iVal is 1, a "-" follows the prefix, restoring
                                            ' the sign removed above.
                                            End_Renamed = End_Renamed & "    IF(iVal" & title & " == 0 ? [LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] : [LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & "-"",txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] );" & vbCrLf
                                        Else
                                            ' With decimals but no padding, the prefix, the
                                            ' %f-formatted fVal and the suffix go into txtOff in
                                            ' one LOAD. No sign handling is emitted.
                                            End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,%f" & Format(Decimals, "") & "%fVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                        End If
                                    Else
                                        ' This is the integer path, taken when Decimals is 0 or
                                        ' below. It reads sVal instead of fVal.
                                        If Digits <> 0 Then
                                            ' A negative integer is negated, and the pattern gets
                                            ' a leading "-".
                                            End_Renamed = End_Renamed & "    IF(sVal" & title & " >= 0 ? [LOAD(txtOff" & title & ",""" & StrDup(Digits, "0") & """,sVal" & title & ");] : [CALC(sVal" & title & ",0,sVal" & title & ",""-""); LOAD(txtOff" & title & ",""-" & StrDup(Digits, "0") & """,sVal" & title & ");] );" & vbCrLf
                                            ' As on the float path, the length goes into sVal, and
                                            ' the excess over Digits is removed by DEL on the
                                            ' lines that follow.
                                            End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOff" & title & ",0,""LEN"");" & vbCrLf
                                            ' Same trimming for integers, where the width is
                                            ' Digits alone. Example: Digits 3 with a 5-character
                                            ' result gives 2.
                                            End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits, "") & ",""-"");" & vbCrLf
                                            End_Renamed = End_Renamed & "    CALC(txtOn" & title & ",txtOff" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                            ' No iVal test is emitted on the integer path. The
                                            ' sign is handled inside the LOAD pattern above.
                                            End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                        Else
                                            ' With no padding, sVal is inserted directly between
                                            ' prefix and suffix.
                                            End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                        End If
                                    End If
                                ElseIf IconOffName <> IconOnName Then
                                    ' Without a placeholder, the off-text is loaded as a fixed
                                    ' literal, and only when the two texts differ.
                                    End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & IconOffName & """);" & vbCrLf
                                End If
                                ' The on-text is built only when it differs from the off-text;
                                ' identical texts share txtOff.
                                If InStr(IconOnName, "<>") <> 0 Then
                                    If IconOffName <> IconOnName Then
                                        If Decimals > 0 Then
                                            If Digits <> 0 Then
                                                ' The sign test is emitted only if the off-text did
                                                ' not already emit it. After that first test fVal is
                                                ' not negative, so a second test would set iVal to 0
                                                ' and lose the sign.
                                                If InStr(IconOffName, "<>") = 0 Then
                                                    End_Renamed = End_Renamed & "    IF(fVal" & title & " < 0.0 ? [CALC(fVal" & title & ",0.0,fVal" & title & ",""-""); LOAD(iVal" & title & ",1);] : [LOAD(iVal" & title & ",0);]);" & vbCrLf
                                                End If
                                                ' These lines follow the off-text lines with the
                                                ' roles of txtOn and txtOff swapped.
                                                End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & StrDup(Digits, "0") & """,%f" & Format(Decimals, "") & "%fVal" & title & ");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOn" & title & ",0,""LEN"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits + Decimals + 1, "") & ",""-"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(txtOff" & title & ",txtOn" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    IF(iVal" & title & " == 0 ? [LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);] : [LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & "-"",txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);] );" & vbCrLf
                                            Else
                                                ' An on-text with decimals and no padding is
                                                ' formatted in one LOAD, the same way as the
                                                ' off-text.
                                                End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,%f" & Format(Decimals, "") & "%fVal" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                            End If
                                        Else
                                            If Digits <> 0 Then
                                                ' The off-text lines may have left a length count
                                                ' in sVal, so it is read again from fVal.
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",fVal" & title & ",0.0,""+"");" & vbCrLf
                                                ' The sign test then works on the value just read
                                                ' back and negates a negative one before loading it
                                                ' into the "-"-prefixed pattern.
                                                End_Renamed = End_Renamed & "    IF(sVal" & title & " >= 0 ? [LOAD(txtOn" & title & ",""" & StrDup(Digits, "0") & """,sVal" & title & ");] : [CALC(sVal" & title & ",0,sVal" & title & ",""-""); LOAD(txtOn" & title & ",""-" & StrDup(Digits, "0") & """,sVal" & title & ");] );" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOn" & title & ",0,""LEN"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits, "") & ",""-"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(txtOff" & title & ",txtOn" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                            Else
                                                ' With no padding, the on-text inserts sVal
                                                ' directly, and no read-back from fVal is emitted on
                                                ' this path.
                                                End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                            End If
                                        End If
                                    End If
                                ElseIf IconOffName <> IconOnName Then
                                    ' The literal on-text is emitted only when it differs from the
                                    ' off-text.
                                    End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & IconOnName & """);" & vbCrLf
                                End If
                                If IconOffName <> IconOnName Then
                                    ' Chooses between the two texts on fVal being exactly 0.0.
                                    ' With equal texts that contain a placeholder, txtOff is shown
                                    ' unconditionally. Equal texts without one emit no TEXT line.
                                    End_Renamed = End_Renamed & "    IF(fVal" & title & " == 0.0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");] : [TEXT(" & title & "Txt" & Format(i, "") & ",txtOn" & title & ");]);" & vbCrLf
                                ElseIf InStr(IconOffName, "<>") <> 0 Then
                                    ' Identical placeholder texts show txtOff without any IF, so
                                    ' the text shown does not depend on whether fVal is zero.
                                    End_Renamed = End_Renamed & "    TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");" & vbCrLf
                                End If
                                ' The element is marked whether or not a line was emitted, as long
                                ' as its scale and mask matched.
                                SkipFormula(i) = True
                            End If

                        ' These module types get neither text lines nor a mark, the same as in the
                        ' icon section.
                        Case 112, 128, 176
                        ' The three-state text case marks only element i and has no forward
                        ' marking loop. The mark is set even when all three texts are equal.
                        Case 36
                            If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                    ' A value outside 0 to 2 matches none of the three IF lines
                                    ' and leaves the text unchanged.
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] );" & vbCrLf
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);] );" & vbCrLf
                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconAltName & """);] );" & vbCrLf
                                End If
                                SkipFormula(i) = True
                            End If

                        ' Here the point of index is tested first, so on point 1 only siblings on
                        ' that same point are marked. In the icon section, the forward loop runs
                        ' for any point 1 element.
                        Case 52
                            If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                If (Animation(i).ModulePoint = 1) Then
                                    If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconAltName & """);] );" & vbCrLf
                                    End If
                                    ' Both the three-state branch and the two-state branch set the
                                    ' mark.
                                    SkipFormula(i) = True
                                Else
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] : [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);]);" & vbCrLf
                                    End If
                                    SkipFormula(i) = True
                                End If
                            End If

                        Case 243
                            ' Same split as the module types 48 and 64 above: point 1 uses the
                            ' scaled float text, other points a plain two-state text.
                            If (Animation(i).ModulePoint = 1) Then
                                ' The text building below follows the module type 48 and 64 code
                                ' closely. A change to one copy usually needs the same change in
                                ' the other.
                                If (Animation(i).ZeroValue = Animation(index).ZeroValue) And (Animation(i).FullScaleValue = Animation(index).FullScaleValue) And (Animation(i).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(i).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(i).Mask = Animation(index).Mask) Then
                                    If InStr(IconOffName, "<>") <> 0 Then
                                        If Decimals > 0 Then
                                            If Digits <> 0 Then
                                                End_Renamed = End_Renamed & "    IF(fVal" & title & " < 0.0 ? [CALC(fVal" & title & ",0.0,fVal" & title & ",""-""); LOAD(iVal" & title & ",1);] : [LOAD(iVal" & title & ",0);]);" & vbCrLf
                                                End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & StrDup(Digits, "0") & """,%f" & Format(Decimals, "") & "%fVal" & title & ");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOff" & title & ",0,""LEN"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits + Decimals + 1, "") & ",""-"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(txtOn" & title & ",txtOff" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    IF(iVal" & title & " == 0 ? [LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] : [LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & "-"",txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] );" & vbCrLf
                                            Else
                                                End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,%f" & Format(Decimals, "") & "%fVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                            End If
                                        Else
                                            If Digits <> 0 Then
                                                End_Renamed = End_Renamed & "    IF(sVal" & title & " >= 0 ? [LOAD(txtOff" & title & ",""" & StrDup(Digits, "0") & """,sVal" & title & ");] : [CALC(sVal" & title & ",0,sVal" & title & ",""-""); LOAD(txtOff" & title & ",""-" & StrDup(Digits, "0") & """,sVal" & title & ");] );" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOff" & title & ",0,""LEN"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits, "") & ",""-"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    CALC(txtOn" & title & ",txtOff" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,txtOn" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                            Else
                                                End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                            End If
                                        End If
                                    ElseIf IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & IconOffName & """);" & vbCrLf
                                    End If
                                    If InStr(IconOnName, "<>") <> 0 Then
                                        If IconOffName <> IconOnName Then
                                            If Decimals > 0 Then
                                                If Digits <> 0 Then
                                                    ' Unlike module types 48 and 64, this emits the sign
                                                    ' test even when the off-text lines already emitted
                                                    ' it.
                                                    End_Renamed = End_Renamed & "    IF(fVal" & title & " < 0.0 ? [CALC(fVal" & title & ",0.0,fVal" & title & ",""-""); LOAD(iVal" & title & ",1);] : [LOAD(iVal" & title & ",0);]);" & vbCrLf
                                                    End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & StrDup(Digits, "0") & """,%f" & Format(Decimals, "") & "%fVal" & title & ");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOn" & title & ",0,""LEN"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits + Decimals + 1, "") & ",""-"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(txtOff" & title & ",txtOn" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    IF(iVal" & title & " == 0 ? [LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);] : [LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & "-"",txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);] );" & vbCrLf
                                                Else
                                                    End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,%f" & Format(Decimals, "") & "%fVal" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                                End If
                                            Else
                                                If Digits <> 0 Then
                                                    ' As for types 48 and 64, sVal is read again
                                                    ' from fVal.
                                                    End_Renamed = End_Renamed & "    CALC(sVal" & title & ",fVal" & title & ",0.0,""+"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    IF(sVal" & title & " >= 0 ? [LOAD(txtOn" & title & ",""" & StrDup(Digits, "0") & """,sVal" & title & ");] : [CALC(sVal" & title & ",0,sVal" & title & ",""-""); LOAD(txtOn" & title & ",""-" & StrDup(Digits, "0") & """,sVal" & title & ");] );" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(sVal" & title & ",txtOn" & title & ",0,""LEN"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(sVal" & title & ",sVal" & title & "," & Format(Digits, "") & ",""-"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    CALC(txtOff" & title & ",txtOn" & title & ",sVal" & title & ",""DEL"");" & vbCrLf
                                                    End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,txtOff" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                                Else
                                                    End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & LeftStr(IconOnName, (InStr(IconOnName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOnName, (Len(IconOnName) - InStr(IconOnName, "<>") - 1)) & """);" & vbCrLf
                                                End If
                                            End If
                                        End If
                                    ElseIf IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    LOAD(txtOn" & title & ",""" & IconOnName & """);" & vbCrLf
                                    End If
                                    If IconOffName <> IconOnName Then
                                        ' This uses the same exact 0.0 test on fVal as module
                                        ' types 48 and 64.
                                        End_Renamed = End_Renamed & "    IF(fVal" & title & " == 0.0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");] : [TEXT(" & title & "Txt" & Format(i, "") & ",txtOn" & title & ");]);" & vbCrLf
                                    ElseIf InStr(IconOffName, "<>") <> 0 Then
                                        End_Renamed = End_Renamed & "    TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");" & vbCrLf
                                    End If
                                    ' Only point 1 elements whose scale and mask match are marked
                                    ' here.
                                    SkipFormula(i) = True
                                End If
                            Else
                                ' Other points use the two-state text pattern on sVal and must
                                ' match the point of index.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] : [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);]);" & vbCrLf
                                    End If
                                    SkipFormula(i) = True
                                End If
                            End If

                        ' Command 15 is resolved again here because an element can have the text
                        ' flag without the icon flag, in which case Command was not set for it
                        ' above.
                        Case 10
                            If Animation(i).Command = 15 Then
                                Command = Animation(i).CommandAux
                            Else
                                Command = Animation(i).Command
                            End If
                            ' Two-state commands compare the texts on sVal being 0.
                            If (Command = 1) Or (Command = 3) Or (Command = 4) Or (Command = 14) Or (Command = 2) Then
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If IconOffName <> IconOnName Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] : [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);]);" & vbCrLf
                                    End If
                                    SkipFormula(i) = True
                                End If
                            ElseIf (Command = 5) Or (Command = 6) Or (Command = 7) Or (Command = 8) Or (Command = 9) Then
                                ' Three-state commands mark only element i here. No forward loop
                                ' is emitted in the text section.
                                If (Animation(i).ModulePoint = Animation(index).ModulePoint) Then
                                    If (IconOffName <> IconOnName) Or (IconOffName <> IconAltName) Or (IconAltName <> IconOnName) Then
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 0 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOffName & """);] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 1 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconOnName & """);] );" & vbCrLf
                                        End_Renamed = End_Renamed & "    IF(sVal" & title & " == 2 ? [TEXT(" & title & "Txt" & Format(i, "") & ",""" & IconAltName & """);] );" & vbCrLf
                                    End If
                                    ' The mark is set even when all three texts are equal and no
                                    ' line was emitted.
                                    SkipFormula(i) = True
                                End If
                            End If

                        ' Module type 95 compares no off and on texts. Only the off-text is used,
                        ' with the value placed between prefix and suffix.
                        Case 95
                            If Animation(i).ModulePoint = Animation(index).ModulePoint Then
                                ' A point not listed below, for example 3, emits no LOAD. The TEXT
                                ' line after this Select is still emitted and shows whatever
                                ' txtOff holds.
                                Select Case Animation(i).ModulePoint
                                    Case 0, 1, 2, 5, 6 'Text
                                        ' The split assumes the text contains "<>". Point 4
                                        ' inserts fVal with three decimals; points 0, 1, 2, 5 and
                                        ' 6 insert sVal.
                                        End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                    Case 4 'decimal
                                        ' Example: text "V=<>V" with title "M1" gives
                                        ' LOAD(txtOffM1,"V=",%f3%fValM1,"V");, since 5 - 3 - 1 = 1
                                        ' character of suffix is kept.
                                        End_Renamed = End_Renamed & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,%f3%fVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);" & vbCrLf
                                End Select
                                ' This line is emitted for any element of this type on the point
                                ' of index, whichever point that is.
                                End_Renamed = End_Renamed & "    TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");" & vbCrLf
                                ' The element is marked on every point that reaches the TEXT line,
                                ' including points with no LOAD.
                                SkipFormula(i) = True
                            End If

                        ' No SkipFormula mark is set for this module type.
                        Case 15
                            If Animation(i).ModulePoint = Animation(index).ModulePoint Then
                                Select Case Animation(i).ModulePoint
                                    ' Points not listed, such as 0 and 3, emit nothing.
                                    Case 1, 2, 5, 6, 7 'Text
                                        ' Values below 10 get a "0" after the prefix, so 7 shows
                                        ' as "07".
                                        End_Renamed = End_Renamed & "    IF( sVal" & title & " < 10 ? [" & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & "0"",sVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] : [" & "    LOAD(txtOff" & title & ",""" & LeftStr(IconOffName, (InStr(IconOffName, "<>") - 1)) & """,sVal" & title & ",""" & RightStr(IconOffName, (Len(IconOffName) - InStr(IconOffName, "<>") - 1)) & """);] );" & vbCrLf
                                        ' This shows the text that the IF above put together.
                                        End_Renamed = End_Renamed & "    TEXT(" & title & "Txt" & Format(i, "") & ",txtOff" & title & ");" & vbCrLf
                                    Case 4 'decimal
                                        ' Point 4 shows pItem directly, without the prefix or
                                        ' suffix.
                                        End_Renamed = End_Renamed & "    TEXT(" & title & "Txt" & Format(i, "") & ",pItem);" & vbCrLf
                                End Select
                            End If
                    End Select
                End If
            End If
        Next i
        ' Returns an empty string when no element of the group produced a line.
        RefreshList = End_Renamed
	End Function
	
End Module

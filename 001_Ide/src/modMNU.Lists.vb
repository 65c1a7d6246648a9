' Compares entries of the shared Animation table against one reference entry at index and marks
' related entries in two flag arrays, SkipFunction and SkipUpdate, which are indexed like
' Animation. FunctionList takes every entry with the reference's ModuleID and ModuleAdd and sets
' SkipFunction to True where that entry's point or scaling matches the reference. UpdateList only
' takes entries that also share the reference's ModulePoint, and it sets SkipUpdate to False where
' the entry's off, on and alt icon names or texts differ. Each routine writes only one value into
' its array, so entries it does not match keep whatever the caller stored there. Both routines
' read Animation and AnimationNum without changing them.
Partial Module modMNU

    ''' <summary>
    ''' Marks in SkipFunction each entry in the reference's ModuleID and ModuleAdd group that
    ''' duplicates the reference; index must be a valid position below AnimationNum. Each entry goes
    ''' through up to three checks in order: actions when Flag bit 1 is set, the built-in scaling
    ''' check when BuiltInID is nonzero, and text when Flag bit 2 is set.
    ''' </summary>
    Private Sub FunctionList(ByVal index As Integer)

        Dim X As Integer, Q As Integer
        Dim CurrentIconOffName As String
        Dim CurrentIconOnName As String
        Dim CurrentIconAltName As String
        Dim fullVal As Single
        Dim fieldZero As Single, fieldFull As Single
        Dim mask As UShort
        Dim zeroVal As Single
        Dim cmd As UShort

        ' The loop includes the reference entry itself, which matches its own point and scaling,
        ' so any rule below that tests those fields can mark it.
        For q = 0 To AnimationNum - 1
            ' Only module and address are compared here; ModulePoint and scaling are left to the
            ' rules for each ModuleID below. VB's And evaluates both sides.
            If (Animation(q).ModuleID = Animation(index).ModuleID) And (Animation(q).ModuleAdd = Animation(index).ModuleAdd) Then

                'Check actions
                If (Animation(q).Flag And 1) Then

                    CurrentIconOffName = ByteArrayToString(Animation(q).IconOffName)
                    ' InStr finds the first dot, so for "valve.bmp" the length passed to LeftStr
                    ' is 6 - 1 = 5, and for "a.b.bmp" it is 1.
                    CurrentIconOffName = LeftStr(CurrentIconOffName, (InStr(CurrentIconOffName, ".") - 1))
                    CurrentIconOnName = ByteArrayToString(Animation(q).IconOnName)
                    CurrentIconOnName = LeftStr(CurrentIconOnName, (InStr(CurrentIconOnName, ".") - 1))
                    CurrentIconAltName = ByteArrayToString(Animation(q).IconAltName)
                    CurrentIconAltName = LeftStr(CurrentIconAltName, (InStr(CurrentIconAltName, ".") - 1))

                    ' ModuleID decides what counts as a duplicate: the same ModulePoint, the same
                    ' five scaling fields, or the same point combined with icon names that are not
                    ' all equal. IDs 112, 128, 176, 95 and 15, and any ID not listed, mark nothing
                    ' in this check.
                    Select Case Animation(q).ModuleID
                        Case 16, 32, 175
                            If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                SkipFunction(q) = True
                            End If
                        Case 48, 64
                            ' All five scaling fields must match exactly, with Singles compared by
                            ' =, and ModulePoint is ignored. For example, two entries with
                            ' ZeroValue 0 and FullScaleValue 100 but different Mask values stay
                            ' unmarked.
                            If (Animation(q).ZeroValue = Animation(index).ZeroValue) And (Animation(q).FullScaleValue = Animation(index).FullScaleValue) And (Animation(q).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(q).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(q).Mask = Animation(index).Mask) Then
                                SkipFunction(q) = True
                            End If
                        Case 112, 128, 176
                        Case 36
                            ' The icon part is true unless the off, on and alt names are all
                            ' equal. For example, "lamp", "lamp", "lampRed" makes it true.
                            If (Animation(q).ModulePoint = Animation(index).ModulePoint) And (Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName)) Then
                                SkipFunction(q) = True
                            End If
                            ' Sweeps forward from q and marks each entry on the reference's exact
                            ' module, address and point, without looking at its flags. Because q
                            ' already shares ModuleID and ModuleAdd, q itself is caught here
                            ' whenever its ModulePoint matches, whatever its icon names are.
                            For x = q To AnimationNum - 1
                                If (Animation(x).ModuleAdd = Animation(index).ModuleAdd) And (Animation(x).ModulePoint = Animation(index).ModulePoint) And (Animation(x).ModuleID = Animation(index).ModuleID) Then
                                    SkipFunction(x) = True
                                End If
                            Next x
                        Case 52
                            ' Point 1 of ID 52 gets the same icon test and forward sweep as ID 36;
                            ' other points of ID 52 are matched by point alone.
                            If (Animation(q).ModulePoint = 1) Then
                                If (Animation(q).ModulePoint = Animation(index).ModulePoint) And (Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName)) Then
                                    SkipFunction(q) = True
                                End If
                                For x = q To AnimationNum - 1
                                    If (Animation(x).ModuleAdd = Animation(index).ModuleAdd) And (Animation(x).ModulePoint = Animation(index).ModulePoint) And (Animation(x).ModuleID = Animation(index).ModuleID) Then
                                        SkipFunction(x) = True
                                    End If
                                Next x
                            Else
                                If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                    SkipFunction(q) = True
                                End If
                            End If
                        Case 243
                            ' Point 1 of ID 243 is matched on the five scaling fields, like IDs 48
                            ' and 64; other points are matched by point alone.
                            If (Animation(q).ModulePoint = 1) Then
                                If (Animation(q).ZeroValue = Animation(index).ZeroValue) And (Animation(q).FullScaleValue = Animation(index).FullScaleValue) And (Animation(q).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(q).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(q).Mask = Animation(index).Mask) Then
                                    SkipFunction(q) = True
                                End If
                            Else
                                If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                    SkipFunction(q) = True
                                End If
                            End If
                        Case 10
                            ' Command &HF redirects to CommandAux, so an entry with Command &HF
                            ' and CommandAux 6 is handled as command 6. Values outside the two
                            ' groups below mark nothing.
                            If (Animation(q).Command = &HF) Then
                                cmd = Animation(q).CommandAux
                            Else
                                cmd = Animation(q).Command
                            End If
                            Select Case cmd
                                Case 1, 2, 3, 4, 14
                                    If (Animation(q).ModulePoint = Animation(index).ModulePoint) Then
                                        SkipFunction(q) = True
                                    End If
                                Case 5, 6, 7, 8, 9
                                    ' Commands 5 to 9 use the same icon test and forward sweep as
                                    ' ID 36.
                                    If (Animation(q).ModulePoint = Animation(index).ModulePoint) And (Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName)) Then
                                        SkipFunction(q) = True
                                    End If
                                    For x = q To AnimationNum - 1
                                        If (Animation(x).ModuleAdd = Animation(index).ModuleAdd) And (Animation(x).ModulePoint = Animation(index).ModulePoint) And (Animation(x).ModuleID = Animation(index).ModuleID) Then
                                            SkipFunction(x) = True
                                        End If
                                    Next x
                            End Select
                        Case 95
                        Case 15
                    End Select

                End If

                'Check NormState
                If Animation(q).BuiltInID Then
                    zeroVal = Animation(q).ZeroValue
                    fullVal = Animation(q).FullScaleValue
                    fieldZero = Animation(q).FieldZeroValue
                    fieldFull = Animation(q).FieldFullScaleValue
                    mask = Animation(q).Mask
                    ' Compares the scaling copied into the locals above against the reference,
                    ' field by field, with exact equality.
                    If (zeroVal = Animation(index).ZeroValue) And (fullVal = Animation(index).FullScaleValue) And (fieldZero = Animation(index).FieldZeroValue) And (fieldFull = Animation(index).FieldFullScaleValue) And (mask = Animation(index).Mask) Then
                        Select Case Animation(q).BuiltInID
                            Case 1
                                SkipFunction(q) = True
                                ' Jumps forward out of this If block to the text check instead of
                                ' ending the iteration.
                                GoTo skipbuiltin
                            Case 2
                                SkipFunction(q) = True
                                GoTo skipbuiltin
                            ' These IDs are marked but fall through to Continue For, so their text
                            ' settings are never checked.
                            Case 3, 6, 16
                                SkipFunction(q) = True
                        End Select
                    End If
                    ' Reached for IDs 3, 6 and 16, for any other built-in ID, and whenever the
                    ' scaling differs; the text check is skipped in all these cases.
                    Continue For
                End If
skipbuiltin:

                'Check text
                If (Animation(q).Flag And 2) Then

                    Select Case Animation(q).ModuleID
                        Case 16, 32, 175
                            If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                SkipFunction(q) = True
                            End If
                        Case 48, 64
                            If (Animation(q).ZeroValue = Animation(index).ZeroValue) And (Animation(q).FullScaleValue = Animation(index).FullScaleValue) And (Animation(q).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(q).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(q).Mask = Animation(index).Mask) Then
                                SkipFunction(q) = True
                            End If
                        Case 112, 128, 176
                        Case 36
                            If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                SkipFunction(q) = True
                            End If
                        Case 52
                            ' Every path inside this test marks q, so for ID 52 any entry that
                            ' shares the reference's point is marked, whatever the point value is.
                            If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                If Animation(q).ModulePoint = 1 Then
                                    SkipFunction(q) = True
                                Else
                                    If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                        SkipFunction(q) = True
                                    End If
                                End If
                            End If
                        Case 243
                            If Animation(q).ModulePoint = 1 Then
                                ' As in the action check, point 1 of ID 243 is matched on scaling
                                ' and ignores ModulePoint.
                                If (Animation(q).ZeroValue = Animation(index).ZeroValue) And (Animation(q).FullScaleValue = Animation(index).FullScaleValue) And (Animation(q).FieldZeroValue = Animation(index).FieldZeroValue) And (Animation(q).FieldFullScaleValue = Animation(index).FieldFullScaleValue) And (Animation(q).Mask = Animation(index).Mask) Then
                                    SkipFunction(q) = True
                                End If
                            Else
                                If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                    SkipFunction(q) = True
                                End If
                            End If
                        Case 10
                            ' Command &HF defers to CommandAux here as well; both command groups
                            ' match on point alone.
                            If (Animation(q).Command = &HF) Then
                                cmd = Animation(q).CommandAux
                            Else
                                cmd = Animation(q).Command
                            End If
                            Select Case cmd
                                Case 1, 2, 3, 4, 14
                                    If (Animation(q).ModulePoint = Animation(index).ModulePoint) Then
                                        SkipFunction(q) = True
                                    End If
                                Case 5, 6, 7, 8, 9
                                    If (Animation(q).ModulePoint = Animation(index).ModulePoint) Then
                                        SkipFunction(q) = True
                                    End If
                            End Select
                        Case 95
                            If Animation(q).ModulePoint = Animation(index).ModulePoint Then
                                SkipFunction(q) = True
                            End If
                        ' ID 15, like IDs 112, 128 and 176, marks nothing in either check.
                        Case 15
                    End Select

                End If
            End If
        Next q

    End Sub

    ''' <summary>
    ''' Clears SkipUpdate for entries on the reference's exact ModuleID, ModuleAdd and ModulePoint
    ''' whose look can change between states, meaning their off, on and, where used, alt icon names
    ''' or texts differ. It never sets True, so entries with identical states, and all entries on
    ''' other points, keep their previous value.
    ''' </summary>
    Private Sub UpdateList(ByVal index As Integer)

        Dim x As Integer
        Dim CurrentIconOffName As String
        Dim CurrentIconOnName As String
        Dim CurrentIconAltName As String
        Dim CurrentIconOffText As String
        Dim CurrentIconOnText As String
        Dim CurrentIconAltText As String
        Dim cmd As UShort

        For x = 0 To AnimationNum - 1
            ' Unlike FunctionList, ModulePoint must also match, so only the reference's own point
            ' is examined; the reference itself is included.
            If (Animation(x).ModuleID = Animation(index).ModuleID) And (Animation(x).ModuleAdd = Animation(index).ModuleAdd) And (Animation(x).ModulePoint = Animation(index).ModulePoint) Then

                'Check actions
                If (Animation(x).Flag And 1) Then

                    CurrentIconOffName = ByteArrayToString(Animation(x).IconOffName)
                    ' Names are cut at the first dot, as in FunctionList, so the comparisons see
                    ' only the part before the extension.
                    CurrentIconOffName = LeftStr(CurrentIconOffName, (InStr(CurrentIconOffName, ".") - 1))
                    CurrentIconOnName = ByteArrayToString(Animation(x).IconOnName)
                    CurrentIconOnName = LeftStr(CurrentIconOnName, (InStr(CurrentIconOnName, ".") - 1))
                    CurrentIconAltName = ByteArrayToString(Animation(x).IconAltName)
                    CurrentIconAltName = LeftStr(CurrentIconAltName, (InStr(CurrentIconAltName, ".") - 1))

                    ' Two-state IDs compare off against on and ignore alt. ID 36, point 1 of ID
                    ' 52, and commands 5 to 9 compare all three names. IDs 112, 128, 176, 95 and
                    ' 15 clear nothing here.
                    Select Case Animation(x).ModuleID
                        Case 16, 32, 175
                            ' The empty Then branch leaves the flag alone when the names match;
                            ' only a difference clears it.
                            If CurrentIconOffName = CurrentIconOnName Then
                            Else : SkipUpdate(x) = False
                            End If
                        Case 48, 64
                            If CurrentIconOffName = CurrentIconOnName Then
                            Else : SkipUpdate(x) = False
                            End If
                        Case 112, 128, 176
                        Case 36
                            ' Clears the flag unless off, on and alt are all equal. For example,
                            ' "pump", "pump", "pumpAlarm" clears it.
                            If Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName) Then
                                SkipUpdate(x) = False
                            End If
                        Case 52
                            If Animation(x).ModulePoint = 1 Then
                                If Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName) Then
                                    SkipUpdate(x) = False
                                End If
                            Else
                                If CurrentIconOffName = CurrentIconOnName Then
                                Else : SkipUpdate(x) = False
                                End If
                            End If
                        Case 243
                            ' Both point branches of ID 243 use the same off-versus-on name test
                            ' here; they differ only in the text check.
                            If Animation(x).ModulePoint = 1 Then
                                If (CurrentIconOffName = CurrentIconOnName) Then
                                Else : SkipUpdate(x) = False
                                End If
                            Else
                                If CurrentIconOffName = CurrentIconOnName Then
                                Else : SkipUpdate(x) = False
                                End If
                            End If
                        Case 10
                            ' Command &HF defers to CommandAux, as in FunctionList, and values
                            ' outside the two groups clear nothing.
                            If (Animation(x).Command = &HF) Then
                                cmd = Animation(x).CommandAux
                            Else
                                cmd = Animation(x).Command
                            End If
                            Select Case cmd
                                Case 1, 2, 3, 4, 14
                                    If CurrentIconOffName = CurrentIconOnName Then
                                    Else : SkipUpdate(x) = False
                                    End If
                                Case 5, 6, 7, 8, 9
                                    If Not (CurrentIconOffName = CurrentIconOnName) Or Not (CurrentIconOffName = CurrentIconAltName) Or Not (CurrentIconAltName = CurrentIconOnName) Then
                                        SkipUpdate(x) = False
                                    End If
                            End Select
                        Case 95
                        Case 15
                    End Select

                End If

                'Check NormState
                If Animation(x).BuiltInID Then
                    Select Case Animation(x).BuiltInID
                        Case 1
                            SkipUpdate(x) = False
                            GoTo skipbuiltin
                        Case 2
                            SkipUpdate(x) = False
                            GoTo skipbuiltin
                        Case 3, 6, 16
                            SkipUpdate(x) = False
                            SkipUpdate(x) = False
                        Case 4, 5, 7, 8, 9, 10, 11, 12, 13, 14, 15
                    End Select
                    Continue For
                End If
skipbuiltin:

                'Check text
                If (Animation(x).Flag And 2) Then

                    ' Texts are compared whole, with no cut at a dot, unlike the icon names above.
                    CurrentIconOffText = ByteArrayToString(Animation(x).IconOffText)
                    CurrentIconOnText = ByteArrayToString(Animation(x).IconOnText)
                    CurrentIconAltText = ByteArrayToString(Animation(x).IconAltText)
                    Select Case Animation(x).ModuleID
                        Case 16, 32, 175
                            If (CurrentIconOffText = CurrentIconOnText) Then
                            Else : SkipUpdate(x) = False
                            End If
                        Case 48, 64
                            ' For IDs 48 and 64, a "<>" anywhere in the off text clears the flag;
                            ' otherwise the flag is cleared only if the off and on texts differ.
                            ' For example, "OPEN"/"OPEN" leaves it set, while "<>"/"<>" clears it.
                            If InStr(CurrentIconOffText, "<>") = 0 Then
                                If (CurrentIconOffText = CurrentIconOnText) Then
                                Else : SkipUpdate(x) = False
                                End If
                            Else : SkipUpdate(x) = False
                            End If
                            ' Checks the on text for "<>" the same way. When neither text contains
                            ' "<>", the off/on comparison repeats the result of the block above.
                            If InStr(CurrentIconOnText, "<>") = 0 Then
                                If (CurrentIconOffText = CurrentIconOnText) Then
                                Else : SkipUpdate(x) = False
                                End If
                            Else : SkipUpdate(x) = False
                            End If
                        Case 112, 128, 176
                        Case 36
                            ' Clears the flag unless the off, on and alt texts are all identical.
                            If Not (CurrentIconOffText = CurrentIconOnText) Or Not (CurrentIconOffText = CurrentIconAltText) Or Not (CurrentIconAltText = CurrentIconOnText) Then
                                SkipUpdate(x) = False
                            End If
                        Case 52
                            ' Point 1 of ID 52 compares all three texts; other points compare only
                            ' off and on.
                            If Animation(x).ModulePoint = 1 Then
                                If Not (CurrentIconOffText = CurrentIconOnText) Or Not (CurrentIconOffText = CurrentIconAltText) Or Not (CurrentIconAltText = CurrentIconOnText) Then
                                    SkipUpdate(x) = False
                                End If
                            Else
                                If (CurrentIconOffText = CurrentIconOnText) Then
                                Else : SkipUpdate(x) = False
                                End If
                            End If
                        Case 243
                            If Animation(x).ModulePoint = 1 Then
                                ' Point 1 of ID 243 follows the "<>" rule of IDs 48 and 64; other
                                ' points compare only the off and on texts.
                                If InStr(CurrentIconOffText, "<>") = 0 Then
                                    If (CurrentIconOffText = CurrentIconOnText) Then
                                    Else : SkipUpdate(x) = False
                                    End If
                                Else : SkipUpdate(x) = False
                                End If
                                If InStr(CurrentIconOnText, "<>") = 0 Then
                                    If (CurrentIconOffText = CurrentIconOnText) Then
                                    Else : SkipUpdate(x) = False
                                    End If
                                Else : SkipUpdate(x) = False
                                End If
                            Else
                                If (CurrentIconOffText = CurrentIconOnText) Then
                                Else : SkipUpdate(x) = False
                                End If
                            End If
                        Case 10
                            ' Command &HF defers to CommandAux. Commands 1 to 4 and 14 compare two
                            ' texts, commands 5 to 9 compare three, and other values clear
                            ' nothing.
                            If (Animation(x).Command = &HF) Then
                                cmd = Animation(x).CommandAux
                            Else
                                cmd = Animation(x).Command
                            End If
                            Select Case cmd
                                Case 1, 2, 3, 4, 14
                                    If (CurrentIconOffText = CurrentIconOnText) Then
                                    Else : SkipUpdate(x) = False
                                    End If
                                Case 5, 6, 7, 8, 9
                                    If Not (CurrentIconOffText = CurrentIconOnText) Or Not (CurrentIconOffText = CurrentIconAltText) Or Not (CurrentIconAltText = CurrentIconOnText) Then
                                        SkipUpdate(x) = False
                                    End If
                            End Select
                        Case 95
                            ' IDs 95 and 15 clear the flag whenever text is enabled, without
                            ' comparing any texts.
                            SkipUpdate(x) = False
                        Case 15
                            SkipUpdate(x) = False
                    End Select
                End If
            End If
        Next x

    End Sub

End Module

' Turns a click on an animated map element into a write to a field module, a register or memory
' word, or a jump to another map page. ExecuteCommand picks the target fields (module ID, address,
' point, command) and runs a press branch (action 0) or a release branch (any other action). Those
' branches build bit masks or scaled values and send them through SetOut, SetVP, SetRA, SetMW or
' SetSV. ComputeAnalog supplies the scaled value and can ask the user for it through a dialog.
' GetIconAddress builds the matching address text for an element, using the same index formulas as
' the writes.
Imports DXPDriver.clsDriver

Partial Public Class frmMap
    Inherits Form

    ''' <summary>
    ''' Reads the element at EditIndex and returns early, sending nothing, whenever ComputeAnalog
    ''' yields NaN. The release branch only resets outputs for the open-type commands (2, 14 and 8,
    ''' 9) and writes the colour pickers.
    ''' </summary>
    Private Sub ExecuteCommand(ByVal action As Integer)
        Dim iv As Integer
        Dim v As Single
        Dim i As Integer
        Dim cm As UInt16
        Dim dHi As Byte, dLo As Byte
        Dim mask As Byte
        Dim d As Byte
        Dim mid As Byte

        Dim file_name As String
        Dim ss As UInt16
        Dim clp As ucLinearColorPicker
        Dim cip As ucCircularColorPicker

        ' VB compares a Nothing string as equal to "", so either case falls back to the project
        ' map folder.
        If FilePathName Is Nothing Or FilePathName = "" Then
            FilePathName = GetProjectDir(UserMAPDir)
        End If

        ' Command 15 means the element drives its Aux target instead of its primary one;
        ' ComputeAnalog makes the same choice, so both read one consistent set. i is zero-based,
        ' so ModulePoint 1 gives i = 0.
        If Animation(EditIndex).Command = 15 Then
            mid = Animation(EditIndex).ModuleIDAux
            d = Animation(EditIndex).ModuleAddAux
            i = Animation(EditIndex).ModulePointAux - 1
            cm = Animation(EditIndex).CommandAux
        Else
            mid = Animation(EditIndex).ModuleID
            d = Animation(EditIndex).ModuleAdd
            i = Animation(EditIndex).ModulePoint - 1
            cm = Animation(EditIndex).Command
        End If

        If action = 0 Then
            Select Case mid
                Case 32 ' dcx
                    ' Only four points fit, because the high nibble of the single data byte holds
                    ' one select bit per point and the low nibble holds the values.
                    If i < 4 Then
                        Select Case cm
                            Case 1 ' toggle
                                ' Toggle keeps only bit i of the current status, and the Xor then
                                ' inverts it. Example: i = 1 with status bit 1 set gives mask 32
                                ' Or 0 = 32, which selects point 2 and clears it.
                                mask = CByte(Map(d).Out.Status And CInt(2 ^ i))
                                mask = CByte(16 * 2 ^ i) Or (mask Xor CByte(2 ^ i))
                                SetOut(16, d, 0, mask)
                            Case 2, 14 ' open
                                mask = CByte(16 * 2 ^ i) Or CByte(2 ^ i)
                                SetOut(16, d, 0, mask)
                            ' On press, pulse sends the same byte as open; the release branch
                            ' resets only commands 2 and 14.
                            Case 3 ' pulse
                                mask = CByte(16 * 2 ^ i) Or CByte(2 ^ i)
                                SetOut(16, d, 0, mask)
                            Case 4 ' close
                                mask = CByte(16 * 2 ^ i)
                                SetOut(16, d, 0, mask)
                        End Select
                    End If
                Case 64 ' ao
                    ' Built-in IDs 4, 5, 8 and 9 are the colour pickers, which write nothing on
                    ' press and send their RGB values in the release branch.
                    If Animation(EditIndex).BuiltInID <> 4 And _
                      Animation(EditIndex).BuiltInID <> 5 And _
                      Animation(EditIndex).BuiltInID <> 8 And _
                      Animation(EditIndex).BuiltInID <> 9 Then
                        ' A NaN from ComputeAnalog (dialog cancelled or unsupported command)
                        ' aborts without writing anything.
                        v = ComputeAnalog(Map(d).Out.Status)
                        If Single.IsNaN(v) Then
                            Exit Sub
                        Else
                            iv = CInt(v)
                            ' Splits the value into two bytes. Example: iv = 1000 gives dHi = 3
                            ' and dLo = 232.
                            dHi = CByte((iv \ 256) And 255)
                            dLo = CByte(iv And 255)
                            SetOut(16, d, dHi, dLo)
                        End If
                    End If
                Case 36, 52 ' dco / rel
                    ' On module 52 every nonzero point is forced onto bit 2 with single-bit masks;
                    ' point 0 falls through to the two-bit logic below. Example: point 3, open
                    ' gives 64 Or 4 = 68.
                    If mid = 52 And i <> 0 Then
                        i = 2
                        Select Case cm
                            Case 1 ' toggle
                                mask = CByte(Map(d).Out.Status And CInt(2 ^ i))
                                mask = CByte(16 * 2 ^ i) Or (mask Xor CByte(2 ^ i))
                                SetOut(16, d, 0, mask)
                            Case 2, 14 ' open
                                mask = CByte(16 * 2 ^ i) Or CByte(2 ^ i)
                                SetOut(16, d, 0, mask)
                            Case 3 ' pulse
                                mask = CByte(16 * 2 ^ i) Or CByte(2 ^ i)
                                SetOut(16, d, 0, mask)
                            Case 4 ' close
                                mask = CByte(16 * 2 ^ i)
                                SetOut(16, d, 0, mask)
                        End Select
                    Else
                        Select Case cm
                            ' Here each point owns two value bits, 2i and 2i+1, and the select
                            ' bits are 48 shifted by 2i. Example: i = 1 with command 5 gives 4 Or
                            ' 192 = 196.
                            Case 5, 8
                                mask = CByte(2 ^ (2 * i))
                                mask = CByte(48 * 2 ^ (2 * i)) Or mask
                                SetOut(16, d, 0, mask)
                            Case 6, 9
                                mask = CByte(2 ^ (2 * i + 1))
                                mask = CByte(48 * 2 ^ (2 * i)) Or mask
                                SetOut(16, d, 0, mask)
                            ' Sets both select bits with both value bits clear.
                            Case 7
                                mask = CByte(48 * 2 ^ (2 * i))
                                SetOut(16, d, 0, mask)
                            Case 12, 13
                                ' Only the low 7 bits of the status take part, and the point
                                ' number plus one goes in the high data byte. The 127 mask keeps
                                ' the value to 7 bits.
                                v = ComputeAnalog(Map(d).Out.Status And 127)
                                If Single.IsNaN(v) Then
                                    Exit Sub
                                Else
                                    iv = CInt(v)
                                    dLo = CByte(i + 1)
                                    mask = CByte(iv And 127)
                                    SetOut(16, d, dLo, mask)
                                End If
                        End Select
                    End If
                ' Command 18 takes a select mask in dh and the value in dl, so 255 sets the
                ' selected bit and 0 clears it. Example toggle: i = 3 with the bit clear gives dLo
                ' = 8 and mask = 8.
                Case 10 ' dcx
                    If i < 8 Then
                        Select Case cm
                            Case 1 ' toggle
                                dLo = CByte(2 ^ i)
                                mask = CByte(Map(d).Out.Status And CInt(2 ^ i)) Xor CByte(2 ^ i)
                                SetOut(18, d, dLo, mask)
                            Case 2, 14 ' open
                                dLo = CByte(2 ^ i)
                                SetOut(18, d, dLo, 255)
                            Case 3 ' pulse
                                dLo = CByte(2 ^ i)
                                SetOut(18, d, dLo, 255)
                            Case 4 ' close
                                dLo = CByte(2 ^ i)
                                SetOut(18, d, dLo, 0)
                        End Select
                    End If
                    ' Two-bit commands select a pair with 3 shifted by 2i. The command sets of the
                    ' two blocks don't overlap, so one press writes at most once.
                    If i < 4 Then
                        Select Case cm
                            Case 5, 8
                                mask = CByte(2 ^ (2 * i))
                                dLo = CByte(3 * 2 ^ (2 * i))
                                SetOut(18, d, dLo, mask)
                            Case 6, 9
                                mask = CByte(2 ^ (2 * i + 1))
                                dLo = CByte(3 * 2 ^ (2 * i))
                                SetOut(18, d, dLo, mask)
                            Case 7
                                dLo = CByte(3 * 2 ^ (2 * i))
                                SetOut(18, d, dLo, 0)
                        End Select
                    End If
                ' On this module bit 7 and the low 7 bits are separate: point 0 writes the analog
                ' part and keeps bit 7, while other points change bit 7 and keep the low 7 bits.
                ' Example toggle: status 133 gives 0 Or 5 = 5.
                Case 243 ' bod
                    If i = 0 Then
                        v = ComputeAnalog(Map(d).Out.Status And 127)
                        If Single.IsNaN(v) Then
                            Exit Sub
                        Else
                            iv = CInt(v)
                            dLo = 0
                            mask = CByte(Map(d).Out.Status And 128) Or CByte(iv And 127)
                            SetOut(16, d, dLo, mask)
                        End If
                    Else
                        Select Case cm
                            Case 1 ' toggle
                                mask = CByte(Map(d).Out.Status And 128)
                                mask = CByte(mask Xor 128) Or CByte(Map(d).Out.Status And 127)
                                SetOut(16, d, 0, mask)
                            Case 2, 14 ' open
                                mask = CByte(128) Or CByte(Map(d).Out.Status And 127)
                                SetOut(16, d, 0, mask)
                            Case 3 ' pulse
                                mask = CByte(128) Or CByte(Map(d).Out.Status And 127)
                                SetOut(16, d, 0, mask)
                            Case 4 ' close
                                mask = CByte(Map(d).Out.Status And 127)
                                SetOut(16, d, 0, mask)
                        End Select
                    End If
                ' Sixteen points are split across two commands: 18 for points 0 to 7 and 19 for
                ' points 8 to 15, with the bit re-based into one byte. Example: i = 10 gives dLo =
                ' 4 and mask = (status And 1024) \ 256.
                Case 175 ' doe
                    If i < 8 Then
                        dHi = 18
                        dLo = CByte(2 ^ i)
                        mask = CByte(Map(d).Out.Status And CInt(2 ^ i))
                    Else
                        dHi = 19
                        dLo = CByte(2 ^ (i - 8))
                        mask = CByte((Map(d).Out.Status And CInt(2 ^ i)) \ 256)
                    End If
                    Select Case cm
                        Case 1 ' toggle
                            ' Xor of the select bit with its current value gives dLo when the bit
                            ' is clear and 0 when it is set.
                            mask = dLo Xor mask
                            SetOut(dHi, d, dLo, mask)
                        Case 2, 14 ' open
                            SetOut(dHi, d, dLo, 255)
                        Case 3 ' pulse
                            SetOut(dHi, d, dLo, 255)
                        Case 4 ' close
                            SetOut(dHi, d, dLo, 0)
                    End Select
                Case 15 ' sv
                    ' Command is forced to 13 for the duration of the call, so ComputeAnalog shows
                    ' the input dialog and reads the primary fields. It is then restored.
                    iv = Animation(EditIndex).Command
                    Animation(EditIndex).Command = 13
                    v = ComputeAnalog(0)
                    Animation(EditIndex).Command = CUShort(iv)
                    If Single.IsNaN(v) Then
                        Exit Sub
                    Else
                        iv = CInt(v)
                        ' Puts the tens in the upper bits and the units in the low nibble; for 0
                        ' to 99 this is BCD. Example: 47 becomes 4 * 16 + 7 = 71 (hex 47).
                        iv = (iv \ 10) * 16 + iv Mod 10
                        ' Uses the primary ModulePoint rather than i.
                        SetSV(Animation(EditIndex).ModulePoint - 1, iv And 65535)
                    End If
                Case 95 ' chn
                Case 112 ' vp
                    Select Case cm
                        Case 1 ' toggle
                            ' Virtual point number is 16 * (d - 1) + i + 1, the same formula
                            ' GetIconAddress shows. Example: d = 2, ModulePoint 5 gives 21. Toggle
                            ' extracts bit i of VirtualMap(d) and inverts it.
                            dLo = CByte((((VirtualMap(d) And CInt(2 ^ i)) \ CInt(2 ^ i)) And 1) Xor 1)
                            SetVP(16 * (d - 1) + i + 1, dLo)
                        Case 2, 14 ' open
                            SetVP(16 * (d - 1) + i + 1, 1)
                        Case 3 ' pulse
                            SetVP(16 * (d - 1) + i + 1, 1)
                        Case 4 ' close
                            SetVP(16 * (d - 1) + i + 1, 0)
                    End Select
                Case 128 ' ra
                    ' The current register value is passed in so relative commands (add, subtract,
                    ' masked merge, Xor) start from it. And 65535 keeps 16 bits.
                    v = ComputeAnalog(RegisterMap(d * 16 + i + 1))
                    If Single.IsNaN(v) Then
                        Exit Sub
                    Else
                        iv = CInt(v)
                        SetRA(d * 16 + i + 1, iv And 65535)
                    End If
                Case 176 ' mw
                    ' Memory words are indexed 256 per address, matching GetIconAddress.
                    v = ComputeAnalog(MemoryMap(d * 256 + i + 1))
                    If Single.IsNaN(v) Then
                        Exit Sub
                    Else
                        iv = CInt(v)
                        SetMW(d * 256 + i + 1, iv And 65535)
                    End If
                Case 96 ' pg
                    ' The description names the target page. It is upper-cased here only so that
                    ' http links and the reserved names below can be detected; each of those cases
                    ' ends without navigating.
                    file_name = UCase(GetDescription(Animation(EditIndex)))
                    If InStr(file_name, "HTTP://") <> 0 Then Exit Sub
                    If InStr(LCase(file_name), ".bdm") = 0 Then
                        If InStr(file_name, ".") <> 0 Then
                            file_name = LeftStr(file_name, InStrRev(file_name, ".") - 1)
                        End If
                        file_name = file_name & UCase(".bdm")
                    End If
                    If file_name = "UPLOAD" & UCase(".bdm") Then Exit Sub
                    If file_name = "CONFIG" & UCase(".bdm") Then Exit Sub
                    If file_name = "PASSWORD" & UCase(".bdm") Then Exit Sub
                    If file_name = "INFO" & UCase(".bdm") Then Exit Sub
                    If file_name = "LOGOUT" & UCase(".bdm") Then Exit Sub
                    If file_name = "CONN" & UCase(".bdm") Then Exit Sub
                    If file_name = "RESET" & UCase(".bdm") Then Exit Sub
                    If file_name = "DIAG" & UCase(".bdm") Then Exit Sub
                    ' Flag bit 8 makes the page button also fire a command packed into Command:
                    ' the high byte becomes the module ID and the low byte the command. The method
                    ' runs a full press and release by recursion, then restores both fields.
                    If ((Animation(EditIndex).Flag And &H8) <> 0) Then
                        ss = Animation(EditIndex).Command
                        Animation(EditIndex).ModuleID = CByte(Animation(EditIndex).Command \ 256)
                        Animation(EditIndex).Command = CUShort(Animation(EditIndex).Command And 255)
                        ExecuteCommand(0)
                        ExecuteCommand(1)
                        Animation(EditIndex).ModuleID = 96
                        Animation(EditIndex).Command = ss
                    End If
                    ' A page named << goes back to PreviousPage when one is recorded. Otherwise
                    ' the description is re-read with its original case and slashes become
                    ' backslashes.
                    If file_name = "<<" & UCase(".bdm") And PreviousPage <> "" Then
                        file_name = PreviousPage
                    Else
                        file_name = GetDescription(Animation(EditIndex))
                        If InStrRev(file_name, "/") <> 0 Then file_name = file_name.Replace("/", "\")
                    End If
                    If (InStr(UCase(file_name), UCase(".bdm")) = 0) Then
                        If InStr(file_name, ".") <> 0 Then
                            file_name = LeftStr(file_name, InStrRev(file_name, ".") - 1)
                        End If
                        file_name = file_name & ".bdm"
                    End If
                    ' A result of 0 means the page is not open yet; an open page is only brought
                    ' to front.
                    If IsMapOpened(file_name) = 0 Then
                        If Modified Then
                            ' Unsaved changes are offered for saving first, and a refusal cancels
                            ' navigation.
                            If Not AskForSaving(Me, FileName) Then
                                Exit Sub
                            End If
                        End If
                        ' From index.bdm with ProjectTarget 0, names outside the usera and user1
                        ' to user4 folders resolve under FilePathName, except uindex.bdm, which
                        ' goes into usera. Other targets resolve under the project folder.
                        If LCase(Me.Text) = "index.bdm" Then
                            If ProjectTarget = 0 Then
                                If InStr(file_name, "usera\") = 0 And InStr(file_name, "user1\") = 0 And InStr(file_name, "user2\") = 0 And InStr(file_name, "user3\") = 0 And InStr(file_name, "user4\") = 0 Then
                                    If LCase(file_name) = "uindex.bdm" Then
                                        file_name = FilePathName & "\usera\" & file_name
                                    Else
                                        file_name = FilePathName & "\" & file_name
                                    End If
                                Else
                                    file_name = FilePathName & "\" & file_name
                                End If
                            Else
                                file_name = GetProjectDir(FilePathName) & "\" & file_name
                            End If
                        Else
                            ' From any other page, index.bdm always resolves to the project folder
                            ' and other names sit beside FilePathName.
                            If file_name = "index.bdm" Then
                                file_name = GetProjectDir(FilePathName) & "\" & file_name
                            Else
                                file_name = FilePathName & "\" & file_name
                            End If
                        End If
                        ' A non-Nothing result means the page loaded. This form's bare file name
                        ' is stored so that << on the new page returns here. Flag bit 4 then
                        ' closes the current page, with Modified cleared first.
                        If Not mdiGraphics.LoadMap(file_name, True, True) Is Nothing Then
                            PreviousPage = RightStr(FileName, Len(FileName) - InStrRev(FileName, "\"))
                            If (Animation(EditIndex).Flag And 4) <> 0 Then
                                Modified = False
                                Me.Close()
                            End If
                        End If
                    Else
                        DoBringToFront(file_name)
                    End If
                Case 144 ' ad
            End Select
        Else
            Select Case mid
                Case 32 ' dcx
                    ' Points 4 and up have no select bit on this module.
                    If i >= 4 Then Exit Sub
                    Select Case cm
                        Case 2, 14 ' open
                            ' Sends the select bit with the value clear, so an open output drops
                            ' back on release.
                            mask = CByte(16 * 2 ^ i)
                            SetOut(16, d, 0, mask)
                    End Select
                Case 64 ' ao
                    ' Linear pickers (IDs 4, 8) and circular pickers (IDs 5, 9) write red, green
                    ' and blue to three consecutive channels starting at ModulePoint. Example:
                    ' ModulePoint 2 uses 2, 3 and 4. Controls(0) must be a picker of the matching
                    ' type.
                    If Animation(EditIndex).BuiltInID = 4 Or _
                       Animation(EditIndex).BuiltInID = 8 Then
                        clp = pctAnimation(EditIndex).Controls(0)
                        dLo = Animation(EditIndex).ModulePoint
                        mask = CByte(clp.Red)
                        SetOut(16, d, dLo, mask)
                        dLo = Animation(EditIndex).ModulePoint + 1
                        mask = CByte(clp.Green)
                        SetOut(16, d, dLo, mask)
                        dLo = Animation(EditIndex).ModulePoint + 2
                        mask = CByte(clp.Blue)
                        SetOut(16, d, dLo, mask)
                    ElseIf Animation(EditIndex).BuiltInID = 5 Or _
                           Animation(EditIndex).BuiltInID = 9 Then
                        cip = pctAnimation(EditIndex).Controls(0)
                        dLo = Animation(EditIndex).ModulePoint
                        mask = CByte(cip.Red)
                        SetOut(16, d, dLo, mask)
                        dLo = Animation(EditIndex).ModulePoint + 1
                        mask = CByte(cip.Green)
                        SetOut(16, d, dLo, mask)
                        dLo = Animation(EditIndex).ModulePoint + 2
                        mask = CByte(cip.Blue)
                        SetOut(16, d, dLo, mask)
                    End If
                Case 36, 52 ' dco / rel
                    If mid = 52 And i <> 0 Then
                        i = 2
                        Select Case cm
                            Case 2, 14 ' open
                                mask = CByte(16 * 2 ^ i)
                                SetOut(16, d, 0, mask)
                        End Select
                    Else
                        Select Case cm
                            ' Release of 8 or 9 sends the pair's select bits with both value bits
                            ' clear, the same byte as command 7 on press. Example: i = 1 gives 4 *
                            ' 48 = 192.
                            Case 8, 9
                                mask = CByte(2 ^ (2 * i))
                                mask = 48 * mask
                                SetOut(16, d, 0, mask)
                        End Select
                    End If
                ' On release, open clears the selected bit and 8 or 9 clears the selected pair.
                Case 10 ' dco
                    If i < 8 Then
                        Select Case cm
                            Case 2, 14 ' open
                                dLo = CByte(2 ^ i)
                                SetOut(18, d, dLo, 0)
                        End Select
                    End If
                    If i < 4 Then
                        Select Case cm
                            Case 8, 9
                                dLo = CByte(3 * 2 ^ (2 * i))
                                SetOut(18, d, dLo, 0)
                        End Select
                    End If
                Case 243 ' bod
                    If i <> 0 Then
                        Select Case cm
                            Case 2, 14 ' open
                                ' Clears bit 7 and keeps the low 7 bits.
                                mask = CByte(Map(d).Out.Status And 127)
                                SetOut(16, d, 0, mask)
                        End Select
                    End If
                Case 175 ' doe
                    ' Uses the same two-byte split as the press branch, but only clears the bit.
                    If i < 8 Then
                        dHi = 18
                        dLo = CByte(2 ^ i)
                    Else
                        dHi = 19
                        dLo = CByte(2 ^ (i - 8))
                    End If
                    Select Case cm
                        Case 2, 14 ' open
                            SetOut(dHi, d, dLo, 0)
                    End Select
                Case 15 ' sv
                Case 95 ' chn
                Case 112 ' vp
                    Select Case cm
                        Case 2, 14 ' open
                            ' Resets the virtual point to 0.
                            SetVP(16 * (d - 1) + i + 1, 0)
                    End Select
                Case 128 ' ra
                Case 176 ' mw
                Case 96 ' pg
                Case 144 ' ad
            End Select
        End If
    End Sub

    ''' <summary>
    ''' v is the target's current raw value, used by relative commands. The result is NaN when the
    ''' dialog is cancelled or the command has no case; it is otherwise an integer carried in a
    ''' Single.
    ''' </summary>
    Private Function ComputeAnalog(ByVal v As Integer) As Single
        Dim res As Single
        Dim cm As UInt16
        Dim Raw_Value As Single
        Dim FS_Value As Single
        Dim Zero_Value As Single
        Dim FieldZero_Value As Single
        Dim FieldFS_Value As Single
        Dim Mask As UInt16
        Dim iV As Integer

        If Animation(EditIndex).Command = 15 Then
            Raw_Value = Animation(EditIndex).ValueAux
            Zero_Value = Animation(EditIndex).ZeroValueAux
            FS_Value = Animation(EditIndex).FullScaleValueAux
            FieldZero_Value = Animation(EditIndex).FieldZeroValueAux
            FieldFS_Value = Animation(EditIndex).FieldFullScaleValueAux
            Mask = Animation(EditIndex).MaskAux
            cm = Animation(EditIndex).CommandAux
        Else
            Raw_Value = Animation(EditIndex).Value
            Zero_Value = Animation(EditIndex).ZeroValue
            FS_Value = Animation(EditIndex).FullScaleValue
            FieldZero_Value = Animation(EditIndex).FieldZeroValue
            FieldFS_Value = Animation(EditIndex).FieldFullScaleValue
            Mask = Animation(EditIndex).Mask
            cm = Animation(EditIndex).Command
        End If

        ' Command 13 asks the user for a value in the Zero to FullScale range shown in the label,
        ' then maps the entered value the same way as the stored one.
        If cm = 13 Then
            Using fi As New frmInput
            fi.lblDesc.Text = GetDescription(Animation(EditIndex)) & " (" & FormatPoint(Zero_Value, "") & "÷" & FormatPoint(FS_Value, "") & ")"
            If fi.ShowDialog() = DialogResult.Cancel Then
                Return Single.NaN
            End If
            End Using
            ' Example mapping: Zero 0, FS 100, FieldZero 0, FieldFS 4095 with input 50 gives
            ' 2047.5.
            res = FieldZero_Value + (sInputValue - Zero_Value) * (FieldFS_Value - FieldZero_Value) / (FS_Value - Zero_Value)
        Else
            ' value = FieldZero + (V - Zero) * (FieldFS - FieldZero) / (FS - Zero)
            res = FieldZero_Value + (Raw_Value - Zero_Value) * (FieldFS_Value - FieldZero_Value) / (FS_Value - Zero_Value)
        End If

        ' Clamps to the field range whichever way it runs. The NaN fallback, for example from 0 /
        ' 0 when FS equals Zero, exists only for an ascending range.
        If FieldFS_Value > FieldZero_Value Then
            ' check units and limits
            If res > FieldFS_Value Then res = FieldFS_Value
            If res < FieldZero_Value Then res = FieldZero_Value
            If Single.IsNaN(res) Then
                res = FieldZero_Value
            End If
        Else
            If res < FieldFS_Value Then res = FieldFS_Value
            If res > FieldZero_Value Then res = FieldZero_Value
        End If

        ' check bits and scale
        iV = Mask
        ' Shifts the value left once per trailing zero bit of Mask, so it lines up with the mask
        ' field. Example: Mask 240 multiplies by 16.
        Do While (iV And 1) = 0
            res *= 2
            iV = iV \ 2
        Loop

        ' CInt rounds to nearest, with halves going to the even number. When FieldZero is
        ' negative, values above 32767 are negated.
        iV = CInt(res)
        If FieldZero_Value < 0 AndAlso iV > 32767 Then iV = -iV

        ' Command 10 adds to the current value, 11 subtracts from it, 12 and 13 merge into the
        ' masked bits and return at once, 16 flips the masked bits, and anything else returns NaN.
        Select Case cm
            Case 10 ' (x)
                iV += v
            Case 11 ' x
                iV = v - iV
            Case 12, 13 ' rm (masked)
                ' Example: v = 4660 (hex 1234) with Mask 240 and res 80 gives hex 1204 Or hex 50 =
                ' hex 1254. Bits outside Mask are preserved.
                iV = (v And Not Mask) Or (CInt(res) And Mask)
                Return iV
            Case 16 ' (tg)
                iV = v Xor Mask
                Return iV
            Case Else
                Return Single.NaN
        End Select

        ' check limits
        If FieldFS_Value > FieldZero_Value Then
            ' Only commands 10 and 11 reach this final clamp, because they can push the sum
            ' outside the field range.
            If iV > FieldFS_Value Then iV = CInt(FieldFS_Value)
            If iV < FieldZero_Value Then iV = CInt(FieldZero_Value)
        Else
            If iV < FieldFS_Value Then iV = CInt(FieldFS_Value)
            If iV > FieldZero_Value Then iV = CInt(FieldZero_Value)
        End If

        Return iV
    End Function

    ''' <summary>
    ''' c is the command code, a the module address, dh and dl the data bytes. The reply is
    ''' processed only if one is waiting.
    ''' </summary>
    Private Sub SetOut(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        ' quick fix for disabling the mouse click in cascade mode
        Locked = Me.Handle
        Transmit(c, a, dh, dl)
        If DataAvailable Then
            Dim toLog As Boolean = Process()
            If Ack Then
                ' An acknowledged write sets PollAddress to 255 plus the module address. Example:
                ' address 5 gives 260.
                mdiGraphics.PollAddress = 255 + a
            End If
        End If
        Locked = Nothing
    End Sub

    Private Sub SetVP(ByVal n As Integer, ByVal v As Byte)
        ' quick fix for disabling the mouse click in cascade mode
        Locked = Me.Handle
        FXPSetVirtual(InterfaceAddress, n, v)
        If DataAvailable Then
            Dim toLog As Boolean = Process()
            If Ack Then
                ' Virtual point writes always set the fixed poll slot 591.
                mdiGraphics.PollAddress = 591
            End If
        End If
        Locked = Nothing
    End Sub

    Private Sub SetRA(ByVal n As Integer, ByVal v As Integer)
        Dim Data(1) As Byte
        ' quick fix for disabling the mouse click in cascade mode
        Locked = Me.Handle
        ' Stores the register big-endian at byte offset 4096 + 2n. Example: n = 17 writes at 4130
        ' and, on acknowledge, sets poll slot 592 + 2 = 594.
        Data(0) = CByte((v \ 256) And 255)
        Data(1) = CByte(v And 255)
        DXPPWrite(InterfaceAddress, 4096 + 2 * n, 2, Data)
        If DataAvailable Then
            Dim toLog As Boolean = Process()
            If Ack Then
                mdiGraphics.PollAddress = 592 + n \ 8
            End If
        End If
        Locked = Nothing
    End Sub

    Private Sub SetMW(ByVal n As Integer, ByVal v As Integer)
        Dim Data(1) As Byte
        ' quick fix for disabling the mouse click in cascade mode
        Locked = Me.Handle
        ' Memory words start at offset 0, two bytes each. Example: n = 300 writes at 600 and sets
        ' poll slot 600 + 2 = 602.
        Data(0) = CByte((v \ 256) And 255)
        Data(1) = CByte(v And 255)
        DXPPWrite(InterfaceAddress, 2 * n, 2, Data)
        If DataAvailable Then
            Dim toLog As Boolean = Process()
            If Ack Then
                mdiGraphics.PollAddress = 600 + n \ 128
            End If
        End If
        Locked = Nothing
    End Sub

    Private Sub SetSV(ByVal n As Integer, ByVal v As Integer)
        Dim Data(1) As Byte
        ' quick fix for disabling the mouse click in cascade mode
        Locked = Me.Handle
        ' These values sit at offset 3840 + 2n and use the same poll slot formula as SetRA.
        Data(0) = CByte((v \ 256) And 255)
        Data(1) = CByte(v And 255)
        DXPPWrite(InterfaceAddress, 3840 + 2 * n, 2, Data)
        If DataAvailable Then
            Dim toLog As Boolean = Process()
            If Ack Then
                mdiGraphics.PollAddress = 592 + n \ 8
            End If
        End If
        Locked = Nothing
    End Sub

    ''' <summary>
    ''' i is an animation index and id its module ID. Point-type modules show address:channel.point,
    ''' 48 and 64 show address:channel, and vp, ra and mw show the same flat index that
    ''' ExecuteCommand writes. Page, text and unknown types show a dash.
    ''' </summary>
    Private Function GetIconAddress(ByVal i As Integer, ByVal id As Byte) As String
        Select Case id
            Case 16, 32
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel) & "." & Format(Animation(i).ModulePoint)
            Case 48, 64 ' bi, ao 
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel)
            Case 36, 52, 243, 175 ' dco, rel, bo, do
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel) & "." & Format(Animation(i).ModulePoint)
            Case 10 ' dcx
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel) & "." & Format(Animation(i).ModulePoint)
            Case 15 ' sv
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel) & "." & Format(Animation(i).ModulePoint)
            Case 95 ' chn
                Return Format(Animation(i).ModuleAdd) & ":" & Format(Animation(i).ModuleChannel) & "." & Format(Animation(i).ModulePoint)
            Case 112 ' vp
                Return Format((Animation(i).ModuleAdd - 1) * 16 + Animation(i).ModulePoint)
            Case 128 ' ra
                Return Format(Animation(i).ModuleAdd * 16 + Animation(i).ModulePoint)
            Case 176 ' mw
                Return Format(Animation(i).ModuleAdd * 256 + Animation(i).ModulePoint)
            Case 96 ' pg
                Return "-"
            Case 80 ' tx
                Return "-"
            Case 144 ' ad
                Return Format(Animation(i).ModuleAdd)
            Case Else
                Return "-"
        End Select
    End Function

End Class

' Keeps the ConfInp and ConfOut code arrays in step with the two-column dgvConf grid. Grid row r
' maps to array slot r + 1, column 0 edits ConfInp and column 1 edits ConfOut. CanSetCell decides
' whether the code in DFSelected may go at a cell by checking the cell colour, the room left
' before slot 255, that the slots a multi-slot code spans are free, and for dependent codes that
' their owning code sits at the right earlier slot. ClearCell reverses this: a white cell is
' cleared as the head of a code together with every slot and dependent code it owns, while a
' non-white cell clears only the dependent code's own span.
Partial Public Class frmDFWEBCfg
    Inherits System.Windows.Forms.Form

    Public Sub ClearCell(ByVal r As Integer, ByVal c As Integer)

        ' Grid rows are zero-based and array slots one-based, so row 0 maps to slot 1; CanSetCell
        ' uses the same offset.
        Dim a As Integer = r + 1

        If c = 0 Then
            ' A white input cell is read as the head of a code; other colours fall to the
            ' dependent-code branch below.
            If dgvConf(0, r).Style.BackColor = Color.White Then
                Select Case ConfInp(a)
                    ' Single-slot codes free only this input slot.
                    Case 0, 16, 19, 21, 24, 35, 40, 48, 51, 65, 67, 99, 113, 131, 161, 163, 243, 248
                        ConfInp(a) = 0
                    Case 121
                        ' The output slot is freed only when it holds the same paired code, so an
                        ' unrelated output value is kept.
                        ConfInp(a) = 0 : If ConfOut(a) = 121 Then ConfOut(a) = 0
                    Case 227
                        ' Four-slot codes clear a to a + 3; for row 9, a = 10, that is slots 10 to
                        ' 13.
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfInp(a + 3) = 0
                    Case 25, 129, 136, 145
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0
                    Case 232
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfInp(a + 3) = 0
                    Case 89
                        ' These are the same three input and four output slots that CanSetCell
                        ' requires free before placing 89.
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfOut(a) = 0 : ConfOut(a + 1) = 0 : ConfOut(a + 2) = 0 : ConfOut(a + 3) = 0
                    Case 85, 165
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfInp(a + 3) = 0
                    Case 68, 117, 127, 130, 217
                        ConfInp(a) = 0 : ConfOut(a) = 0
                    ' A 10 owns up to four following 26 entries and an optional 42 run five slots
                    ' on, so they are released with it.
                    Case 10
                        ConfInp(a) = 0
                        ConfOut(a) = 0
                        For k As Integer = 1 To 4
                            ' The a + k < 256 guard stops the look-ahead at slot 255 near the end
                            ' of the table.
                            If a + k < 256 AndAlso ConfInp(a + k) = 26 Then
                                ConfInp(a + k) = 0
                                ConfOut(a + k) = 0
                            End If
                        Next
                        If a + 5 < 252 Then
                            ' CanSetCell accepts a 42 only five slots after a 10, so for a = 20
                            ' the 42 at slot 25 is removed with inputs 25 to 26 and outputs 25 to
                            ' 29.
                            If ConfInp(a + 5) = 42 Then
                                ConfInp(a + 5) = 0
                                ConfInp(a + 6) = 0
                                ConfOut(a + 5) = 0
                                ConfOut(a + 6) = 0
                                ConfOut(a + 7) = 0
                                ConfOut(a + 8) = 0
                                ConfOut(a + 9) = 0
                            End If
                        End If
                    ' On a white cell, 26, 90, 42 and 197 are not cleared here but through their
                    ' owner or the non-white branch; 27 is left unchanged.
                    Case 26
                    Case 27
                    Case 74
                        ConfInp(a) = 0
                        ConfOut(a) = 0
                        ' A 74 owns up to two following 90 entries, matching the two-slot
                        ' look-back CanSetCell uses for 90.
                        For k As Integer = 1 To 2
                            If a + k < 256 AndAlso ConfInp(a + k) = 90 Then
                                ConfInp(a + k) = 0
                                ConfOut(a + k) = 0
                            End If
                        Next
                    Case 90
                    Case 69, 133, 149
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfInp(a + 3) = 0 : ConfOut(a) = 0 : ConfOut(a + 1) = 0 : ConfOut(a + 2) = 0 : ConfOut(a + 3) = 0
                    Case 159
                        ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfOut(a) = 0 : ConfOut(a + 1) = 0 : ConfOut(a + 2) = 0 : ConfOut(a + 3) = 0 : ConfOut(a + 4) = 0
                    Case 181
                        ConfInp(a) = 0
                        ConfOut(a) = 0
                        If a + 1 < 252 Then
                            ' A 197 directly after a 181 belongs to it and is cleared with its
                            ' second input slot and five output slots.
                            If ConfInp(a + 1) = 197 Then
                                ConfInp(a + 1) = 0
                                ConfInp(a + 2) = 0
                                ConfOut(a + 1) = 0
                                ConfOut(a + 2) = 0
                                ConfOut(a + 3) = 0
                                ConfOut(a + 4) = 0
                                ConfOut(a + 5) = 0
                            End If
                        End If
                    Case 42
                    Case 197
                    Case 191
                        ConfInp(a) = 0
                        ConfInp(a + 1) = 0
                        ConfInp(a + 2) = 0
                        ConfInp(a + 3) = 0
                        ' The output run is cleared only when the output also holds 191, which
                        ' CanSetCell allows only over a 191 input run.
                        If ConfOut(a) = 191 Then
                            ConfOut(a) = 0
                            ConfOut(a + 1) = 0
                            ConfOut(a + 2) = 0
                        End If
                    Case 185
                        ConfInp(a) = 0
                        ConfInp(a + 1) = 0
                        ConfInp(a + 2) = 0
                        ConfInp(a + 3) = 0
                        ConfInp(a + 4) = 0
                        ConfInp(a + 5) = 0
                        ConfInp(a + 6) = 0
                        ConfInp(a + 7) = 0
                        ConfInp(a + 8) = 0
                        ConfInp(a + 9) = 0
                        ' 185 spans ten input slots; the output slot is freed only when it holds
                        ' the paired 185.
                        If ConfOut(a) = 185 Then ConfOut(a) = 0
                End Select
            Else
                ' Non-white input cells hold dependent codes; each clears only its own span and
                ' leaves its owner in place.
                Select Case ConfInp(a)
                    Case 26, 90
                        ConfInp(a) = 0
                        ConfOut(a) = 0
                    Case 197, 42
                        ConfInp(a) = 0
                        ConfInp(a + 1) = 0
                        ConfOut(a) = 0
                        ConfOut(a + 1) = 0
                        ConfOut(a + 2) = 0
                        ConfOut(a + 3) = 0
                        ConfOut(a + 4) = 0

                End Select
            End If
        Else
            If dgvConf(1, r).Style.BackColor = Color.White Then
                Select Case ConfOut(a)
                    Case 34, 82, 147, 36, 52, 32, 64, 0, 66
                        'LD R16-16 reg with one byte again
                        ConfOut(a) = 0
                    Case 99, 19, 35, 51, 67, 243 'exax 'axx 
                        ' CanSetCell accepts these codes in the input column only when the output
                        ' already matches, so clearing the output also frees that matching input.
                        If ConfInp(a) = ConfOut(a) Then ConfInp(a) = 0
                        ConfOut(a) = 0
                    Case 163
                        ConfOut(a) = 0 : If ConfInp(a) = 163 Then ConfInp(a) = 0
                    Case 121 'LD A, 8 bit reg
                        ConfOut(a) = 0 : If ConfInp(a) = 121 Then ConfInp(a) = 0
                    Case 131 'ex ack,bck
                        ConfOut(a) = 0 : If ConfInp(a) = 131 Then ConfInp(a) = 0
                    Case 191 'LD C,3 BYTE R REG
                        ConfOut(a) = 0 : ConfOut(a + 1) = 0 : ConfOut(a + 2) = 0
                    Case 232 'ld dcs,8 bit reg
                        ConfOut(a) = 0 : ConfOut(a + 1) = 0
                    Case 227 'ld dcs 4 byte reg
                        ConfOut(a) = 0 : ConfOut(a + 1) = 0 : ConfOut(a + 2) = 0 : ConfOut(a + 3) = 0
                        ' All four input slots are cleared only when the input holds 227 as well.
                        If ConfInp(a) = 227 Then ConfInp(a) = 0 : ConfInp(a + 1) = 0 : ConfInp(a + 2) = 0 : ConfInp(a + 3) = 0
                End Select
            Else
                ' On a non-white output cell only 185 is cleared.
                Select Case ConfOut(a)
                    Case 185
                        ConfOut(a) = 0
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only where a case below explicitly allows DFSelected; every other path ends at
    ''' the final Return False.
    ''' </summary>
    Public Function CanSetCell(ByVal r As Integer, ByVal c As Integer) As Boolean

        Dim a As Integer = r + 1

        If c = 0 Then
            ' Light gray cells refuse any code.
            If dgvConf(0, r).Style.BackColor = Color.LightGray Then Return False

            Select Case DFSelected
                Case 0, 16, 21, 24, 40, 48, 65, 113, 121, 131, 161, 163, 248
                    Return True
                Case 25, 129, 136, 145
                    ' The a < 255 guard keeps a + 1 within slot 255, and that next input slot must
                    ' be free.
                    If a < 255 Then If ConfInp(a + 1) = 0 Then Return True
                Case 232
                    If a < 253 Then If ConfInp(a + 1) = 0 And ConfInp(a + 2) = 0 And ConfInp(a + 3) = 0 Then Return True

                Case 89
                    If a < 252 Then If ConfInp(a + 1) = 0 And ConfInp(a + 2) = 0 AndAlso ConfOut(a + 0) = 0 And ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 Then Return True

                Case 85, 165
                    If a < 253 Then If ConfInp(a + 1) = 0 And ConfInp(a + 2) = 0 And ConfInp(a + 3) = 0 Then Return True

                Case 191
                    If a < 253 Then If ConfInp(a + 1) = 0 And ConfInp(a + 2) = 0 And ConfInp(a + 3) = 0 Then Return True

                Case 68, 117, 127, 130, 217
                    If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True

                Case 10
                    ' a < 247 keeps a + 9 at most 255, the furthest slot ClearCell reaches when
                    ' removing a 10 with its 42 run.
                    If a < 247 Then If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True

                Case 26
                    ' A 26 is accepted only within four slots after a 10 in the output column. The
                    ' a > 4, a > 3, a > 2, a > 1 cascade keeps the look-back at slot 1 or above;
                    ' for example, a = 3 checks only slots 2 and 1.
                    If a > 4 AndAlso (ConfOut(a - 1) = 10 OrElse ConfOut(a - 2) = 10 OrElse ConfOut(a - 3) = 10 OrElse ConfOut(a - 4) = 10) Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    ElseIf a > 3 AndAlso (ConfOut(a - 1) = 10 OrElse ConfOut(a - 2) = 10 OrElse ConfOut(a - 3) = 10) Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    ElseIf a > 2 AndAlso (ConfOut(a - 1) = 10 OrElse ConfOut(a - 2) = 10) Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    ElseIf a > 1 AndAlso ConfOut(a - 1) = 10 Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    End If
                ' 27 is never accepted in the input column.
                Case 27
                Case 74
                    If a < 254 Then If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                Case 90
                    ' A 90 must follow a 74 in the output column within two slots, with the same
                    ' look-back guards as 26.
                    If a > 2 AndAlso (ConfOut(a - 1) = 74 OrElse ConfOut(a - 2) = 74) Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    ElseIf a > 1 AndAlso ConfOut(a - 1) = 74 Then
                        If ConfOut(a) = 0 And ConfInp(a) = 0 Then Return True
                    End If

                Case 69, 133, 149
                    'DJNZ to 4 bytes
                    If a < 253 Then If (a - 1) Mod 4 = 0 AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 Then Return True
                Case 159
                    If a < 252 Then If ConfInp(a + 1) = 0 AndAlso ConfOut(a + 0) = 0 AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 And ConfOut(a + 4) = 0 Then Return True
                Case 181
                    ' Only the input slot itself must be free; a < 251 leaves room for the 197 run
                    ' ClearCell may find after it.
                    If a < 251 Then If ConfInp(a) = 0 Then Return True
                Case 42
                    ' A 42 needs a 10 exactly five input slots earlier, and a > 5 keeps a - 5 at
                    ' slot 1 or above.
                    If a < 252 Then If ConfInp(a + 1) = 0 AndAlso ConfOut(a + 0) = 0 AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 And ConfOut(a + 4) = 0 Then If a > 5 Then If ConfInp(a - 5) = 10 Then Return True
                Case 197
                    ' A 197 must directly follow a 181 in the previous input slot.
                    If a < 252 Then If ConfInp(a + 1) = 0 AndAlso ConfOut(a + 0) = 0 AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 And ConfOut(a + 4) = 0 Then If a > 1 Then If ConfInp(a - 1) = 181 Then Return True
                Case 19, 35, 51, 67, 99, 227, 243 'exax 'axx 'ldr16rr
                    ' These codes go into the input column only when the output slot already holds
                    ' the same code.
                    If ConfOut(a) = DFSelected Then Return True
                Case 185
                    ' a < 246 keeps the ten-slot run a to a + 9 within slot 255.
                    If a < 246 Then If ConfInp(a + 1) = 0 And ConfInp(a + 2) = 0 And ConfInp(a + 3) = 0 And ConfInp(a + 4) = 0 And ConfInp(a + 5) = 0 And ConfInp(a + 6) = 0 And ConfInp(a + 7) = 0 And ConfInp(a + 8) = 0 And ConfInp(a + 9) = 0 Then Return True
                Case Else
            End Select
        Else
            If dgvConf(1, r).Style.BackColor = Color.LightGray Then Return False

            Select Case DFSelected
                Case 0, 66, 34, 82, 99, 19, 35, 51, 67, 243
                    Return True
                Case 147, 36, 52, 163, 131, 32, 64
                    Return True
                Case 121 'LD A, 8 bit reg
                    ' An output 121 needs the paired 121 input at the same slot.
                    If ConfInp(a) = 121 Then Return True 'LD A
                Case 227
                    If a < 253 AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 And ConfOut(a + 3) = 0 Then Return True
                Case 232
                    If a > 1 AndAlso a < 253 Then
                        ' An output 232 must sit on a white input cell that heads a four-slot 232
                        ' input run.
                        If ConfInp(a + 0) = 232 AndAlso ConfInp(a + 1) = 232 AndAlso ConfInp(a + 2) = 232 AndAlso ConfInp(a + 3) = 232 AndAlso dgvConf(0, r).Style.BackColor = Color.White Then Return True
                    End If
                Case 191
                    ' An output 191 needs the same four-slot 191 input run plus two free output
                    ' slots after it.
                    If a > 1 AndAlso a < 253 Then If ConfInp(a + 0) = 191 AndAlso ConfInp(a + 1) = 191 AndAlso ConfInp(a + 2) = 191 AndAlso ConfInp(a + 3) = 191 AndAlso dgvConf(0, r).Style.BackColor = Color.White AndAlso ConfOut(a + 1) = 0 And ConfOut(a + 2) = 0 Then Return True
                Case 185
                    ' An output 185 needs a white input cell holding 185 at the same slot.
                    If ConfInp(a) = 185 AndAlso dgvConf(0, r).Style.BackColor = Color.White Then Return True
                Case Else
            End Select
        End If

        Return False

    End Function

End Class

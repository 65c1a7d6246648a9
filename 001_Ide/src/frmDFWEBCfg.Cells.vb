' Lets the user assign type codes to address-indexed input and output slots through a two-column
' grid, and keeps the grid's colours in step with those assignments. A label click stores a type
' code in DFSelected. A later cell click passes the row and column to SetCell, which checks free
' slots and neighbouring entries in ConfInp or ConfOut and writes the code, and sometimes filler
' codes, across one or more consecutive addresses. SetCell then calls SetCellBackground, which
' paints an entry's first cell white and its continuation cells light grey; that grey is what
' SetCell tests to refuse clicks on continuation cells, so the arrays and the colours must change
' together. Grid row r maps to array index r + 1 throughout, and the text box handlers select text
' on entry, filter keystrokes and clamp address and point values.
Partial Public Class frmDFWEBCfg
    Inherits System.Windows.Forms.Form

#Region " Dataset "

    ''' <summary>
    ''' Applies DFSelected to the clicked cell: c = 0 edits ConfInp, any other c edits ConfOut. Each
    ''' type claims a run of consecutive addresses and is written only when its guards pass; when
    ''' they fail nothing changes, and the colouring step at the end is skipped unless the slot
    ''' already held that code.
    ''' </summary>
    Public Sub SetCell(ByVal r As Integer, ByVal c As Integer)
        ' Grid rows are 0-based while ConfInp and ConfOut are used from index 1, so row 0 edits
        ' address 1.
        Dim addr As Integer = r + 1

        If c = 0 Then
            ' A light grey input cell is a continuation of an entry starting on an earlier row, or
            ' a locked row, so clicks on it are ignored.
            If dgvConf(0, r).Style.BackColor = Color.LightGray Then Exit Sub

            Select Case DFSelected
                Case 0 ' Clear Cell
                    ' The colouring step at the end then repaints this input cell white, because
                    ' DFSelected is 0.
                    ClearCell(r, c)

                Case 16, 21, 24, 40, 48, 65, 113, 121, 161, 181, 248 ' 1 Byte DF
                    ' No neighbour or current-value check, so these overwrite whatever the input
                    ' slot held.
                    ConfInp(addr) = DFSelected

                ' Input 163 (&HA3) and 131 (&H83) are accepted only when the output at the same
                ' address already holds the same code; both are in the unchecked output list
                ' below, so the output must be set first.
                Case 163
                    If ConfOut(addr) = 163 Then ConfInp(addr) = DFSelected

                Case 131
                    If ConfOut(addr) = 131 Then ConfInp(addr) = DFSelected

                Case 25, 129, 136, 145 ' 2 Byte DF
                    ' Needs the following input slot free; addr < 255 keeps addr + 1 at or below
                    ' 255. Example: row 9 gives addr 10, and the code goes to 10 and 11 only if
                    ' ConfInp(11) is 0.
                    If addr < 255 AndAlso ConfInp(addr + 1) = 0 Then
                        ConfInp(addr) = DFSelected
                        ConfInp(addr + 1) = DFSelected
                    End If

                Case 232 ' 4 Byte DF
                    ' addr < 253 keeps the last written index at 255 or below. Only the three
                    ' following slots are tested, so the head slot may be overwritten.
                    If addr < 253 AndAlso ConfInp(addr + 1) = 0 And ConfInp(addr + 2) = 0 And ConfInp(addr + 3) = 0 Then
                        ConfInp(addr) = DFSelected
                        ConfInp(addr + 1) = DFSelected
                        ConfInp(addr + 2) = DFSelected
                        ConfInp(addr + 3) = DFSelected
                    End If

                Case 89
                    ' Type 89 (&H59) takes three input slots and four output slots; the heads keep
                    ' the code while trailing slots get &H69, so later zero checks see them as
                    ' occupied. Example addr 20: ConfInp 20 to 22 and ConfOut 20 to 23.
                    If addr < 252 AndAlso ConfInp(addr + 1) = 0 And ConfInp(addr + 2) = 0 Then
                        If ConfOut(addr + 0) = 0 And ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 And ConfOut(addr + 3) = 0 Then
                            ConfInp(addr) = DFSelected
                            ConfInp(addr + 1) = &H69
                            ConfInp(addr + 2) = &H69
                            ConfOut(addr) = &H59
                            ConfOut(addr + 1) = &H69
                            ConfOut(addr + 2) = &H69
                            ConfOut(addr + 3) = &H69
                        End If
                    End If

                Case 85, 165, 191
                    ' Same four-slot rule as type 232.
                    If addr < 253 AndAlso ConfInp(addr + 1) = 0 And ConfInp(addr + 2) = 0 And ConfInp(addr + 3) = 0 Then
                        ConfInp(addr) = DFSelected
                        ConfInp(addr + 1) = DFSelected
                        ConfInp(addr + 2) = DFSelected
                        ConfInp(addr + 3) = DFSelected
                    End If

                Case 10, 26, 68, 74, 90, 117, 127, 130, 217
                    ' Input and output at the same address must both be free; both get the code,
                    ' tying the row's two columns to one entry.
                    If ConfOut(addr) = 0 And ConfInp(addr) = 0 Then
                        ConfInp(addr) = DFSelected
                        ConfOut(addr) = DFSelected
                    End If

                Case 69, 133, 149
                    ' Only addresses 1, 5, 9 and so on are accepted: row 4 gives addr 5 and (5 -
                    ' 1) Mod 4 = 0, while row 5 gives 1 and is rejected. All four input and four
                    ' output slots must also be free.
                    If addr < 253 AndAlso (addr - 1) Mod 4 = 0 Then
                        If ConfOut(addr) = 0 And ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 And ConfOut(addr + 3) = 0 And ConfInp(addr) = 0 And ConfInp(addr + 1) = 0 And ConfInp(addr + 2) = 0 And ConfInp(addr + 3) = 0 Then
                            ConfInp(addr) = DFSelected
                            ConfInp(addr + 1) = DFSelected
                            ConfInp(addr + 2) = DFSelected
                            ConfInp(addr + 3) = DFSelected
                            ConfOut(addr) = DFSelected
                            ConfOut(addr + 1) = DFSelected
                            ConfOut(addr + 2) = DFSelected
                            ConfOut(addr + 3) = DFSelected
                        End If
                    End If

                Case 159
                    ' Two input slots and five output slots; the heads hold 159 in both columns
                    ' since &H9F is 159, and trailing slots get &H99.
                    If addr < 252 AndAlso ConfInp(addr + 1) = 0 Then
                        If ConfOut(addr + 0) = 0 And ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 And ConfOut(addr + 3) = 0 And ConfOut(addr + 4) = 0 Then
                            ConfInp(addr) = DFSelected
                            ConfInp(addr + 1) = &H99
                            ConfOut(addr) = &H9F
                            ConfOut(addr + 1) = &H99
                            ConfOut(addr + 2) = &H99
                            ConfOut(addr + 3) = &H99
                            ConfOut(addr + 4) = &H99
                        End If
                    End If

                Case &H2A
                    If addr < 252 AndAlso ConfInp(addr + 1) = 0 Then
                        If ConfOut(addr + 0) = 0 And ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 And ConfOut(addr + 3) = 0 And ConfOut(addr + 4) = 0 Then
                            ' Also needs ConfInp five addresses back to hold &HA, the paired type
                            ' 10; example addr 8 requires ConfInp(3) = &HA. addr > 5 keeps that
                            ' index at 1 or above.
                            If addr > &H5 AndAlso ConfInp(addr - 5) = &HA Then
                                ConfInp(addr) = DFSelected
                                ConfInp(addr + 1) = &H3A
                                ConfOut(addr) = &H2A
                                ConfOut(addr + 1) = &H3A
                                ConfOut(addr + 2) = &H3A
                                ConfOut(addr + 3) = &H3A
                                ConfOut(addr + 4) = &H3A
                            End If
                        End If
                    End If

                Case &HC5
                    If addr < 252 AndAlso ConfInp(addr + 1) = 0 Then
                        If ConfOut(addr + 0) = 0 And ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 And ConfOut(addr + 3) = 0 And ConfOut(addr + 4) = 0 Then
                            ' Also needs the input just before to hold &HB5 (181, a one-slot
                            ' type); example addr 6 requires ConfInp(5) = 181.
                            If addr > &H1 AndAlso ConfInp(addr - 1) = &HB5 Then
                                ConfInp(addr) = DFSelected
                                ConfInp(addr + 1) = &HC5
                                ConfOut(addr + 0) = &HC5
                                ConfOut(addr + 1) = &HC5
                                ConfOut(addr + 2) = &HC5
                                ConfOut(addr + 3) = &HC5
                                ConfOut(addr + 4) = &HC5
                            End If
                        End If
                    End If

                Case 19, 35, 51, 67, 99, &HF3
                    ' No guards; the input slot is overwritten.
                    ConfInp(addr) = DFSelected

                Case &HE3
                    ' Only the head slot is tested; the next three input slots and all four output
                    ' slots are overwritten, the trailing ones with &HD3.
                    If addr < 253 AndAlso ConfInp(addr) = 0 Then
                        ConfInp(addr) = DFSelected
                        ConfInp(addr + 1) = &HD3
                        ConfInp(addr + 2) = &HD3
                        ConfInp(addr + 3) = &HD3
                        ConfOut(addr) = DFSelected
                        ConfOut(addr + 1) = &HD3
                        ConfOut(addr + 2) = &HD3
                        ConfOut(addr + 3) = &HD3
                    End If

                Case &HB9
                    ' Ten input slots and all nine following must be free; addr < 246 keeps the
                    ' last index at 254 or below.
                    If addr < 246 AndAlso ConfInp(addr + 1) = 0 AndAlso ConfInp(addr + 2) = 0 AndAlso ConfInp(addr + 3) = 0 AndAlso ConfInp(addr + 4) = 0 AndAlso ConfInp(addr + 5) = 0 AndAlso ConfInp(addr + 6) = 0 AndAlso ConfInp(addr + 7) = 0 AndAlso ConfInp(addr + 8) = 0 AndAlso ConfInp(addr + 9) = 0 Then
                        ConfInp(addr + 0) = DFSelected
                        ConfInp(addr + 1) = DFSelected
                        ConfInp(addr + 2) = DFSelected
                        ConfInp(addr + 3) = DFSelected
                        ConfInp(addr + 4) = DFSelected
                        ConfInp(addr + 5) = DFSelected
                        ConfInp(addr + 6) = DFSelected
                        ConfInp(addr + 7) = DFSelected
                        ConfInp(addr + 8) = DFSelected
                        ConfInp(addr + 9) = DFSelected
                    End If

            End Select

        Else
            ' Same continuation check for the output column.
            If dgvConf(1, r).Style.BackColor = Color.LightGray Then Exit Sub

            Select Case DFSelected
                Case 0, &H42, &H22, &H52, &H63, &H13, &H23, &H33, &H43, &HF3, &H93, &H24, &H34, &H40, &HA3, &H83, &H20, &H40
                    ' Written without checks; 0 clears the output slot here, while the input
                    ' column goes through ClearCell.
                    ConfOut(addr) = DFSelected

                Case &H79
                    ' Output &H79 only follows an input already holding &H79 at the same address.
                    If ConfInp(addr) = DFSelected Then ConfOut(addr) = DFSelected

                Case &HE3
                    ' Four output slots are overwritten with no free check; trailing ones get
                    ' &HD3.
                    If addr < 253 Then
                        ConfOut(addr) = DFSelected
                        ConfOut(addr + 1) = &HD3
                        ConfOut(addr + 2) = &HD3
                        ConfOut(addr + 3) = &HD3
                    End If

                Case &HE8
                    If addr > 1 And addr < 253 Then
                        ' Requires a full four-slot &HE8 input entry starting on this row with a
                        ' white head, meaning not a continuation; input type 232 is &HE8, so it
                        ' comes from the four-slot case above. Two output slots are then claimed.
                        If ConfInp(addr + 0) = &HE8 And ConfInp(addr + 1) = &HE8 And ConfInp(addr + 2) = &HE8 And ConfInp(addr + 3) = &HE8 And dgvConf(0, r).Style.BackColor = Color.White Then
                            ConfOut(addr + 0) = &HE8
                            ConfOut(addr + 1) = &HE8
                        End If
                    End If

                Case &HBF
                    If addr > 1 And addr < 253 Then
                        If ConfInp(addr + 0) = &HBF And ConfInp(addr + 1) = &HBF And ConfInp(addr + 2) = &HBF And ConfInp(addr + 3) = &HBF And dgvConf(0, r).Style.BackColor = Color.White Then
                            ' Same rule for &HBF (191 in the input lists), but it takes three
                            ' output slots and the two following must be free.
                            If ConfOut(addr + 1) = 0 And ConfOut(addr + 2) = 0 Then
                                ConfOut(addr + 0) = &HBF
                                ConfOut(addr + 1) = &HBF
                                ConfOut(addr + 2) = &HBF
                            End If
                        End If
                    End If

                Case &HB9
                    ' Output &HB9 only goes on the white head row of a ten-slot input entry of the
                    ' same type.
                    If ConfInp(addr) = &HB9 Then
                        If dgvConf(0, r).Style.BackColor = Color.White Then ConfOut(addr) = DFSelected
                    End If
            End Select
        End If

        ' Colouring uses the selected type for the clicked cell, once the cell holds it.
        If DFSelected = 0 OrElse (c = 0 AndAlso ConfInp(addr) = DFSelected) OrElse (c <> 0 AndAlso ConfOut(addr) = DFSelected) Then
            ' The returned row index is not used here.
            SetCellBackground(r, c, DFSelected)
        End If
    End Sub

    ''' <summary>
    ''' Paints the entry starting at row r for type id: head cell white, continuation cells light
    ''' grey, which SetCell then treats as unclickable. dgvConf is indexed (column, row). Several
    ''' multi-row input types return the last input row painted, otherwise r is returned; example
    ''' &amp;HE8 at row 10 paints rows 10 to 13 and returns 13. No array data is written.
    ''' </summary>
    Public Function SetCellBackground(ByVal r As Integer, ByVal c As Integer, ByVal id As Byte) As Integer
        Dim addr As Integer = r + 1

        If c = 0 Then
            Select Case id
                ' One-slot input types; only row r is touched, so rows of an earlier wider entry
                ' keep their colour.
                Case 0, &H10, &H15, &H18, &H28, &H30, &H41, &H71, &H79, &H83, &HA1, &HA3, &HB5, &HF8
                    dgvConf(0, r + 0).Style.BackColor = Color.White

                ' SetCell uses decimal codes, so type 25 arrives here as &H19.
                Case &H19, &H81, &H88, &H91
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    Return r + 1

                Case &HE8
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 3).Style.BackColor = Color.LightGray
                    Return r + 3

                ' Input rows r to r+2 and output rows r to r+3 are greyed, including the output
                ' head; with no Return here, the function ends at Return r.
                Case &H59
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 0).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 3).Style.BackColor = Color.LightGray

                Case &H55, &HA5, &HBF
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 3).Style.BackColor = Color.LightGray
                    Return r + 3

                ' Input head white and the same-row output grey, so the output column cannot be
                ' edited on its own.
                Case &HA, &H44, &H4A, &H75, &H7F, &H82, &HD9
                    dgvConf(0, r).Style.BackColor = Color.White
                    dgvConf(1, r).Style.BackColor = Color.LightGray

                Case &H1A, &H5A
                    ' Both cells grey, so SetCell ignores later clicks on this row in either
                    ' column.
                    dgvConf(0, r).Style.BackColor = Color.LightGray
                    dgvConf(1, r).Style.BackColor = Color.LightGray

                Case &H45, &H85, &H95
                    ' Mirrors SetCell's alignment rule; on other rows nothing is painted and r is
                    ' returned.
                    If (addr - 1) Mod 4 = 0 Then
                        dgvConf(0, r + 0).Style.BackColor = Color.White
                        dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                        dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                        dgvConf(0, r + 3).Style.BackColor = Color.LightGray
                        dgvConf(1, r + 0).Style.BackColor = Color.LightGray
                        dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                        dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                        dgvConf(1, r + 3).Style.BackColor = Color.LightGray
                        Return r + 3
                    End If

                ' Input spans two rows and output five, matching SetCell's writes; the return
                ' covers only the input rows.
                Case &H9F
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 0).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 3).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 4).Style.BackColor = Color.LightGray
                    Return r + 1

                Case &H2A, &HC5
                    ' Like &H9F, but the input head is grey too.
                    dgvConf(0, r + 0).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 0).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 3).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 4).Style.BackColor = Color.LightGray
                    Return r + 1
                Case &H13, &H23, &H33, &H43, &H63, &HF3
                    ' One-slot codes from SetCell's unchecked input group.
                    dgvConf(0, r + 0).Style.BackColor = Color.White

                Case &HE3
                    ' Input column only; the four output slots SetCell filled for &HE3 are not
                    ' painted here.
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 3).Style.BackColor = Color.LightGray
                    Return r + 3

                Case &HB9
                    dgvConf(0, r + 0).Style.BackColor = Color.White
                    dgvConf(0, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 3).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 4).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 5).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 6).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 7).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 8).Style.BackColor = Color.LightGray
                    dgvConf(0, r + 9).Style.BackColor = Color.LightGray
                    Return r + 9
            End Select
        Else
            Select Case id
                ' One-slot output codes, including 0 after an output slot is cleared.
                Case 0, &H42, &H22, &H52, &H63, &H13, &H23, &H33, &H43, &HF3, &H93, &H24, &H34, &HA3, &H79, &H83, &H20, &H40
                    dgvConf(1, r + 0).Style.BackColor = Color.White
                    Return r

                Case &HE3
                    dgvConf(1, r + 0).Style.BackColor = Color.White
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 3).Style.BackColor = Color.LightGray
                    Return r + 3

                Case &HBF
                    ' Three output rows, matching SetCell's &HBF output case.
                    dgvConf(1, r + 0).Style.BackColor = Color.White
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    dgvConf(1, r + 2).Style.BackColor = Color.LightGray
                    Return r + 2

                Case &HE8
                    dgvConf(1, r + 0).Style.BackColor = Color.White
                    dgvConf(1, r + 1).Style.BackColor = Color.LightGray
                    Return r + 1

                Case &HB9
                    ' The output head turns grey, so once set it is no longer changed by clicking;
                    ' r comes back through the final Return.
                    dgvConf(1, r + 0).Style.BackColor = Color.LightGray
            End Select
        End If
        ' Reached by unlisted types, &H59, unaligned &H45, &H85 or &H95, and the cases that do not
        ' return themselves.
        Return r
    End Function

    Private Sub lblDFXXX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDFNONE.Click, lblDFDT.Click, _
    lblDFIGlass.Click, lblDFTAN.Click, lblDFTAE.Click, lblARCS.Click, lblBRIDGE88.Click, lblDFCC2.Click, lblDFCK3.Click, _
    lblDFCP.Click, lblDFDALI.Click, lblDFIR.Click, lblDFTPI.Click, lblDFLUX.Click, lblDFGSM3.Click, lblDFGSM.Click, lblDFMETEO.Click, _
    lblDFTZ.Click, lblDFDV.Click, lblDFDI.Click, lblDFDI2.Click, lblDFDM.Click, lblDFDIM.Click, lblDFDMX.Click, lblDFAOUT16.Click, lblDFDOUT16.Click, _
    lblDF2R.Click, lblDFTR.Click, lblDFAIN16.Click, lblDFDIN16.Click, lblDFANA.Click, lblDFTP.Click, lblDFLS.Click, lblDFART.Click, lblDFCT.Click, _
    lblDF4I.Click, lblDF4IV.Click, lblDF4IL.Click, lblDFAI.Click, lblDF8I.Click, lblDF8IL.Click, lblDF4DV.Click, lblDF4R.Click, lblDF4RP.Click, lblDF4RPI.Click, lblDF8IT.Click, lblDF8ITT.Click, lblDF8RIT.Click, lblDF8RITS.Click, lblDF8RITT.Click, lblDF4RI.Click, lblDF4RIS.Click, _
    lblDFRHT.Click

        ' Greys every label in grpType before marking the clicked one black, so only the chosen
        ' type stands out.
        For Each ctrl As Control In grpType.Controls
            If TypeOf ctrl Is Label Then ctrl.ForeColor = Color.Silver
        Next
        DirectCast(sender, Label).ForeColor = Color.Black
        ' Tag holds the type code; SetCell reads DFSelected on every later cell click until
        ' another label is chosen.
        DFSelected = DirectCast(sender, Label).Tag
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddressW.Enter, txtAddressKw.Enter, txtAddress.Enter, txtPoint.Enter
        Dim txt As TextBox = DirectCast(sender, TextBox)

        txt.SelectAll()
        ' The click that gives focus would place the caret and drop this selection, so the flag
        ' lets the next MouseDown select everything again.
        TextSelect = True
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddressW.KeyPress, txtAddressKw.KeyPress, txtAddress.KeyPress, txtPoint.KeyPress
        ' Characters for which InputDigit returns False are dropped by marking the key handled.
        If InputDigit(Asc(e.KeyChar)) = False Then e.Handled = True
    End Sub

    Private Sub txtAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.LostFocus, txtAddressKw.LostFocus, txtAddressW.LostFocus
        Dim txt As TextBox = DirectCast(sender, TextBox)

        ' Val returns 0 for empty or non-numeric text, so such text becomes "1"; "300" becomes
        ' "255". Val reads only leading digits, so "12a" gives 12 and the text is left as typed.
        If Val(txt.Text) < 1 Then txt.Text = "1"
        If Val(txt.Text) > 255 Then txt.Text = "255"
    End Sub

    Private Sub txtPoint_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPoint.LostFocus
        Dim txt As TextBox = DirectCast(sender, TextBox)

        ' Same clamp for the point value, range 1 to 16.
        If Val(txt.Text) < 1 Then txt.Text = "1"
        If Val(txt.Text) > 16 Then txt.Text = "16"
    End Sub

    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseDown, txtPoint.MouseDown, txtAddressKw.MouseDown, txtAddressW.MouseDown
        Dim txt As TextBox = DirectCast(sender, TextBox)

        ' Only the first MouseDown after Enter reselects; clearing the flag lets later clicks
        ' place the caret normally.
        If TextSelect Then txt.SelectAll()
        TextSelect = False
    End Sub

#End Region

End Class

' Holds the button, text-box and check-box event handlers of the animation configuration dialog:
' they validate the settings the user entered, open the library, built-in control, auxiliary
' command and password dialogs, and keep paired controls in step. Settings are gathered into the
' shared NewAnimation value. The built-in and auxiliary command dialogs exchange data through
' BuiltInAnimation, which is loaded from NewAnimation before the dialog opens and copied back only
' when the dialog returns OK. OK runs every check in order, stops at the first failure after
' showing a message, and calls SetNewAnimation last, so it sees the range defaults and cleared map
' options written just before it. The form is hidden rather than closed, with DialogResult telling
' the caller which button was pressed.
Partial Public Class frmIconCfg
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Each check shows one message from LMsg and leaves the dialog open, so the first failing rule
    ''' is the only one reported; only when all pass and SetNewAnimation succeeds does the dialog
    ''' return OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' Controlla la validità dei dati introdotti
        If ProjectTarget = 1 Then
            ' With ProjectTarget 1, the built-in IDs listed here are refused outright, whatever
            ' else is set.
            If NewAnimation.BuiltInID = 9 Or NewAnimation.BuiltInID = 13 _
              Or NewAnimation.BuiltInID = 11 Or NewAnimation.BuiltInID = 10 _
              Or NewAnimation.BuiltInID = 17 Or NewAnimation.BuiltInID = 12 _
              Or NewAnimation.BuiltInID = 4 Or NewAnimation.BuiltInID = 8 Then
                MsgBox(LMsg(154), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        End If

        ' The OFF image is required whenever images are enabled; the ON image only for the module
        ' types listed in the next condition; the ALT image only in the cases checked below.
        If chkImage.Checked Then
            If pctOFF.Image Is Nothing Then
                MsgBox(LMsg(8), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            ElseIf pctON.Image Is Nothing AndAlso (ModuleType = 16 Or ModuleType = 48 Or ModuleType = 32 Or ModuleType = 64 Or ModuleType = 36 Or ModuleType = 52 Or ModuleType = 10 Or ModuleType = 243 Or ModuleType = 95 Or ModuleType = 175 Or ModuleType = 112 Or ModuleType = 128 Or ModuleType = 176) Then
                MsgBox(LMsg(8), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            ElseIf pctALT.Image Is Nothing Then
                ' And binds tighter than Or, so this fails for module type 36 whatever the point
                ' is, and for type 52 only when txtPoint evaluates to 1.
                If ModuleType = 36 Or ModuleType = 52 And CInt(Val(txtPoint.Text)) = 1 Then
                    MsgBox(LMsg(8), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                ElseIf ModuleType = 10 Then
                    ' For module type 10 the ALT image is needed when Command is 5 to 9, or when
                    ' Command is 15 and CommandAux is 5 to 9.
                    If NewAnimation.Command = 5 Or NewAnimation.Command = 6 Or NewAnimation.Command = 7 Or NewAnimation.Command = 8 Or NewAnimation.Command = 9 Then
                        MsgBox(LMsg(8), MsgBoxStyle.Critical, "BDGraph")
                        Exit Sub
                    ElseIf NewAnimation.Command = 15 AndAlso (NewAnimation.CommandAux = 5 Or NewAnimation.CommandAux = 6 Or NewAnimation.CommandAux = 7 Or NewAnimation.CommandAux = 8 Or NewAnimation.CommandAux = 9) Then
                        MsgBox(LMsg(8), MsgBoxStyle.Critical, "BDGraph")
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Same rules as the image checks above, applied to the OFF, ON and ALT texts; an empty
        ' string counts as missing.
        If chkText.Checked Then
            If txtOFF.Text = "" Then
                MsgBox(LMsg(9), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            ElseIf txtON.Text = "" AndAlso (ModuleType = 16 Or ModuleType = 48 Or ModuleType = 32 Or ModuleType = 64 Or ModuleType = 36 Or ModuleType = 10 Or ModuleType = 52 Or ModuleType = 243 Or ModuleType = 95 Or ModuleType = 175 Or ModuleType = 112 Or ModuleType = 128 Or ModuleType = 176) Then
                MsgBox(LMsg(9), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            ElseIf txtALT.Text = "" Then
                If ModuleType = 36 Or ModuleType = 52 And CInt(Val(txtPoint.Text)) = 1 Then
                    MsgBox(LMsg(9), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                ElseIf ModuleType = 10 Then
                    If NewAnimation.Command = 5 Or NewAnimation.Command = 6 Or NewAnimation.Command = 7 Or NewAnimation.Command = 8 Or NewAnimation.Command = 9 Then
                        MsgBox(LMsg(9), MsgBoxStyle.Critical, "BDGraph")
                        Exit Sub
                    ElseIf NewAnimation.Command = 15 AndAlso (NewAnimation.CommandAux = 5 Or NewAnimation.CommandAux = 6 Or NewAnimation.CommandAux = 7 Or NewAnimation.CommandAux = 8 Or NewAnimation.CommandAux = 9) Then
                        MsgBox(LMsg(9), MsgBoxStyle.Critical, "BDGraph")
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' An animation needs at least one visual: an image, a text, or a built-in control
        ' (BuiltInID other than 0).
        If chkImage.Checked = False And chkText.Checked = False And NewAnimation.BuiltInID = 0 Then
            MsgBox(LMsg(7), MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If

        ' Built-in 13 disables the module groups when chosen, so it is the only case where no
        ' module option has to be selected.
        If NewAnimation.BuiltInID <> 13 Then
            If optDI.Checked = False And optDO.Checked = False And optAI.Checked = False And optAO.Checked = False And optDFTP.Checked = False And optDFTR.Checked = False And optDF8RIT.Checked = False And optDFDV.Checked = False And optDFCT.Checked = False And optClock.Checked = False And optDFCC.Checked = False And optVirtual.Checked = False And optRegister.Checked = False And optMemory.Checked = False And optOpenMap.Checked = False And optText.Checked = False And optScene.Checked = False And optNOP.Checked = False Then
                MsgBox(LMsg(27), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        End If

        'Controllo sul range
        If grpRange.Enabled = True And optDFCC.Checked = False Then
            ' IsNumeric is tested first so CSng is never reached with text it cannot convert,
            ' since OrElse stops at the first True; equal ends are rejected, e.g. zero 0 and full
            ' scale 0 give a range of width 0.
            If Not IsNumeric(txtZero.Text) OrElse Not IsNumeric(txtFullScale.Text) OrElse Not IsNumeric(txtFieldZero.Text) OrElse Not IsNumeric(txtFieldFullScale.Text) OrElse CSng(txtZero.Text) = CSng(txtFullScale.Text) OrElse CSng(txtFieldZero.Text) = CSng(txtFieldFullScale.Text) Then
                MsgBox(LMsg(26), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        Else
            ' When the range group is not in use, fixed values are written back so SetNewAnimation
            ' always reads parseable text.
            txtMask.Text = "FFFF"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "0"
            txtFieldFullScale.Text = "0"
        End If

        ' The map-related options only mean something with optOpenMap, so they are cleared here
        ' before SetNewAnimation reads them.
        If optOpenMap.Checked = False Then
            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False
            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False
        End If

        ' Carica i dati nella struttura NewAnimation
        If SetNewAnimation() = False Then Exit Sub

        ' Setting DialogResult before hiding lets the code that showed the dialog read OK or
        ' Cancel once it returns.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Cancel leaves NewAnimation as the handlers last set it; only the returned DialogResult tells
    ''' the caller to ignore it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()

    End Sub

    ''' <summary>
    ''' The library dialog leaves its choice in pctFromLibrary: the image, and the file name in
    ''' AccessibleName plus a value in AccessibleDescription that the picture box keeps for later.
    ''' </summary>
    Private Sub btnLibraryOFF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLibraryOFF.Click

        If frmLibrary.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pctOFF.Image = frmIconCfg.pctFromLibrary.Image
            lblFileOFF.Text = frmIconCfg.pctFromLibrary.AccessibleName
            pctOFF.AccessibleDescription = frmIconCfg.pctFromLibrary.AccessibleDescription
            pctOFF.AccessibleName = frmIconCfg.pctFromLibrary.AccessibleName
            chkImage.Checked = True
            ' A library image replaces any built-in control, so BuiltInID goes back to 0 and the
            ' built-in label is cleared.
            NewAnimation.BuiltInID = 0
            lblBuiltin.Text = ""
        End If

    End Sub

    Private Sub btnLibraryON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLibraryON.Click

        ' Same as the OFF handler but fills the ON picture box.
        If ShowDialogForm(frmLibrary, "") = Windows.Forms.DialogResult.OK Then
            pctON.Image = frmIconCfg.pctFromLibrary.Image
            lblFileON.Text = frmIconCfg.pctFromLibrary.AccessibleName
            pctON.AccessibleDescription = frmIconCfg.pctFromLibrary.AccessibleDescription
            pctON.AccessibleName = frmIconCfg.pctFromLibrary.AccessibleName
            chkImage.Checked = True
            NewAnimation.BuiltInID = 0
            lblBuiltin.Text = ""
        End If

    End Sub

    Private Sub btnLibraryALT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLibraryALT.Click

        ' Same as the OFF handler but fills the ALT picture box.
        If ShowDialogForm(frmLibrary, "") = Windows.Forms.DialogResult.OK Then
            pctALT.Image = frmIconCfg.pctFromLibrary.Image
            lblFileALT.Text = frmIconCfg.pctFromLibrary.AccessibleName
            pctALT.AccessibleDescription = frmIconCfg.pctFromLibrary.AccessibleDescription
            pctALT.AccessibleName = frmIconCfg.pctFromLibrary.AccessibleName
            chkImage.Checked = True
            NewAnimation.BuiltInID = 0
            lblBuiltin.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The three Remove handlers reset a picture box to the same state: no image, empty file label,
    ''' AccessibleDescription "0" and empty AccessibleName.
    ''' </summary>
    Private Sub btnRemoveOFF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveOFF.Click

        pctOFF.Image = Nothing
        lblFileOFF.Text = ""
        pctOFF.AccessibleDescription = "0"
        pctOFF.AccessibleName = ""

    End Sub

    Private Sub btnRemoveON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveON.Click

        pctON.Image = Nothing
        lblFileON.Text = ""
        pctON.AccessibleDescription = "0"
        pctON.AccessibleName = ""

    End Sub

    Private Sub btnRemoveALT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveALT.Click

        pctALT.Image = Nothing
        lblFileALT.Text = ""
        pctALT.AccessibleDescription = "0"
        pctALT.AccessibleName = ""

    End Sub

    ''' <summary>
    ''' The font and color chosen apply to all six text boxes, the three main ones and their
    ''' DefaultFont twins, so both views stay alike.
    ''' </summary>
    Private Sub btnTextAttributes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTextAttributes.Click

        dlgFont.Font = txtOFF.Font
        dlgFont.Color = txtOFF.ForeColor
        dlgFont.ShowColor = True

        If dlgFont.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

            txtOFF.Font = dlgFont.Font
            txtON.Font = dlgFont.Font
            txtALT.Font = dlgFont.Font
            txtOFF.ForeColor = dlgFont.Color
            txtON.ForeColor = dlgFont.Color
            txtALT.ForeColor = dlgFont.Color
            txtOFFDefaultFont.ForeColor = dlgFont.Color
            txtONDefaultFont.ForeColor = dlgFont.Color
            txtALTDefaultFont.ForeColor = dlgFont.Color

            ' Background goes black when at least two of R, G, B exceed &HBF (191); e.g. yellow
            ' (255, 255, 0) has R and G above it and gets black, while pure red (255, 0, 0) gets
            ' white.
            If dlgFont.Color.R > &HBF And dlgFont.Color.G > &HBF Or dlgFont.Color.R > &HBF And dlgFont.Color.B > &HBF Or dlgFont.Color.B > &HBF And dlgFont.Color.G > &HBF Then
                txtOFF.BackColor = Color.Black
                txtON.BackColor = Color.Black
                txtALT.BackColor = Color.Black
                txtOFFDefaultFont.BackColor = Color.Black
                txtONDefaultFont.BackColor = Color.Black
                txtALTDefaultFont.BackColor = Color.Black
            Else
                txtOFF.BackColor = Color.White
                txtON.BackColor = Color.White
                txtALT.BackColor = Color.White
                txtOFFDefaultFont.BackColor = Color.White
                txtONDefaultFont.BackColor = Color.White
                txtALTDefaultFont.BackColor = Color.White
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles btnBuiltIn; opens the built-in control dialog, which edits BuiltInAnimation, then
    ''' applies the chosen control's label, size and point settings.
    ''' </summary>
    Private Sub btnControls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuiltIn.Click

        Dim BuiltInChanged As Boolean = False

        Dim ucBuiltIn As frmBuiltIn = frmBuiltIn
        ' The built-in dialog reads and writes BuiltInAnimation, so it starts from the current
        ' settings.
        BuiltInAnimation = NewAnimation

        If ShowDialogForm(ucBuiltIn, "BDGraph") = Windows.Forms.DialogResult.OK Then
            ' EnableAllControls first undoes any disabling left by an earlier choice, such as case
            ' 13, before the selected case disables what it needs.
            If EditMode = False Or NewAnimation.BuiltInID <> 0 Or NewAnimation.BuiltInID <> BuiltInAnimation.BuiltInID Then
                EnableAllControls(Me)

                ' This must run before NewAnimation is overwritten on the next line, because
                ' afterwards both IDs are equal and BuiltInChanged would never become True.
                If BuiltInAnimation.BuiltInID <> NewAnimation.BuiltInID Then BuiltInChanged = True
                NewAnimation = BuiltInAnimation
                ' Each case sets the label text; most also fix txtPoint to "1" and disable it,
                ' while the color pickers leave it editable when optAO is checked.
                Select Case NewAnimation.BuiltInID
                    ' Exit Sub here also skips clearing chkImage, so a previously enabled image
                    ' stays on when no built-in is chosen.
                    Case 0
                        lblBuiltin.Text = ""
                        Exit Sub
                    Case 1
                        Dim ucVBar As ucVBarGraph = ucBuiltIn.ucVBar
                        lblBuiltin.Text = LMsg(70)
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                    Case 2
                        Dim ucHBar As ucHBarGraph = ucBuiltIn.ucHBar
                        lblBuiltin.Text = LMsg(71)
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                    Case 3, 6, 7, 16
                        Dim hSlider As ucHSlider = ucBuiltIn.ucHSlider
                        If EditMode = False Or BuiltInChanged = True Then
                            ' The image's right/bottom corner is set from the control's size, e.g.
                            ' ImageX0 100 and width 200 give ImageX1 300; in edit mode with the
                            ' same built-in the stored size is kept. CShort throws
                            ' OverflowException if a sum passes 32767.
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + CShort(hSlider.Width + 0)
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + CShort(hSlider.Height + 0)
                        End If
                        lblBuiltin.Text = LMsg(82)
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                    Case 10, 11, 12, 17
                        Dim vSlider As ucVSlider = ucBuiltIn.ucVSlider
                        If EditMode = False Or BuiltInChanged = True Then
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + CShort(vSlider.Width + 0)
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + CShort(vSlider.Height + 0)
                        End If
                        lblBuiltin.Text = LMsg(83)
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                    Case 4, 8
                        Dim ucLinearPicker As ucLinearColorPicker = ucBuiltIn.ucLinearPicker
                        If EditMode = False Or BuiltInChanged = True Then
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + CShort(ucLinearPicker.Width + 0)
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + CShort(ucLinearPicker.Height + 0)
                        End If
                        lblBuiltin.Text = LMsg(84)
                        ' Unlike the slider cases, txtPoint is only enabled here (for analog
                        ' output) and its text is left as it was.
                        If optAO.Checked Then txtPoint.Enabled = True
                    Case 5, 9
                        Dim ucCircularPicker As ucCircularColorPicker = ucBuiltIn.ucCircularPicker
                        If EditMode = False Or BuiltInChanged = True Then
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + CShort(ucCircularPicker.Width + 0)
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + CShort(ucCircularPicker.Height + 0)
                        End If
                        lblBuiltin.Text = LMsg(85)
                        If optAO.Checked Then txtPoint.Enabled = True
                    ' Built-in 13 takes no module, command, users, range or master settings, which
                    ' is why the OK check skips module selection for it.
                    Case 13
                        Dim ucFrame As ucWebFrame = ucBuiltIn.ucFrame
                        lblBuiltin.Text = LMsg(98)
                        SetModuleType(0)
                        grpCommand.Enabled = False
                        grpEnabledUsers.Enabled = False
                        grpRange.Enabled = False
                        grpGenericModules.Enabled = False
                        grpSpecificModules.Enabled = False
                        grpMaster.Enabled = False
                        grpMisc.Enabled = False
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                    Case Else
                        txtPoint.Enabled = False
                        txtPoint.Text = "1"
                End Select

                ' Any built-in other than 0 turns off the image option.
                chkImage.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same handoff as the built-in dialog: the auxiliary command dialog edits BuiltInAnimation,
    ''' and the result is taken only on OK.
    ''' </summary>
    Private Sub btnAuxCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAuxCommand.Click

        Dim AuxCommand As frmAuxCommand = frmAuxCommand
        BuiltInAnimation = NewAnimation

        If ShowDialogForm(AuxCommand, "BDGraph") = Windows.Forms.DialogResult.OK Then
            NewAnimation = BuiltInAnimation
        End If

    End Sub

    Private Sub btnPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPassword.Click

        ' The result of the password dialog is not read here.
        ShowDialogForm(frmPasswordCfg, "BDGraph")

    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click

        ' ProjectTarget 0 and 3 share one help page; every other target opens the second page.
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ShowHelp("AggiungiAnimazione.html")
        Else
            ShowHelp("AggiungiAnimazioneDFTouch2.html")
        End If

    End Sub

    ''' <summary>
    ''' Each main text box has a DefaultFont twin; every edit is copied to the twins and marks text
    ''' as in use.
    ''' </summary>
    Private Sub txtOnOffAlt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtALT.TextChanged, txtON.TextChanged, txtOFF.TextChanged

        chkText.Checked = True
        txtOFFDefaultFont.Text = txtOFF.Text
        txtONDefaultFont.Text = txtON.Text
        txtALTDefaultFont.Text = txtALT.Text

    End Sub

    Private Sub txtOnOffAlt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtALT.KeyPress, txtON.KeyPress, txtOFF.KeyPress

        ' Setting KeyChar to Chr(0) keeps double quotes out of the ON/OFF/ALT texts.
        If e.KeyChar = """" Then e.KeyChar = Chr(0)

    End Sub

    ''' <summary>
    ''' Reverse of txtOnOffAlt_TextChanged: edits in the DefaultFont boxes are copied into the main
    ''' boxes.
    ''' </summary>
    Private Sub txtSmall_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtALTDefaultFont.TextChanged, txtONDefaultFont.TextChanged, txtOFFDefaultFont.TextChanged

        chkText.Checked = True
        txtOFF.Text = txtOFFDefaultFont.Text
        txtON.Text = txtONDefaultFont.Text
        txtALT.Text = txtALTDefaultFont.Text

    End Sub

    Private Sub txtSmall_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtALTDefaultFont.KeyPress, txtONDefaultFont.KeyPress, txtOFFDefaultFont.KeyPress

        If e.KeyChar = """" Then e.KeyChar = Chr(0)

    End Sub

    ''' <summary>
    ''' Enter selects everything and raises TextSelect so the MouseDown that usually follows a
    ''' click-to-focus selects all again instead of only placing the caret.
    ''' </summary>
    Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtPoint.Enter, txtAddress.Enter, txtDescription.Enter, txtALT.Enter, txtON.Enter, txtOFF.Enter, txtValue.Enter, txtFullScale.Enter, txtZero.Enter, txtFieldFullScale.Enter, txtFieldZero.Enter, txtMask.Enter, txtDecimals.Enter, txtChannel.Enter, txtDigits.Enter, txtALTDefaultFont.Enter, txtONDefaultFont.Enter, txtOFFDefaultFont.Enter

        DirectCast(sender, TextBox).SelectAll()
        TextSelect = True

    End Sub

    ''' <summary>
    ''' When InputDigit returns True the key goes into the box; otherwise e.Handled discards it.
    ''' txtFieldFullScale is here, unsigned, while txtFieldZero has its own signed handler.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPoint.KeyPress, txtAddress.KeyPress, txtFieldFullScale.KeyPress, txtDecimals.KeyPress, txtChannel.KeyPress, txtDigits.KeyPress

        If InputDigit(Asc(e.KeyChar)) Then Exit Sub
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Only keys that InputHexDigit accepts reach the mask box.
    ''' </summary>
    Private Sub txtMask_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMask.KeyPress

        If InputHexDigit(Asc(e.KeyChar)) Then Exit Sub
        e.Handled = True

    End Sub

    ''' <summary>
    ''' The box itself is passed so InputSignedDigit can take its current text into account when
    ''' deciding on the key.
    ''' </summary>
    Private Sub txtFieldZero_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFieldZero.KeyPress

        Dim k As Integer = Asc(e.KeyChar)

        If InputSignedDigit(k, DirectCast(sender, TextBox)) Then Exit Sub
        e.Handled = True

    End Sub

    ''' <summary>
    ''' The value, zero and full-scale boxes take keys accepted by InputSignedDecimal, which also
    ''' receives the box.
    ''' </summary>
    Private Sub txtRange_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValue.KeyPress, txtFullScale.KeyPress, txtZero.KeyPress

        Dim k As Integer = Asc(e.KeyChar)

        If InputSignedDecimal(k, DirectCast(sender, TextBox)) Then Exit Sub
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Only the first MouseDown after Enter re-selects; clearing the flag lets later clicks place
    ''' the caret normally.
    ''' </summary>
    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtPoint.MouseDown, txtAddress.MouseDown, txtDescription.MouseDown, txtALT.MouseDown, txtON.MouseDown, txtOFF.MouseDown, txtValue.MouseDown, txtFullScale.MouseDown, txtZero.MouseDown, txtFieldFullScale.MouseDown, txtFieldZero.MouseDown, txtMask.MouseDown, txtDecimals.MouseDown, txtChannel.MouseDown, txtDigits.MouseDown, txtALTDefaultFont.MouseDown, txtONDefaultFont.MouseDown, txtOFFDefaultFont.MouseDown

        Dim txt As TextBox = DirectCast(sender, TextBox)
        If TextSelect Then txt.SelectAll()
        TextSelect = False

    End Sub

    ''' <summary>
    ''' The command options depend on the exact point text: for optDFDV and optDFTR, "1" and "2"
    ''' each enable a different set, and any other text (including "01") disables them all. Other
    ''' module types are not changed here.
    ''' </summary>
    Private Sub txtPoint_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPoint.TextChanged

        ' Point "1" enables increment, decrement and preset with txtValue; point "2" enables
        ' toggle, temporary, pulse, set and reset.
        If optDFDV.Checked Then
            If txtPoint.Text = "1" Then
                optToggle.Enabled = False
                optTemporary.Enabled = False
                optPulse.Enabled = False
                optSet.Enabled = False
                optReset.Enabled = False
                optIncrement.Enabled = True
                optDecrement.Enabled = True
                optPreset.Enabled = True
                optPresetDlg.Enabled = True
                optBitToggle.Enabled = False
                txtValue.Enabled = True
            ElseIf txtPoint.Text = "2" Then
                optToggle.Enabled = True
                optTemporary.Enabled = True
                optPulse.Enabled = True
                optSet.Enabled = True
                optReset.Enabled = True
                optIncrement.Enabled = False
                optDecrement.Enabled = False
                optPreset.Enabled = False
                optPresetDlg.Enabled = False
                optBitToggle.Enabled = False
                txtValue.Enabled = False
            Else
                optToggle.Enabled = False
                optTemporary.Enabled = False
                optPulse.Enabled = False
                optSet.Enabled = False
                optReset.Enabled = False
                optIncrement.Enabled = False
                optDecrement.Enabled = False
                optPreset.Enabled = False
                optPresetDlg.Enabled = False
                optBitToggle.Enabled = False
                txtValue.Enabled = False
            End If
        ElseIf optDFTR.Checked Then
            If txtPoint.Text = "1" Then
                optToggle.Enabled = False
                optTemporary.Enabled = False
                optPulse.Enabled = False
                optSet.Enabled = False
                optReset.Enabled = False
                optOpen.Enabled = True
                optClose.Enabled = True
                optStop.Enabled = True
                optManOpen.Enabled = True
                optManClose.Enabled = True
                optPreset.Enabled = True
                optPresetDlg.Enabled = True
                optBitToggle.Enabled = False
                txtValue.Enabled = True
            ElseIf txtPoint.Text = "2" Then
                optToggle.Enabled = True
                optTemporary.Enabled = True
                optPulse.Enabled = True
                optSet.Enabled = True
                optReset.Enabled = True
                optOpen.Enabled = False
                optClose.Enabled = False
                optStop.Enabled = False
                optManOpen.Enabled = False
                optManClose.Enabled = False
                optPreset.Enabled = False
                optPresetDlg.Enabled = False
                optBitToggle.Enabled = False
                txtValue.Enabled = False
            Else
                optToggle.Enabled = False
                optTemporary.Enabled = False
                optPulse.Enabled = False
                optSet.Enabled = False
                optReset.Enabled = False
                optOpen.Enabled = False
                optClose.Enabled = False
                optStop.Enabled = False
                optManOpen.Enabled = False
                optManClose.Enabled = False
                optPreset.Enabled = False
                optPresetDlg.Enabled = False
                optBitToggle.Enabled = False
                txtValue.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checked clears and locks the ON and ALT images; unchecked also resets address, channel and
    ''' point, disables the command, users and range groups and clears the module choice.
    ''' </summary>
    Private Sub chkExecute_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkExecute.CheckedChanged

        Dim ctl As Control
        Dim ctlChild As Control

        If chkExecute.Checked Then

            btnLibraryON.Enabled = False
            btnLibraryALT.Enabled = False
            ' The remove handlers do not use their arguments, so Nothing is passed to reuse their
            ' reset logic.
            btnRemoveON_Click(Nothing, Nothing)
            btnRemoveALT_Click(Nothing, Nothing)

        Else

            txtAddress.Text = "1"
            txtAddress.Enabled = False
            txtChannel.Text = "1"
            txtChannel.Enabled = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False

            ' The command type is reset only for a new animation; in edit mode the stored command
            ' is kept even though its group is disabled.
            If EditMode = False Then
                optNoComm.Checked = True
                CommandType = 0
            End If
            grpCommand.Enabled = False
            grpEnabledUsers.Enabled = False
            grpRange.Enabled = False

            pctON.Image = Nothing
            lblFileON.Text = ""
            btnLibraryON.Enabled = False
            btnRemoveON_Click(Nothing, Nothing)

            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            btnRemoveALT_Click(Nothing, Nothing)

            txtON.Enabled = False
            txtALT.Enabled = False

            ' Only radio buttons that sit directly inside a group box on the form are cleared;
            ' optOpenMap is skipped so the map option stays selected.
            For Each ctl In Me.Controls
                If TypeOf ctl Is GroupBox Then
                    For Each ctlChild In ctl.Controls
                        If TypeOf ctlChild Is RadioButton Then
                            If ctlChild.Name <> optOpenMap.Name Then
                                CType(ctlChild, RadioButton).Checked = False
                            End If
                        End If
                    Next
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' The two sets of text boxes sit on top of each other; this brings the chosen set to the
    ''' front, and the TextChanged handlers keep both showing the same text.
    ''' </summary>
    Private Sub chkWYSIWYG_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkWYSIWYG.CheckedChanged

        If chkWYSIWYG.Checked Then
            txtOFF.BringToFront()
            txtON.BringToFront()
            txtALT.BringToFront()
        Else
            txtOFFDefaultFont.BringToFront()
            txtONDefaultFont.BringToFront()
            txtALTDefaultFont.BringToFront()
        End If

    End Sub

#End Region

End Class

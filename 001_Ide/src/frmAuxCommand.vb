' Edits the auxiliary ("Aux") command settings held in BuiltInAnimation. Load copies the stored
' values into the controls. OK validates the text boxes, packs them back into those fields, sets
' Command to 15 and hides the form with DialogResult OK. Checking a module option runs its
' CheckedChanged handler, which re-enables every control through EnableAllControls and then
' disables and presets the ones that module does not use; txtPoint_TextChanged narrows the command
' options further for optDFDV and optDFTR. Option Strict Off is what lets numbers be tested
' directly in If statements and lets Val results be stored in Integer variables.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
''' <summary>
''' OK and Cancel hide the form instead of closing it, so after the modal call returns the caller
''' can still read DialogResult and the public fields from the same instance.
''' </summary>
Public Class frmAuxCommand
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------
    'AUXCMDDB.FRM
    'Purpose - Modal dialog box to change auxiliary command
    '----------------------------------------------------------

    '----------------------------------------------------------
    'Variables
    '----------------------------------------------------------
    Public CommandType As UShort
    ''' <summary>
    ''' Holds the Tag of the checked module option; SetModuleType and optDFXX_Click set it, and
    ''' SetAuxAnimation uses it to choose how txtAddress, txtChannel and txtPoint are packed.
    ''' CommandType, declared just above, gets the Tag of the last clicked command option and is
    ''' saved as CommandAux.
    ''' </summary>
    Public ModuleType As Byte
    '----------------------------------------------------------

    '----------------------------------------------------------
    'EnableAllControls() - Enable all controls
    '----------------------------------------------------------
    Private Sub EnableAllControls(ByRef o As Object)
        ' The callers enable everything here and then switch off what their module does not use;
        ' that order keeps each module's layout independent of whichever module was chosen before.
        Dim ctl As System.Windows.Forms.Control

        ' Recurses into every container, so nested group boxes and their children are also made
        ' visible and enabled.
        For Each ctl In CType(o, System.Windows.Forms.Control).Controls
            ctl.Visible = True
            ctl.Enabled = True

            ' Controls.Count is used as a Boolean; any nonzero count means the control has
            ' children to visit.
            If ctl.Controls.Count Then
                EnableAllControls(ctl)
            End If
        Next ctl

        ' These two lines run at the end of every recursive call, so after any module change the
        ' channel box reads 1 and cannot be edited. A different stored channel appears only
        ' because Load writes it after SetModuleType.
        txtChannel.Text = "1"
        txtChannel.Enabled = False
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'SetModuleType() - display respective option for module
    '----------------------------------------------------------
    Public Sub SetModuleType(ByVal ID As Byte)
        Dim ctl As System.Windows.Forms.Control

        ModuleType = ID

        ' Clears every radio button in grpType and checks only the one whose Tag equals ID. Each
        ' change made from code raises that option's CheckedChanged handler, which applies its
        ' enable rules and defaults. If no Tag matches, nothing in grpType stays checked, but
        ' ModuleType still holds ID.
        For Each ctl In grpType.Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                CType(ctl, System.Windows.Forms.RadioButton).Checked = False
                If CByte(ctl.Tag) = ID Then CType(ctl, System.Windows.Forms.RadioButton).Checked = True
            End If
        Next ctl
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'SetCommandType() - display respective option for command
    '----------------------------------------------------------
    Public Sub SetCommandType(ByVal Cmd As UShort)
        Dim ctl As System.Windows.Forms.Control
        Dim found As Boolean

        found = False

        For Each ctl In grpCommand.Controls
            If TypeOf ctl Is System.Windows.Forms.RadioButton Then
                CType(ctl, System.Windows.Forms.RadioButton).Checked = False
                ' Compares only the low byte of Cmd, so a command of &H0105 selects the option
                ' tagged 5.
                If CByte(ctl.Tag) = (Cmd And 255) Then
                    found = True
                    CType(ctl, System.Windows.Forms.RadioButton).Checked = True
                End If
            End If
        Next ctl

        ' Fallback for when no Tag matched. Setting Checked from code does not raise Click, so
        ' CommandType is not changed here. SetAuxAnimation saves CommandType, not the checked
        ' option, so a command shown by this method is saved only if CommandType already holds it.
        If Not found Then optNoComm.Checked = True
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'SetAuxAnimation() - Update ALTERNATIVE command
    '----------------------------------------------------------
    Private Function SetAuxAnimation() As Boolean
        ' Validates the text boxes and writes them into the Aux fields of BuiltInAnimation. At the
        ' first bad value it shows a message and returns False; fields already written keep their
        ' new values, and btnOK_Click leaves the form open.
        Dim Register As Integer
        Dim channel As Integer
        Dim point As Integer

        'Save Mode Type
        BuiltInAnimation.ModuleIDAux = ModuleType

        ' Module 112 packs one register number, 1..2032, into an address and a point, 16 points
        ' per address, both counted from 1.
        If ModuleType = 112 Then
            'Save VIRTUAL register
            Register = Val(txtAddress.Text)

            ' Val reads the leading number of the text and returns 0 when there is none, so empty
            ' or non-numeric input fails this range check.
            If Register < 1 Or Register > 2032 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            ' Example: register 17 gives address 16\16+1 = 2 and point 16 Mod 16+1 = 1; register
            ' 2032 gives 127 and 16. Load rebuilds 16*(2-1)+1 = 17.
            BuiltInAnimation.ModuleAddAux = CType((Register - 1) \ 16 + 1, Byte)
            BuiltInAnimation.ModuleChannelAux = 1
            BuiltInAnimation.ModulePointAux = CType((Register - 1) Mod 16 + 1, Byte)
        ElseIf ModuleType = 128 Then
            'Save Words registers
            Register = Val(txtAddress.Text)

            ' Zero is a valid register here, so empty or non-numeric text, which Val turns into 0,
            ' is accepted as register 0.
            If Register < 0 Or Register > 1023 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            ' Counts from 0: register 1023 gives address 63 and point 15, and Load gives back
            ' 16*63+15 = 1023.
            BuiltInAnimation.ModuleAddAux = CType(Register \ 16, Byte)
            BuiltInAnimation.ModuleChannelAux = 1
            BuiltInAnimation.ModulePointAux = CType(Register Mod 16, Byte)
        ElseIf ModuleType = 176 Then
            'Save generic WORDS registers
            Register = Val(txtAddress.Text)

            If Register < 0 Or Register > 65535 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            ' Splits the number into a high and a low byte: 300 gives address 1 and point 44, and
            ' 65535 gives 255 and 255.
            BuiltInAnimation.ModuleAddAux = CType(Register \ 256, Byte)
            BuiltInAnimation.ModuleChannelAux = 1
            BuiltInAnimation.ModulePointAux = CType(Register Mod 256, Byte)
        Else
            'Save module address
            Register = Val(txtAddress.Text)

            ' All other module IDs keep the address, channel and point as three separate values
            ' instead of one packed register.
            If Register < 1 Or Register > 255 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            BuiltInAnimation.ModuleAddAux = CType(Register, Byte)

            'Save module channel
            channel = Val(txtChannel.Text)

            If channel < 1 Or channel > 4 Then
                MsgBox(LMsg(23), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            BuiltInAnimation.ModuleChannelAux = CType(channel, Byte)

            'Save module point
            point = Val(txtPoint.Text)

            If point < 1 Or point > 16 Then
                MsgBox(LMsg(24), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If

            BuiltInAnimation.ModulePointAux = CType(point, Byte)
        End If

        'Save response type
        BuiltInAnimation.CommandAux = CType(CommandType, UShort)

        ' These five values are written even when the module's handler has disabled grpRange, so
        ' such a module still saves whatever the boxes hold, for example values that Load
        ' restored.
        BuiltInAnimation.ValueAux = CType(CPoint((txtValue.Text)), Single)
        BuiltInAnimation.ZeroValueAux = CType(CPoint((txtZero.Text)), Single)
        BuiltInAnimation.FieldZeroValueAux = CType(CPoint((txtFieldZero.Text)), Single)
        BuiltInAnimation.FullScaleValueAux = CType(CPoint((txtFullScale.Text)), Single)
        BuiltInAnimation.FieldFullScaleValueAux = CType(CPoint((txtFieldFullScale.Text)), Single)

        ' The mask text is read as hex through the &H prefix; "7F" gives 127. Empty text, a
        ' value above FFFF, or decimals empty or over 255 show the error and return False.
        Try
            BuiltInAnimation.MaskAux = CType("&H" & txtMask.Text, UShort)
            BuiltInAnimation.DecimalsAux = CType(txtDecimals.Text, Byte)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "JaldaTro") : Return False
        End Try

        If (BuiltInAnimation.Command = 16 AndAlso (BuiltInAnimation.ZeroValue <> 0 Or BuiltInAnimation.FieldZeroValue <> 0 Or BuiltInAnimation.FullScaleValue <> 1 Or BuiltInAnimation.FieldFullScaleValue <> 1 Or BuiltInAnimation.MaskAux = 0)) Then
            'Invalid Range
            MsgBox(LMsg(169), MsgBoxStyle.Critical, "JaldaTro")
            Return False
        End If

        'Save old address type
        If chkPopup.Checked Then
            ' Only bit &H40 of Flag follows the check box: Or sets it, And Not clears it, and the
            ' other bits are left as they were. Load reads the same bit back.
            BuiltInAnimation.Flag = BuiltInAnimation.Flag Or &H40S
        Else
            BuiltInAnimation.Flag = BuiltInAnimation.Flag And Not &H40S
        End If

        Return True
    End Function
    '----------------------------------------------------------

    '----------------------------------------------------------
    'btnOK_Click() - Confirm data
    '----------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The fields are cleared before validation, so when SetAuxAnimation stops at a bad value,
        ' the fields it had not reached stay 0 instead of holding the old setting. Because the
        ' form stays open, the user can correct the box and press OK again.
        BuiltInAnimation.ModuleIDAux = 0
        BuiltInAnimation.ModuleAddAux = 0
        BuiltInAnimation.ModuleChannelAux = 0
        BuiltInAnimation.ModulePointAux = 0
        BuiltInAnimation.CommandAux = 0
        BuiltInAnimation.ValueAux = 0
        BuiltInAnimation.ZeroValueAux = 0
        BuiltInAnimation.FullScaleValueAux = 0
        BuiltInAnimation.FieldZeroValueAux = 0
        BuiltInAnimation.FieldFullScaleValueAux = 0
        BuiltInAnimation.MaskAux = 0
        BuiltInAnimation.DecimalsAux = 0

        ' On failure DialogResult is left unset, so the form stays shown and the caller's modal
        ' call does not return yet.
        If Not SetAuxAnimation() Then Exit Sub

        'Options selected
        BuiltInAnimation.Command = 15

        'Confirm options
        Me.DialogResult = Windows.Forms.DialogResult.OK

        'Hide Screen
        Me.Hide()
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'btnCancel_Click() - Cancel function
    '----------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Abort options
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        'Hide Screen
        Me.Hide()
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'btnHelp_Click() - Help function
    '----------------------------------------------------------
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' ProjectTarget picks the help page: values 0 and 3 share one page, and every other value
        ' gets the second page.
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ShowHelp("ComandoAlternativo.html")
        Else
            ShowHelp("ComandoAlternativoDFTouch2.html")
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txt_Enter() - Select text
    '----------------------------------------------------------
    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.Enter, txtMask.Enter, txtFullScale.Enter, txtFieldZero.Enter, txtPoint.Enter, txtFieldFullScale.Enter, txtDecimals.Enter, txtChannel.Enter, txtAddress.Enter, txtZero.Enter
        Dim txt As Windows.Forms.TextBox

        ' Selects the whole text on entry so that typing replaces it. TextSelect is raised so that
        ' txt_MouseDown selects the text again when the entry came from a click.
        txt = CType(sender, System.Windows.Forms.TextBox)
        txt.SelectAll()

        TextSelect = True
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txt_KeyPress() - Accept integer numbers only
    '----------------------------------------------------------
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFieldFullScale.KeyPress, txtDecimals.KeyPress, txtChannel.KeyPress, txtAddress.KeyPress, txtPoint.KeyPress
        ' Setting Handled to True discards a key that InputDigit rejects, so it never reaches the
        ' box. txtFieldFullScale uses this integer-only filter, while txtFieldZero has a signed
        ' filter and the other range boxes a signed decimal filter.
        If InputDigit(Asc(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txt_KeyPress() - Accept HEX only
    '----------------------------------------------------------
    Private Sub txtMask_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMask.KeyPress
        ' Only keys accepted by InputHexDigit reach txtMask; SetAuxAnimation later reads this text
        ' with an &H prefix.
        If InputHexDigit(Asc(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txt_KeyPress() - Keeps string a legal number
    '----------------------------------------------------------
    Private Sub txtFieldZero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFieldZero.KeyPress
        ' Unlike InputDigit, InputSignedDigit is passed the text box along with the key code.
        If InputSignedDigit(Asc(e.KeyChar), CType(sender, System.Windows.Forms.TextBox)) = False Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txtRange_KeyPress() - Accept real numbers only
    '----------------------------------------------------------
    Private Sub txtRange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress, txtZero.KeyPress, txtFullScale.KeyPress
        ' Shared by txtValue, txtZero and txtFullScale; InputSignedDecimal is passed the box as
        ' well as the key code.
        If InputSignedDecimal(Asc(e.KeyChar), CType(sender, System.Windows.Forms.TextBox)) = False Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txt_MouseDown() - Select text
    '----------------------------------------------------------
    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtValue.MouseDown, txtZero.MouseDown, txtPoint.MouseDown, txtMask.MouseDown, txtFullScale.MouseDown, txtFieldZero.MouseDown, txtFieldFullScale.MouseDown, txtDecimals.MouseDown, txtChannel.MouseDown, txtAddress.MouseDown
        Dim txt As Windows.Forms.TextBox

        txt = CType(sender, System.Windows.Forms.TextBox)
        ' Works with txt_Enter: when a click gives the box focus, TextSelect is still set and the
        ' text is selected again here. Clearing the flag leaves later clicks in a box that already
        ' has focus alone.
        If TextSelect Then txt.SelectAll()

        TextSelect = False
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'txtPoint_TextChanged() - Setup AUXILIARY commands
    '----------------------------------------------------------
    Private Sub txtPoint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPoint.TextChanged
        ' For optDFDV and optDFTR the point text decides which commands apply. Point 1 enables
        ' Preset, PresetDlg and txtValue, plus Increment and Decrement here or Open, Close, Stop,
        ' ManOpen and ManClose under optDFTR. Point 2 enables Toggle, Temporary, Pulse, Set and
        ' Reset. Under any other module, editing the point changes nothing.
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
            ' BitToggle is disabled in every branch for these two modules, whatever point is
            ' typed.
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
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optCommand_Click() - Setup AUXILIARY command
    '----------------------------------------------------------
    Private Sub optCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles optToggle.Click, optTemporary.Click, optStop.Click, optSet.Click, optReset.Click, optPulse.Click, optPulse.Click, optPreset.Click, optPresetDlg.Click, optOpen.Click, optManOpen.Click, optManClose.Click, optIncrement.Click, optNoComm.Click, optDecrement.Click, optClose.Click, optBitToggle.Click
        'Save response type
        CommandType = CType(CType(sender, System.Windows.Forms.RadioButton).Tag, UShort)
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDFXX_Click() - Uncheck all options
    '----------------------------------------------------------
    Private Sub optDFXX_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optRegister.Click, optVirtual.Click, optDFTR.Click, optDFCT.Click, optDFDV.Click, optDFTP.Click, optAO.Click, optDO.Click, optScene.Click, optOpenMap.Click, optMemory.Click, optDF8RIT.Click
        ' RadioButtons clear each other only inside one container. So this walks every GroupBox
        ' placed directly on the form, except grpCommand, and clears every radio button whose Name
        ' differs from the sender's, which keeps one module option checked across groups.
        Dim ctl, ctl1 As System.Windows.Forms.Control

        'Uncheck all options
        For Each ctl In Me.Controls
            If TypeOf ctl Is System.Windows.Forms.GroupBox Then
                If ctl.Name <> "grpCommand" Then
                    For Each ctl1 In ctl.Controls
                        If TypeOf ctl1 Is System.Windows.Forms.RadioButton Then
                            If ctl1.Name <> CType(sender, System.Windows.Forms.RadioButton).Name Then CType(ctl1, System.Windows.Forms.RadioButton).Checked = False
                        End If
                    Next ctl1
                End If
            End If
        Next ctl

        ' The sender's Tag becomes ModuleType, the value SetAuxAnimation branches on.
        ModuleType = CType(CType(sender, System.Windows.Forms.RadioButton).Tag, Byte)
        CType(sender, System.Windows.Forms.RadioButton).Checked = True
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDO_CheckedChanged() - Enable all objects - DO
    '----------------------------------------------------------
    Private Sub optDO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDO.CheckedChanged
        ' This pattern is shared by the module handlers below. They act only when their option
        ' becomes checked, because CheckedChanged also fires when it is cleared; they enable
        ' everything and then switch off what does not apply. Here the range group and txtValue
        ' are disabled, and among the listed commands only Toggle, Temporary, Pulse, Set and Reset
        ' stay enabled.
        If (optDO.Checked = True) Then
            EnableAllControls(Me)
            grpRange.Enabled = False
            chkPopup.Enabled = False
            ' Unchecking as well as disabling keeps bit &H40 of Flag from being set on OK for this
            ' module.
            chkPopup.Checked = False
            optOpen.Enabled = False
            optClose.Enabled = False
            optStop.Enabled = False
            optManOpen.Enabled = False
            optManClose.Enabled = False
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False
            txtValue.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optAO_CheckedChanged() - Enable all objects - AO
    '----------------------------------------------------------
    Private Sub optAO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAO.CheckedChanged
        ' Presets a full 16-bit range: mask FFFF, both scales 0..65535, and the point fixed at 1.
        ' Among the listed commands, Increment, Decrement, Preset, PresetDlg and BitToggle stay
        ' enabled.
        If (optAO.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Enabled = False
            txtPoint.Text = "1"
            ' These presets replace whatever the boxes held each time the option is checked.
            ' During Load they are overwritten again with the stored values, because Load writes
            ' the boxes after SetModuleType.
            txtMask.Text = "FFFF"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "65535"
            txtFieldFullScale.Text = "65535"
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
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDFTP_CheckedChanged() - Enable all objects - TP
    '----------------------------------------------------------
    Private Sub optDFTP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFTP.CheckedChanged
        ' Mask 7F and scales 0..100. Unlike AO, txtPoint stays editable and is not preset, and
        ' Open, Close, Stop, ManOpen, ManClose, Preset, PresetDlg and BitToggle remain enabled.
        If optDFTP.Checked Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"
            optToggle.Enabled = False
            optTemporary.Enabled = False
            optPulse.Enabled = False
            optSet.Enabled = False
            optReset.Enabled = False
            optIncrement.Enabled = False
            optDecrement.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDFTR_CheckedChanged() - Enable all objects - TR
    '----------------------------------------------------------
    Private Sub optDFTR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFTR.CheckedChanged
        ' Uses the same presets as DFTP, but also sets txtPoint to 1. If the text was not already
        ' 1, this raises txtPoint_TextChanged while optDFTR is checked, so its point-1 rules run
        ' before the lines below.
        If optDFTR.Checked Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"
            optToggle.Enabled = False
            optTemporary.Enabled = False
            optPulse.Enabled = False
            optSet.Enabled = False
            optReset.Enabled = False
            optIncrement.Enabled = False
            optDecrement.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDF8RIT_CheckedChanged() - Enable all objects - DF8RIT
    '----------------------------------------------------------
    Private Sub optDF8RIT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDF8RIT.CheckedChanged
        ' Disables Increment, Decrement, both Preset options and txtValue, and keeps Toggle,
        ' Temporary, Pulse, Set, Reset, Open, Close, Stop, ManOpen, ManClose and BitToggle.
        ' txtPoint keeps whatever it holds.
        If optDF8RIT.Checked Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            txtValue.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDFDV_CheckedChanged() - Enable all objects - DV
    '----------------------------------------------------------
    Private Sub optDFDV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFDV.CheckedChanged
        ' Mirrors DFTR but disables Open, Close, Stop, ManOpen and ManClose instead of Increment
        ' and Decrement. Setting txtPoint to 1 lets txtPoint_TextChanged apply its DFDV point-1
        ' rules when the text actually changes.
        If (optDFDV.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"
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
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optDFCT_CheckedChanged() - Enable all objects - CT
    '----------------------------------------------------------
    Private Sub optDFCT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFCT.CheckedChanged
        ' Disables the same controls as the DO handler: the range group, Popup, txtValue and every
        ' listed command except Toggle, Temporary, Pulse, Set and Reset.
        If (optDFCT.Checked = True) Then
            EnableAllControls(Me)
            grpRange.Enabled = False
            chkPopup.Enabled = False
            chkPopup.Checked = False
            optOpen.Enabled = False
            optClose.Enabled = False
            optStop.Enabled = False
            optManOpen.Enabled = False
            optManClose.Enabled = False
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False
            txtValue.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optVirtual_CheckedChanged() - Enable all objects - VIRTUAL
    '----------------------------------------------------------
    Private Sub optVirtual_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVirtual.CheckedChanged
        ' Same command set as DO and DFCT, but the point is also fixed at 1 and locked.
        If (optVirtual.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False
            grpRange.Enabled = False
            optOpen.Enabled = False
            optClose.Enabled = False
            optStop.Enabled = False
            optManOpen.Enabled = False
            optManClose.Enabled = False
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False
            txtValue.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optRegister_CheckedChanged() - Enable all objects - REGISTER
    '----------------------------------------------------------
    Private Sub optRegister_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegister.CheckedChanged
        ' Same commands as AO (Increment, Decrement, Preset, PresetDlg and BitToggle), with the
        ' point locked at 1 but without AO's mask and scale presets. optMemory_CheckedChanged
        ' below does exactly the same.
        If (optRegister.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False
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
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optMemory_CheckedChanged() - Enable all objects - WORDS
    '----------------------------------------------------------
    Private Sub optMemory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMemory.CheckedChanged
        If (optMemory.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False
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
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optOpenMap_CheckedChanged() - Enable all objects - MAP
    '----------------------------------------------------------
    Private Sub optOpenMap_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOpenMap.CheckedChanged
        ' Address and point are fixed at 1, with no command and no range. optNoComm is checked
        ' from code, which does not raise Click, so CommandType is cleared directly; otherwise the
        ' last clicked command would still be saved. Of the module handlers shown, only this one
        ' leaves chkPopup enabled.
        If optOpenMap.Checked = True Then
            EnableAllControls(Me)
            txtAddress.Text = "1"
            txtAddress.Enabled = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False
            optNoComm.Checked = True
            CommandType = 0
            grpCommand.Enabled = False
            grpRange.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'optScene_CheckedChanged() - Enable all objects - Scene
    '----------------------------------------------------------
    Private Sub optScene_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optScene.CheckedChanged
        ' Clears the command the same way as the map option, but the address stays editable and
        ' chkPopup is disabled and cleared.
        If (optScene.Checked = True) Then
            EnableAllControls(Me)
            chkPopup.Enabled = False
            chkPopup.Checked = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False
            optNoComm.Checked = True
            CommandType = 0
            grpCommand.Enabled = False
            grpRange.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------

    '----------------------------------------------------------
    'Form_Load() - Display current settings
    '----------------------------------------------------------
    Private Sub frmAuxCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SetModuleType must run first. Checking the module option runs its CheckedChanged
        ' handler, which writes defaults into the text boxes, and the stored values below are
        ' written afterwards so they replace them. In the reverse order the dialog would show the
        ' module defaults instead of the saved settings.
        SetModuleType(BuiltInAnimation.ModuleIDAux)
        SetCommandType(BuiltInAnimation.CommandAux)

        ' A zero address counts as unset and leaves txtAddress as it is. For the packed modules
        ' the register number is rebuilt as the inverse of SetAuxAnimation: under 176, address 1
        ' and point 44 show 300.
        If BuiltInAnimation.ModuleAddAux Then
            If BuiltInAnimation.ModuleIDAux = 112 Then
                txtAddress.Text = CStr(16 * (BuiltInAnimation.ModuleAddAux - 1) + BuiltInAnimation.ModulePointAux)
            ElseIf BuiltInAnimation.ModuleIDAux = 128 Then
                txtAddress.Text = CStr(16 * BuiltInAnimation.ModuleAddAux + BuiltInAnimation.ModulePointAux)
            ElseIf BuiltInAnimation.ModuleIDAux = 176 Then
                txtAddress.Text = CStr(256 * BuiltInAnimation.ModuleAddAux + BuiltInAnimation.ModulePointAux)
            Else
                txtAddress.Text = CStr(BuiltInAnimation.ModuleAddAux)
            End If
        End If

        ' A zero channel counts as unset; otherwise the stored channel replaces the 1 that
        ' EnableAllControls wrote.
        If BuiltInAnimation.ModuleChannelAux Then
            txtChannel.Text = CStr(BuiltInAnimation.ModuleChannelAux)
        End If

        ' Repeats the register rebuild because the packed modules can store address 0. Under 128,
        ' register 5 is saved as address 0 and point 5, so the block above is skipped and the
        ' number is shown only from here. For those modules the point box just gets 1.
        If BuiltInAnimation.ModulePointAux Then
            If BuiltInAnimation.ModuleIDAux = 112 Then
                txtAddress.Text = CStr(16 * (BuiltInAnimation.ModuleAddAux - 1) + BuiltInAnimation.ModulePointAux)
                txtPoint.Text = "1"
            ElseIf BuiltInAnimation.ModuleIDAux = 128 Then
                txtAddress.Text = CStr(16 * BuiltInAnimation.ModuleAddAux + BuiltInAnimation.ModulePointAux)
                txtPoint.Text = "1"
            ElseIf BuiltInAnimation.ModuleIDAux = 176 Then
                txtAddress.Text = CStr(256 * BuiltInAnimation.ModuleAddAux + BuiltInAnimation.ModulePointAux)
                txtPoint.Text = "1"
            Else
                txtPoint.Text = CStr(BuiltInAnimation.ModulePointAux)
            End If
        End If

        txtValue.Text = CStr(BuiltInAnimation.ValueAux)
        txtZero.Text = CStr(BuiltInAnimation.ZeroValueAux)
        txtFullScale.Text = CStr(BuiltInAnimation.FullScaleValueAux)
        txtFieldZero.Text = CStr(BuiltInAnimation.FieldZeroValueAux)
        txtFieldFullScale.Text = CStr(BuiltInAnimation.FieldFullScaleValueAux)

        txtDecimals.Text = CStr(BuiltInAnimation.DecimalsAux)

        ' Hex gives upper-case digits without a prefix (127 shows as 7F), the form SetAuxAnimation
        ' reads back with &H.
        txtMask.Text = VB.Hex(BuiltInAnimation.MaskAux)

        ' The masked Flag is used as a Boolean, and any nonzero result checks the box. This runs
        ' after the module handlers have cleared chkPopup, so a stored bit still shows even for a
        ' module whose handler disables the box.
        If BuiltInAnimation.Flag And &H40S Then
            chkPopup.Checked = True
        Else
            chkPopup.Checked = False
        End If
    End Sub
    '----------------------------------------------------------
End Class

' Sets up an icon animation's module type and command by turning radio-button choices into the
' form's enabled state and a few shared values. Load sets InitMode, calls every module
' CheckedChanged handler with Nothing, then clears InitMode. Each handler tests its own button, so
' only the checked type lays out the form, and InitMode lets most of them keep loaded values
' instead of writing defaults. A click on a module button unchecks module buttons in the other
' group boxes, stores the button's Tag as ModuleType or ModuleSubType, and checks the sender,
' which raises its layout handler. Command buttons store their Tag as CommandType.
Partial Class frmIconCfg
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters here: the handlers read InitMode and may set
    ''' NewAnimation.BuiltInID to 0 before the built-in check at the end.
    ''' </summary>
    Private Sub frmIconCfg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' chkWYSIWYG is shown only when the shared Testing flag is set.
        If Testing Then
            chkWYSIWYG.Visible = True
        Else
            chkWYSIWYG.Visible = False
        End If

        Call SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' Gives a fully enabled starting point before any handler disables the controls that do
        ' not apply.
        Call EnableAllControls(Me)

        ' While InitMode is True, handlers that guard their defaults with Not InitMode keep the
        ' point, address, mask and range text already on the form. DFTP, DFTR, DF8RIT and DFDV
        ' write their mask and range values without that guard.
        InitMode = True

        'Initializes all variables
        Call optDI_CheckedChanged(Nothing, Nothing)
        ' Passing Nothing works because no handler here reads sender or e. Each handler returns
        ' without effect unless its own button is checked, so the currently selected type decides
        ' the layout. optOpenMap also acts when unchecked, but only while the form is visible and
        ' chkExecute is clear.
        Call optAI_CheckedChanged(Nothing, Nothing)
        Call optDO_CheckedChanged(Nothing, Nothing)
        Call optAO_CheckedChanged(Nothing, Nothing)
        Call optDFTP_CheckedChanged(Nothing, Nothing)
        Call optDFTR_CheckedChanged(Nothing, Nothing)
        Call optDF8RIT_CheckedChanged(Nothing, Nothing)
        Call optDFDV_CheckedChanged(Nothing, Nothing)
        Call optDFCT_CheckedChanged(Nothing, Nothing)
        ' optDFCK_CheckedChanged is wired to optClock, so this call initialises the Clock type.
        Call optDFCK_CheckedChanged(Nothing, Nothing)
        Call optDFCC_CheckedChanged(Nothing, Nothing)
        Call optVirtual_CheckedChanged(Nothing, Nothing)
        Call optNOP_CheckedChanged(Nothing, Nothing)
        Call optRegister_CheckedChanged(Nothing, Nothing)
        Call optMemory_CheckedChanged(Nothing, Nothing)
        Call optOpenMap_CheckedChanged(Nothing, Nothing)
        Call optText_CheckedChanged(Nothing, Nothing)
        Call optScene_CheckedChanged(Nothing, Nothing)

        InitMode = False

        ' Built-in ID 13 locks the command, user, range, module and misc groups. This check runs
        ' after the handlers, so a Clock, DFCC, Text or Scene selection, or OpenMap outside
        ' execute mode, has already set BuiltInID to 0 and skips it.
        If NewAnimation.BuiltInID = 13 Then
            'Hide some Controls
            grpCommand.Enabled = False
            grpEnabledUsers.Enabled = False
            grpRange.Enabled = False

            grpGenericModules.Enabled = False
            grpSpecificModules.Enabled = False
            grpMaster.Enabled = False
            grpMisc.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' WinForms makes radio buttons exclusive only within one container. This handler treats the
    ''' module buttons in every group box except grpCommand and grpAccess as a single group, and
    ''' does the exclusion by hand.
    ''' </summary>
    Private Sub optDFXX_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optAO.Click, optDO.Click, optAI.Click, optDI.Click, optDFTP.Click, optDFCC.Click, _
    optClock.Click, optOpenMap.Click, optDFDV.Click, optDFCT.Click, optText.Click, optDFTR.Click, _
    optRegister.Click, optVirtual.Click, optScene.Click, optNOP.Click, optMemory.Click, optDF8RIT.Click

        'Reset all others Radiobuttons in this groupbox
        Dim mControl As Windows.Forms.Control
        Dim mRadioButt As Windows.Forms.Control
        ' Only direct children of the form and of each group box are visited, so a radio button
        ' nested deeper is not reset. VB's And evaluates both sides, so the sender cast runs for
        ' every radio button, and a sender that is not a RadioButton throws InvalidCastException.
        For Each mControl In Me.Controls
            If TypeOf mControl Is System.Windows.Forms.GroupBox _
            And mControl.Name <> "grpCommand" _
            And mControl.Name <> "grpAccess" Then
                For Each mRadioButt In mControl.Controls
                    If TypeOf mRadioButt Is System.Windows.Forms.RadioButton _
                    And mRadioButt.Name <> DirectCast(sender, System.Windows.Forms.RadioButton).Name Then
                        ' Unchecking raises that button's CheckedChanged. Each layout handler
                        ' ignores the uncheck, except optOpenMap's, which clears the execute,
                        ' close-map and popup checks while the form is visible and chkExecute is
                        ' clear.
                        DirectCast(mRadioButt, System.Windows.Forms.RadioButton).Checked = False
                    End If
                Next mRadioButt
            End If
        Next mControl

        ' In execute mode the module type stays OpenMap, and the clicked button's Tag becomes the
        ' subtype instead. Checking optOpenMap raises its handler, which does nothing because
        ' chkExecute is checked. The Tag must convert to a Byte from 0 to 255. For example, Tag
        ' "3" with chkExecute ticked gives ModuleSubType = 3 and leaves ModuleType unchanged.
        If chkExecute.Checked Then
            optOpenMap.Checked = True
            ModuleSubType = CByte(DirectCast(sender, System.Windows.Forms.RadioButton).Tag)
        Else
            ModuleType = CByte(DirectCast(sender, System.Windows.Forms.RadioButton).Tag)
        End If

        ' Checking the sender last makes it the selected button even after optOpenMap was checked
        ' above. If the sender was not already checked, this raises its CheckedChanged, which
        ' applies that type's control layout.
        DirectCast(sender, System.Windows.Forms.RadioButton).Checked = True

    End Sub

    Private Sub optCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optNoComm.Click, optToggle.Click, optTemporary.Click, _
    optPulse.Click, optSet.Click, optReset.Click, optOpen.Click, _
    optClose.Click, optStop.Click, optManOpen.Click, optManClose.Click, _
    optIncrement.Click, optDecrement.Click, optPreset.Click, _
    optPresetDlg.Click, optBitToggle.Click, optAuxCommand.Click
        ' The Tag goes through CUShort, so it must be 0 to 65535. Nothing is unchecked by hand
        ' here, and the module loop skips grpCommand. The layout handlers pair optNoComm with
        ' CommandType 0.
        CommandType = CUShort(DirectCast(sender, System.Windows.Forms.RadioButton).Tag)
    End Sub

    ''' <summary>
    ''' Digital-input layout. It clears and disables the execute, close-map and popup checks and
    ''' empties the alarm image. It disables the range group and every command button except
    ''' optNoComm and optAuxCommand.
    ''' </summary>
    Private Sub optDI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDI.CheckedChanged
        If optDI.Checked Then

            ' Every module handler starts here, so the result depends only on the chosen type and
            ' not on what the previously chosen type disabled.
            Call EnableAllControls(Me)

            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            'Off state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
                txtON.Enabled = False
            End If

            'Alarm state values
            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            ' btnRemoveALT_Click is called directly with Nothing arguments, so it must not depend
            ' on sender or e. It runs after the alarm picture and label have been cleared.
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Hide some Controls
            grpRange.Enabled = False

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
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False

            ' In edit mode the stored command is kept. Otherwise the animation starts with no
            ' command: optNoComm checked and CommandType 0.
            If Not EditMode Then
                optNoComm.Checked = True
                CommandType = 0
            End If

        End If

    End Sub
    ''' <summary>
    ''' Analog-input layout. It matches the digital input, except that the point is fixed at 1, the
    ''' built-in button is enabled and the range group stays enabled with 16-bit defaults.
    ''' </summary>
    Private Sub optAI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAI.CheckedChanged
        If optAI.Checked Then

            Call EnableAllControls(Me)

            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            ' The point is forced to "1" even during InitMode, unlike the DFTR, DFDV, Clock and
            ' similar handlers.
            txtPoint.Enabled = False
            txtPoint.Text = "1"

            'Off state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
            End If
            pctALT.Image = Nothing
            txtON.Enabled = False

            'Alarm state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = True

            ' When the user switches to this type, the range resets to the full 16-bit scale. Mask
            ' FFFF equals 65535, the same as both full-scale values, so the raw and field ranges
            ' start out identical from 0 to 65535.
            If Not InitMode Then
                txtMask.Text = "FFFF"
                txtZero.Text = "0"
                txtFieldZero.Text = "0"
                txtFullScale.Text = "65535"
                txtFieldFullScale.Text = "65535"
            End If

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
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False

            ' Same command rule as the digital input: in edit mode the stored command survives,
            ' otherwise it drops to no command.
            If Not EditMode Then
                optNoComm.Checked = True
                CommandType = 0
            End If

        End If

    End Sub
    ''' <summary>
    ''' Digital-output layout. The range group is disabled, and the toggle, temporary, pulse, set
    ''' and reset commands stay enabled while the other command buttons and txtValue are disabled.
    ''' </summary>
    Private Sub optDO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDO.CheckedChanged
        If optDO.Checked Then

            Call EnableAllControls(Me)

            ' Execute mode survives only if it was already on. With chkExecute checked, the ON
            ' bitmap is cleared and the three check boxes stay enabled. Otherwise all three are
            ' disabled and cleared.
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
                txtON.Enabled = False
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            'Alarm state values
            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Hide some Controls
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
    ''' <summary>
    ''' Analog-output layout. It is similar to the analog input, but it keeps the execute checks
    ''' when execute mode is already on and leaves more command buttons usable.
    ''' </summary>
    Private Sub optAO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAO.CheckedChanged
        If optAO.Checked Then

            Call EnableAllControls(Me)

            ' VB's Not binds after the comparison, so this reads "BuiltInID is none of 4, 5, 8 or
            ' 9". For those four IDs the point box stays editable and keeps its text. For any
            ' other ID, including 0, the point is fixed at 1.
            If Not NewAnimation.BuiltInID = 4 And Not NewAnimation.BuiltInID = 5 And Not NewAnimation.BuiltInID = 8 And Not NewAnimation.BuiltInID = 9 Then
                txtPoint.Enabled = False
                txtPoint.Text = "1"
            End If

            ' txtON ends up disabled in both branches, because it is disabled again just after
            ' this block.
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing
            txtON.Enabled = False

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = True

            ' Same 16-bit defaults as the analog input, applied only when the user switches type.
            If Not InitMode Then
                txtMask.Text = "FFFF"
                txtZero.Text = "0"
                txtFieldZero.Text = "0"
                txtFullScale.Text = "65535"
                txtFieldFullScale.Text = "65535"
            End If

            ' Unlike the analog input, the increment, decrement, preset, preset-dialog and
            ' bit-toggle commands stay enabled here.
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
    ''' <summary>
    ''' DFTP layout. It keeps the images and the built-in button as EnableAllControls left them and
    ''' writes a 0 to 100 range.
    ''' </summary>
    Private Sub optDFTP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFTP.CheckedChanged
        If optDFTP.Checked Then

            Call EnableAllControls(Me)

            'Bitmap file
            If Not chkExecute.Checked Then
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            ' These values are written even during InitMode. An animation loaded with this type
            ' therefore shows mask "7F", zero 0 and full scale 100, whatever those boxes held
            ' before.
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"

            ' Disables the switching and step commands. Open, close, stop, the manual commands,
            ' preset, preset dialog, bit toggle and aux stay enabled.
            optToggle.Enabled = False
            optTemporary.Enabled = False
            optPulse.Enabled = False
            optSet.Enabled = False
            optReset.Enabled = False

            optIncrement.Enabled = False
            optDecrement.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' DFTR layout. It is the same as DFTP, except that the point is reset to 1 when the user
    ''' switches type, and the point handler is re-run in edit mode.
    ''' </summary>
    Private Sub optDFTR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFTR.CheckedChanged
        If optDFTR.Checked Then

            Call EnableAllControls(Me)

            If Not InitMode Then txtPoint.Text = "1"

            If Not chkExecute.Checked Then
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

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

            ' In edit mode txtPoint_TextChanged is called by hand. No TextChanged event occurs if
            ' the point was not written, as during InitMode, or if it already read "1".
            If EditMode Then
                txtPoint_TextChanged(Nothing, Nothing)
            End If

        End If
    End Sub
    ''' <summary>
    ''' DF8RIT layout. It leaves the images and the built-in button alone and keeps the switching
    ''' and open/close-style commands. It disables the step, preset and aux commands and txtValue.
    ''' </summary>
    Private Sub optDF8RIT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDF8RIT.CheckedChanged
        If optDF8RIT.Checked Then

            Call EnableAllControls(Me)

            If Not chkExecute.Checked Then
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            ' Written unconditionally, as in DFTP, so the loaded mask and range are replaced on
            ' Load as well.
            txtMask.Text = "7F"
            txtZero.Text = "0"
            txtFieldZero.Text = "0"
            txtFullScale.Text = "100"
            txtFieldFullScale.Text = "100"

            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optAuxCommand.Enabled = False
            txtValue.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' DFDV layout. The point resets to 1 when the user switches type, and the alarm image is
    ''' cleared. The switching and open/close-style commands are disabled, while increment,
    ''' decrement, preset, preset dialog and bit toggle remain.
    ''' </summary>
    Private Sub optDFDV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFDV.CheckedChanged
        If optDFDV.Checked Then

            Call EnableAllControls(Me)

            ' During Load the stored point is kept, so the edit-mode call to the point handler
            ' below sees the loaded value.
            If Not InitMode Then txtPoint.Text = "1"

            'Off state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
                txtON.Enabled = False
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing

            'Alarm state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = True

            ' Same 0 to 100 defaults as DFTP, also applied during InitMode.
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

            If EditMode Then
                txtPoint_TextChanged(Nothing, Nothing)
            End If

        End If
    End Sub
    ''' <summary>
    ''' DFCT layout. It matches the digital output: the range is disabled, the switching commands
    ''' stay enabled, and the open, step, preset and bit-toggle commands and txtValue are disabled.
    ''' </summary>
    Private Sub optDFCT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFCT.CheckedChanged
        If optDFCT.Checked Then

            Call EnableAllControls(Me)

            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
                txtON.Enabled = False
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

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
    ''' <summary>
    ''' Clock layout, wired to optClock. The channel is fixed at 1, all three state images are
    ''' cleared, no built-in is allowed, and the command and range groups are disabled.
    ''' </summary>
    Private Sub optDFCK_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optClock.CheckedChanged
        If optClock.Checked Then

            Call EnableAllControls(Me)

            'Bitmap file
            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            txtChannel.Text = "1"
            txtChannel.Enabled = False
            If Not InitMode Then txtPoint.Text = "1"

            'OFF state values
            If Not chkExecute.Checked Then
                chkImage.Enabled = False
                chkImage.Checked = False
                pctOFF.Image = Nothing
                lblFileOFF.Text = ""
                btnLibraryOFF.Enabled = False
                Call btnRemoveOFF_Click(Nothing, Nothing)
            End If
            pctON.Image = Nothing
            lblFileON.Text = ""
            btnLibraryON.Enabled = False
            Call btnRemoveON_Click(Nothing, Nothing)
            txtON.Enabled = False

            pctALT.Image = Nothing

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = False
            lblBuiltin.Text = ""

            ' Clearing BuiltInID together with lblBuiltin stops a built-in chosen under another
            ' type from carrying over. During Load it also keeps the ID-13 lockdown from applying.
            NewAnimation.BuiltInID = 0

            If Not EditMode Then
                optNoComm.Checked = True
                CommandType = 0
            End If

            'Hide some Controls
            grpCommand.Enabled = False
            grpRange.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' DFCC layout. The command and enabled-users groups are disabled. Instead of disabling
    ''' grpRange, it disables the two zero boxes, the two full-scale boxes and the mask one by one.
    ''' </summary>
    Private Sub optDFCC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFCC.CheckedChanged
        If optDFCC.Checked Then

            Call EnableAllControls(Me)

            'Bitmap file
            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            If Not InitMode Then txtPoint.Text = "1"

            'Off state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
            End If
            pctALT.Image = Nothing
            txtON.Enabled = False

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = False
            lblBuiltin.Text = ""

            ' Same built-in reset as Clock, so a DFCC animation never keeps a built-in ID.
            NewAnimation.BuiltInID = 0

            If Not EditMode Then
                optNoComm.Checked = True
                CommandType = 0
            End If

            'Hide all others Controls
            grpCommand.Enabled = False
            grpEnabledUsers.Enabled = False

            txtZero.Enabled = False
            txtFullScale.Enabled = False
            txtFieldZero.Enabled = False
            txtFieldFullScale.Enabled = False
            txtMask.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' While chkExecute is checked, this whole handler does nothing. In that mode the click handler
    ''' checks optOpenMap only to carry the subtype, and the layout comes from the subtype button
    ''' instead.
    ''' </summary>
    Private Sub optOpenMap_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOpenMap.CheckedChanged
        If Not chkExecute.Checked Then
            If optOpenMap.Checked Then

                Call EnableAllControls(Me)

                ' A map-opening animation needs no device address, so address, channel and point
                ' are all fixed at 1 and locked.
                txtAddress.Text = "1"
                txtAddress.Enabled = False
                txtChannel.Text = "1"
                txtChannel.Enabled = False
                txtPoint.Text = "1"
                txtPoint.Enabled = False

                'OFF/ON state values
                pctON.Image = Nothing
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)

                pctALT.Image = Nothing
                lblFileALT.Text = ""
                btnLibraryALT.Enabled = False
                Call btnRemoveALT_Click(Nothing, Nothing)
                txtON.Enabled = False
                txtALT.Enabled = False

                'Built-in
                btnBuiltIn.Enabled = False
                lblBuiltin.Text = ""
                NewAnimation.BuiltInID = 0

                ' Unlike the digital input and Clock, this reset is not guarded by EditMode.
                ' Selecting OpenMap, including the call made during Load, always sets the command
                ' to none.
                CommandType = 0
                optNoComm.Checked = True

                'Hide some Controls
                grpCommand.Enabled = False
                grpRange.Enabled = False
            Else
                ' This branch runs when optOpenMap is unchecked, for example by the click
                ' handler's loop when another type is picked outside execute mode. It clears the
                ' three map-related checks, but only while the form is visible.
                If Me.Visible Then
                    chkCloseMap.Checked = False
                    chkExecute.Checked = False
                    chkPopup.Checked = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text layout. It clears all three state images and fixes address, channel and point at 1. It
    ''' removes any built-in and command and disables the command and range groups.
    ''' </summary>
    Private Sub optText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optText.CheckedChanged
        If optText.Checked Then

            Call EnableAllControls(Me)

            'Bitmap file
            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            txtAddress.Text = "1"
            txtAddress.Enabled = False
            txtChannel.Text = "1"
            txtChannel.Enabled = False
            txtPoint.Text = "1"
            txtPoint.Enabled = False

            pctOFF.Image = Nothing
            lblFileOFF.Text = ""
            btnLibraryOFF.Enabled = False
            Call btnRemoveOFF_Click(Nothing, Nothing)

            'OFF/ON state values
            pctON.Image = Nothing
            lblFileON.Text = ""
            btnLibraryON.Enabled = False
            Call btnRemoveON_Click(Nothing, Nothing)
            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtON.Enabled = False
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = False
            lblBuiltin.Text = ""
            NewAnimation.BuiltInID = 0

            ' No EditMode guard, so a text animation always ends up with no command, even when it
            ' is loaded for editing.
            optNoComm.Checked = True
            CommandType = 0

            'Hide some Controls
            grpCommand.Enabled = False
            grpRange.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Scene layout. The channel is fixed at 1 and the point is locked. The address stays editable
    ''' and is reset to 1 only when the user switches type.
    ''' </summary>
    Private Sub optScene_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optScene.CheckedChanged
        If optScene.Checked Then

            Call EnableAllControls(Me)

            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            txtChannel.Text = "1"
            txtChannel.Enabled = False

            If Not InitMode Then
                txtAddress.Text = "1"
                txtPoint.Text = "1"
            End If

            txtPoint.Enabled = False

            'OFF/ON state values
            pctON.Image = Nothing
            lblFileON.Text = ""
            btnLibraryON.Enabled = False
            Call btnRemoveON_Click(Nothing, Nothing)
            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtON.Enabled = False
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = False
            lblBuiltin.Text = ""
            NewAnimation.BuiltInID = 0

            ' The command reset is unguarded, as in OpenMap and Text, so a loaded scene also loses
            ' any stored command.
            optNoComm.Checked = True
            CommandType = 0

            'Hide some Controls
            grpCommand.Enabled = False
            grpRange.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' NOP layout. Address and point are locked, and reset to 1 only outside InitMode. The ON image
    ''' is kept while the alarm image is cleared, and among the command buttons only optNoComm and
    ''' optAuxCommand stay enabled.
    ''' </summary>
    Private Sub optNOP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNOP.CheckedChanged
        If optNOP.Checked Then

            Call EnableAllControls(Me)

            chkCloseMap.Enabled = False
            chkExecute.Enabled = False
            chkPopup.Enabled = False

            chkCloseMap.Checked = False
            chkExecute.Checked = False
            chkPopup.Checked = False

            txtChannel.Text = "1"
            txtChannel.Enabled = False

            If Not InitMode Then
                txtAddress.Text = "1"
                txtPoint.Text = "1"
            End If
            txtAddress.Enabled = False
            txtPoint.Enabled = False

            'Alarms state values
            pctALT.Image = Nothing
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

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
            optIncrement.Enabled = False
            optDecrement.Enabled = False
            optPreset.Enabled = False
            optPresetDlg.Enabled = False
            optBitToggle.Enabled = False

            ' Same command rule as the digital input: the stored command survives only in edit
            ' mode.
            If Not EditMode Then
                optNoComm.Checked = True
                CommandType = 0
            End If

            'Hide some Controls
            grpRange.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Virtual layout. It follows the digital output's execute and command rules, but fixes channel
    ''' and point. It leaves btnBuiltIn as EnableAllControls set it.
    ''' </summary>
    Private Sub optVirtual_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVirtual.CheckedChanged
        If optVirtual.Checked Then

            Call EnableAllControls(Me)

            txtChannel.Text = "1"
            txtChannel.Enabled = False
            ' During Load the stored point survives, although the box is locked right after either
            ' way.
            If Not InitMode Then txtPoint.Text = "1"
            txtPoint.Enabled = False

            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
                txtON.Enabled = False
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtALT.Enabled = False

            'Hide some Controls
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
    ''' <summary>
    ''' Register layout. Channel and point are fixed, the built-in button is enabled, and the ON
    ''' image is cleared only in execute mode. The step, preset and bit-toggle commands remain
    ''' available.
    ''' </summary>
    Private Sub optRegister_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegister.CheckedChanged
        If optRegister.Checked Then

            Call EnableAllControls(Me)

            txtChannel.Text = "1"
            txtChannel.Enabled = False
            If Not InitMode Then txtPoint.Text = "1"
            txtPoint.Enabled = False

            'OFF state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtON.Enabled = False
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = True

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
    ''' <summary>
    ''' Memory layout. Its steps are identical to the Register handler, so a change to one usually
    ''' belongs in both.
    ''' </summary>
    Private Sub optMemory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMemory.CheckedChanged
        If optMemory.Checked Then

            Call EnableAllControls(Me)

            txtChannel.Text = "1"
            txtChannel.Enabled = False
            If Not InitMode Then txtPoint.Text = "1"
            txtPoint.Enabled = False

            'OFF state values
            If chkExecute.Checked Then
                'Bitmap file
                lblFileON.Text = ""
                btnLibraryON.Enabled = False
                Call btnRemoveON_Click(Nothing, Nothing)
            Else
                'Bitmap file
                chkCloseMap.Enabled = False
                chkExecute.Enabled = False
                chkPopup.Enabled = False

                chkCloseMap.Checked = False
                chkExecute.Checked = False
                chkPopup.Checked = False
            End If

            pctALT.Image = Nothing

            'Alarms state values
            lblFileALT.Text = ""
            btnLibraryALT.Enabled = False
            Call btnRemoveALT_Click(Nothing, Nothing)
            txtON.Enabled = False
            txtALT.Enabled = False

            'Built-in
            btnBuiltIn.Enabled = True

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

End Class

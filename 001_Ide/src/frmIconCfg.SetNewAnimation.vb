' Validates the icon-configuration form's inputs and packs them into the shared NewAnimation
' record, and selects module and command radio buttons from stored IDs. SetNewAnimation checks the
' module address, channel and point against ranges that depend on the module type and the built-in
' kind. It then sets flag bits, icon and text data, scaling values and user permissions. It
' returns True only after every check passes; any failed check shows a message and returns False.
' SetModuleType, SetModuleSubType and SetCommandType go the other way, storing an ID and checking
' the radio button whose Tag matches it, so the form can be restored from a saved animation.
Imports VB = Microsoft.VisualBasic
Partial Public Class frmIconCfg
    Inherits System.Windows.Forms.Form
#Region "Form Code"

    'Set Animation
    Private Function SetNewAnimation() As Boolean
        Dim i As Integer
        Dim ModuleI As Integer
        Dim ModuleT As Byte

        ' Each array is re-created on every call, with 32 elements (0 to 31) and 112 for RFU, so
        ' no bytes from an earlier configuration remain. StringToByteArray later writes into these
        ' buffers.
        ReDim NewAnimation.TextFontName(0 To 31)
        ReDim NewAnimation.Description1(0 To 31)
        ReDim NewAnimation.Description2(0 To 31)
        ReDim NewAnimation.IconOffName(0 To 31)
        ReDim NewAnimation.IconOnName(0 To 31)
        ReDim NewAnimation.IconAltName(0 To 31)
        ReDim NewAnimation.IconOffText(0 To 31)
        ReDim NewAnimation.IconOnText(0 To 31)
        ReDim NewAnimation.IconAltText(0 To 31)
        ReDim NewAnimation.RFU(0 To 111)

        'Set Common Data
        NewAnimation.ModuleID = ModuleType
        ' With Execute checked and a module type of 96, the sub-type is validated and used for
        ' address decoding. Only the listed sub-types are accepted; any other shows message 54 and
        ' returns False. In all other cases the module type itself is used.
        If ModuleType = 96 And chkExecute.Checked Then 'Execute command
            ModuleT = ModuleSubType
            Select Case ModuleT
                Case 32, 64, 36, 52, 10, 243, 175, 112, &H80, 176
                Case Else
                    MsgBox(LMsg(54), MsgBoxStyle.Critical, "BDGraph") : Exit Function
            End Select
        Else
            ModuleT = ModuleType
        End If

        ' ModuleT selects how the typed address is decoded. The three flat-address types split one
        ' number into ModuleAdd and ModulePoint and force the channel to 1. All other types read
        ' the address, channel and point from three separate boxes.
        Select Case ModuleT
            Case 112
                ModuleI = Val(txtAddress.Text)

                If ModuleI < 1 Or ModuleI > 2032 Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function

                ' The address is one-based, with 16 points per module. For example, 35 gives
                ' ModuleAdd (34\16)+1 = 3 and ModulePoint (34 Mod 16)+1 = 3. The top value, 2032,
                ' gives module 127, point 16.
                NewAnimation.ModuleAdd = ((ModuleI - 1) \ 16) + 1
                NewAnimation.ModuleChannel = 1
                NewAnimation.ModulePoint = ((ModuleI - 1) Mod 16) + 1

            Case &H80
                ModuleI = Val(txtAddress.Text)

                If ModuleI < 0 Or ModuleI > 1023 Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function

                ' The address is zero-based, with 16 points per module. For example, 35 gives
                ' ModuleAdd 2 and ModulePoint 3, and 1023 gives 63 and 15.
                NewAnimation.ModuleAdd = ModuleI \ 16
                NewAnimation.ModuleChannel = 1
                NewAnimation.ModulePoint = ModuleI Mod 16

            Case 176
                ModuleI = Val(txtAddress.Text)

                If ModuleI < 0 Or ModuleI > &HFFFF Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function

                ' The address splits into a high byte and a low byte. For example, &H1234 (4660)
                ' gives ModuleAdd &H12 = 18 and ModulePoint &H34 = 52.
                NewAnimation.ModuleAdd = ModuleI \ &H100
                NewAnimation.ModuleChannel = 1
                NewAnimation.ModulePoint = ModuleI Mod &H100

            Case Else
                ModuleI = Val(txtAddress.Text)

                ' The address limit is 8 for type 15, 9 for type 95 and 255 for all other types.
                ' Val returns 0 for non-numeric text, so blank input fails these checks instead of
                ' throwing.
                If (ModuleT = 15) Then
                    If ModuleI < 1 Or ModuleI > 8 Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                ElseIf (ModuleT = 95) Then
                    If ModuleI < 1 Or ModuleI > 9 Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                Else
                    If ModuleI < 1 Or ModuleI > 255 Then MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                End If
                NewAnimation.ModuleAdd = ModuleI

                ModuleI = Val(txtChannel.Text)

                ' Type 95 allows up to 7 channels. All other types in this branch allow up to 4.
                If (ModuleT = 95) Then
                    If ModuleI < 1 Or ModuleI > 7 Then MsgBox(LMsg(23), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                Else
                    If ModuleI < 1 Or ModuleI > 4 Then MsgBox(LMsg(23), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                End If
                NewAnimation.ModuleChannel = ModuleI

                ModuleI = Val(txtPoint.Text)
                ' The point limit depends on the module type first and then on BuiltInID. The
                ' linear and circular picker kinds (4, 5, 8, 9) accept up to 62 points; otherwise
                ' the limit is 16.
                If (ModuleT = 15) Then
                    If ModuleI < 1 Or ModuleI > 7 Then MsgBox(LMsg(24), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                ElseIf (ModuleT = 95) Then
                    If ModuleI < 1 Or ModuleI > 8 Then MsgBox(LMsg(24), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                ElseIf (NewAnimation.BuiltInID = 4 Or NewAnimation.BuiltInID = 5 Or NewAnimation.BuiltInID = 8 Or NewAnimation.BuiltInID = 9) Then
                    If ModuleI < 1 Or ModuleI > 62 Then MsgBox(LMsg(24), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                Else
                    If ModuleI < 1 Or ModuleI > 16 Then MsgBox(LMsg(24), MsgBoxStyle.Critical, "BDGraph") : Exit Function
                End If
                NewAnimation.ModulePoint = ModuleI

        End Select

        ' The slider kinds (horizontal 3, 6, 7, 16 and vertical 10, 11, 12, 17) require module
        ' type &H40, &H80 or &HB0. Type &HF3 is also accepted, but only when the point is 1.
        If (NewAnimation.BuiltInID = 6 Or NewAnimation.BuiltInID = 3 Or NewAnimation.BuiltInID = 16 Or NewAnimation.BuiltInID = 7 Or _
            NewAnimation.BuiltInID = 11 Or NewAnimation.BuiltInID = 10 Or NewAnimation.BuiltInID = 17 Or NewAnimation.BuiltInID = 12) Then
            If ModuleT <> &H40 And ModuleT <> &H80 And ModuleT <> &HB0 And Not (ModuleT = &HF3 And NewAnimation.ModulePoint = 1) Then
                MsgBox(LMsg(54), MsgBoxStyle.Critical, "BDGraph") : Exit Function
            End If
        End If

        ' The picker kinds have the same module restriction as the sliders, without the &HF3
        ' exception.
        If (NewAnimation.BuiltInID = 5 Or NewAnimation.BuiltInID = 9 Or NewAnimation.BuiltInID = 4 Or NewAnimation.BuiltInID = 8) Then
            If ModuleT <> &H40 And ModuleT <> &H80 And ModuleT <> &HB0 Then MsgBox(LMsg(54), MsgBoxStyle.Critical, "BDGraph") : Exit Function
        End If

        'Set Command
        NewAnimation.Command = CommandType

        'Set Null Command for Open Map and Scene
        If (NewAnimation.BuiltInID = 0) Then
            ' Clearing BuiltInFlag here means that, when there is no built-in kind, the test below
            ' depends only on the command.
            NewAnimation.BuiltInFlag = 0
        End If

        ' The auxiliary command fields are zeroed unless the command is &HF or bit 1 of
        ' BuiltInFlag is set. This keeps old aux values from being saved with a command that does
        ' not use them.
        If (NewAnimation.Command <> &HF) And ((NewAnimation.BuiltInFlag And 2) = 0) Then
            NewAnimation.ModuleIDAux = 0
            NewAnimation.ModuleAddAux = 0
            NewAnimation.ModulePointAux = 0
            NewAnimation.ModuleChannelAux = 0
            NewAnimation.CommandAux = 0
            NewAnimation.ValueAux = 0
            NewAnimation.ZeroValueAux = 0
            NewAnimation.FieldZeroValueAux = 0
            NewAnimation.FullScaleValueAux = 0
            NewAnimation.FieldFullScaleValueAux = 0
            NewAnimation.MaskAux = 0
            NewAnimation.DecimalsAux = 0
        End If

        'Set Image Data
        NewAnimation.Flag = 0

        ' The picture boxes hold the icon pointer in AccessibleDescription and the icon name in
        ' AccessibleName. Both are copied into the record here.
        NewAnimation.IconOffPtr = pctOFF.AccessibleDescription
        NewAnimation.IconOnPtr = pctON.AccessibleDescription
        NewAnimation.IconAltPtr = pctALT.AccessibleDescription

        'Set Text Data
        NewAnimation.TextFontFlag = 0
        ' SetDescription stores the description text in the record. Case 13 below reads it back
        ' with GetDescription to give the frame its address.
        SetDescription(txtDescription.Text, NewAnimation)

        If chkImage.Checked Then
            ' Flag bits set in this method: bit 0 image, bit 1 text, bit 2 close map, bit 3
            ' execute, bit 4 blink image, bit 5 blink text and bit 6 popup. Bits 8 to 15 are
            ' restricted users, 16 to 20 are visibility and 24 to 28 are enablement.
            NewAnimation.Flag = NewAnimation.Flag Or &H1

            'Icon Set
            If optDI.Checked Then
                'Display Icon Set
            ElseIf optDO.Checked Or optAI.Checked Or optDO.Checked Or optAO.Checked Or optDFDV.Checked Or _
                   optDFCT.Checked Or optDFCC.Checked Or optNOP.Checked Then
                'Analog Icon Set
                btnRemoveALT_Click(Nothing, Nothing)
            ElseIf optVirtual.Checked Or optRegister.Checked Or optMemory.Checked Then
                'Extended Icon Set
                btnRemoveALT_Click(Nothing, Nothing)
            ElseIf optDFTP.Checked Or optDFTR.Checked Or optDF8RIT.Checked Then
                'String Icon Set
            Else
                'Built In Set
                If optClock.Checked Or optText.Checked Then
                    ' The remove handlers run before the icon names are copied below. Whatever
                    ' they change on the picture boxes is therefore what gets stored for that set.
                    btnRemoveON_Click(Nothing, Nothing)
                    btnRemoveOFF_Click(Nothing, Nothing)
                    btnRemoveALT_Click(Nothing, Nothing)
                ElseIf optOpenMap.Checked Or optScene.Checked Then
                    btnRemoveON_Click(Nothing, Nothing)
                    btnRemoveALT_Click(Nothing, Nothing)
                End If
            End If

            'Icon Names
            StringToByteArray(pctOFF.AccessibleName, NewAnimation.IconOffName)
            ' The icon names are written into the 32-element buffers allocated at the top of the
            ' method.
            StringToByteArray(pctON.AccessibleName, NewAnimation.IconOnName)
            StringToByteArray(pctALT.AccessibleName, NewAnimation.IconAltName)

            'Flags
            If chkBlinkImage.Checked Then NewAnimation.Flag = NewAnimation.Flag Or &H10

            'Set Image Position and Size
            If Not EditMode Then
                ' New animations start at the origin. In edit mode the existing position is kept
                ' and only the far corner is recomputed.
                NewAnimation.ImageX0 = 0
                NewAnimation.ImageY0 = 0
            End If
            ' The image bounds come from the OFF icon's size, so pctOFF must hold an image when
            ' the image option is checked.
            NewAnimation.ImageX1 = NewAnimation.ImageX0 + pctOFF.Image.Width
            NewAnimation.ImageY1 = NewAnimation.ImageY0 + pctOFF.Image.Height

            ' An image and a built-in control are exclusive. Choosing an image drops any built-in
            ' kind and clears its label.
            NewAnimation.BuiltInID = 0
            lblBuiltin.Text = ""
        Else
            'Cleanup Image Data
            Array.Clear(NewAnimation.IconOffName, 0, UBound(NewAnimation.IconOffName) - 1)
            Array.Clear(NewAnimation.IconOnName, 0, UBound(NewAnimation.IconOnName) - 1)
            Array.Clear(NewAnimation.IconAltName, 0, UBound(NewAnimation.IconAltName) - 1)

            ' Without an image, the bounds come from the built-in control that matches BuiltInID.
            ' When there is no built-in kind either, all four coordinates are zeroed.
            If NewAnimation.BuiltInID <> 0 Then

                'Set Image Position and Size
                If Not EditMode Then
                    NewAnimation.ImageX0 = 0
                    NewAnimation.ImageY0 = 0
                End If

                'Set Panel Size
                Select Case NewAnimation.BuiltInID
                    Case 1
                        With frmBuiltIn.ucVBar
                            i = .Width
                            ModuleI = .Height
                        End With
                        lblBuiltin.Text = LMsg(70)
                    Case 2
                        With frmBuiltIn.ucHBar
                        End With
                        lblBuiltin.Text = LMsg(71)
                    Case 3, 6, 7, 16
                        With frmBuiltIn.ucHSlider
                            ' ScaleFactor is set before Width and Height are read, so the stored
                            ' bounds reflect the scaled control. For example, kind 6 uses 0.5, 3
                            ' uses 1, 16 uses 1.5 and 7 uses 2.
                            If NewAnimation.BuiltInID = 6 Then
                                .ScaleFactor = 0.5
                            ElseIf NewAnimation.BuiltInID = 3 Then
                                .ScaleFactor = 1
                            ElseIf NewAnimation.BuiltInID = 16 Then
                                .ScaleFactor = 1.5
                            Else
                                .ScaleFactor = 2
                            End If
                            ' Only the horizontal slider is given the project target image before
                            ' it is measured.
                            .SetImage = ProjectTarget
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + .Width + 0
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + .Height + 0
                        End With
                        lblBuiltin.Text = LMsg(82)

                    Case 10, 11, 12, 17
                        With frmBuiltIn.ucVSlider
                            ' The vertical slider kinds map the same way: 11 uses 0.5, 10 uses 1,
                            ' 17 uses 1.5 and 12 uses 2.
                            If NewAnimation.BuiltInID = 11 Then
                                .ScaleFactor = 0.5
                            ElseIf NewAnimation.BuiltInID = 10 Then
                                .ScaleFactor = 1
                            ElseIf NewAnimation.BuiltInID = 17 Then
                                .ScaleFactor = 1.5
                            Else
                                .ScaleFactor = 2
                            End If
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + .Width + 0
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + .Height + 0
                        End With
                        lblBuiltin.Text = LMsg(83)

                    Case 4, 8
                        With frmBuiltIn.ucLinearPicker
                            ' For the pickers, kinds 4 and 5 are drawn at scale 1 and kinds 8 and
                            ' 9 at scale 2.
                            If NewAnimation.BuiltInID = 4 Then
                                .ScaleFactor = 1
                            Else
                                .ScaleFactor = 2
                            End If
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + .Width + 0
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + .Height + 0
                        End With
                        lblBuiltin.Text = LMsg(84)

                    Case 5, 9
                        With frmBuiltIn.ucCircularPicker
                            If NewAnimation.BuiltInID = 5 Then
                                .ScaleFactor = 1
                            Else
                                .ScaleFactor = 2
                            End If
                            NewAnimation.ImageX1 = NewAnimation.ImageX0 + .Width + 0
                            NewAnimation.ImageY1 = NewAnimation.ImageY0 + .Height + 0
                        End With
                        lblBuiltin.Text = LMsg(85)

                    Case 13
                        With frmBuiltIn.ucFrame
                            ' The frame control is given the description text stored at the start
                            ' of the text-data step.
                            .WebAddress = GetDescription(NewAnimation)
                        End With
                        lblBuiltin.Text = LMsg(98)

                End Select
            Else

                'Reset Position and Size
                NewAnimation.ImageX0 = 0
                NewAnimation.ImageY0 = 0
                NewAnimation.ImageX1 = 0
                NewAnimation.ImageY1 = 0
            End If
        End If

        If chkText.Checked Then
            'Icon Name
            StringToByteArray(txtOFF.Text, NewAnimation.IconOffText)

            ' Text display is marked with flag bit 1 and blinking text with bit 5.
            NewAnimation.Flag = NewAnimation.Flag Or &H2
            If chkBlinkText.Checked Then NewAnimation.Flag = NewAnimation.Flag Or &H20

            'Subtitles
            StringToByteArray(txtON.Text, NewAnimation.IconOnText)
            StringToByteArray(txtALT.Text, NewAnimation.IconAltText)

            'Text Position and Size
            If Not EditMode Then
                ' Text starts at the image's left edge. Its vertical start is shifted when an
                ' image or built-in control takes up space. The far corner stays 0 for new
                ' animations.
                NewAnimation.TextX0 = NewAnimation.ImageX0
                If chkImage.Checked Or NewAnimation.BuiltInID <> 0 Then
                    NewAnimation.TextY0 = NewAnimation.ImageY0 + NewAnimation.ImageY1
                Else
                    NewAnimation.TextY0 = NewAnimation.ImageY0
                End If
                NewAnimation.TextX1 = 0
                NewAnimation.TextY1 = 0
            End If
        Else
            ' When text is off, the three text buffers are cleared and the text box is reset.
            Array.Clear(NewAnimation.IconOffText, 0, UBound(NewAnimation.IconOffText) - 1)
            Array.Clear(NewAnimation.IconOnText, 0, UBound(NewAnimation.IconOnText) - 1)
            Array.Clear(NewAnimation.IconAltText, 0, UBound(NewAnimation.IconAltText) - 1)

            'Reset Position and Size
            NewAnimation.TextX0 = 0
            NewAnimation.TextY0 = 0
            NewAnimation.TextX1 = 0
            NewAnimation.TextY1 = 0
        End If

        'Close Map
        If chkCloseMap.Checked Then
            NewAnimation.Flag = NewAnimation.Flag Or &H4
        End If

        'Execute Commando or Macro
        If chkExecute.Checked Then
            ' For Execute, the sub-type is packed into the high byte of Command and the command
            ' into the low byte. For example, sub-type 112 with command 5 gives 112*256+5 = 28677.
            NewAnimation.Flag = NewAnimation.Flag Or &H8
            NewAnimation.Command = &H100 * (ModuleSubType) + CommandType
        End If

        'Popup
        If chkPopup.Checked Then
            NewAnimation.Flag = NewAnimation.Flag Or &H40
        ElseIf optAuxCommand.Checked Then
            ' Under the auxiliary command option, only the popup bit (&H40) is copied from
            ' BuiltInAnimation.
            NewAnimation.Flag = NewAnimation.Flag Or (BuiltInAnimation.Flag And &H40)
        End If

        'Set Text Format
        NewAnimation.TextColor = Val(txtOFF.ForeColor.ToArgb())
        StringToByteArray(txtOFF.Font.Name, NewAnimation.TextFontName)
        NewAnimation.TextFontSize = txtOFF.Font.Size
        ' TextFontFlag was reset to 0 earlier, so bit 0 (bold) and bit 1 (italic) reflect only the
        ' current font.
        If txtOFF.Font.Bold Then NewAnimation.TextFontFlag = NewAnimation.TextFontFlag Or 1
        If txtOFF.Font.Italic Then NewAnimation.TextFontFlag = NewAnimation.TextFontFlag Or 2

        'Set Value amd Format
        NewAnimation.ZeroValue = CPoint(txtZero.Text)
        NewAnimation.FieldZeroValue = CPoint(txtFieldZero.Text)
        NewAnimation.FullScaleValue = CPoint(txtFullScale.Text)
        NewAnimation.FieldFullScaleValue = CPoint(txtFieldFullScale.Text)

        NewAnimation.Value = CPoint(txtValue.Text)
        ' The mask is typed as hex digits without a prefix, so "FF" gives 255. Invalid hex or a
        ' value above FFFF is reported and the function returns False.
        Try
            NewAnimation.Mask = CUShort("&H" & txtMask.Text)
            ' CByte rejects non-numeric text or values above 255. The function then returns False.
            NewAnimation.Decimals = CByte(txtDecimals.Text)
            NewAnimation.Digits = CByte(txtDigits.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "BDGraph") : Exit Function
        End Try

        ' Command &H10 is accepted only with identity scaling (0 to 1 mapped to 0 to 1) and a
        ' nonzero mask. Because Execute may have added the sub-type in the high byte, the combined
        ' command is compared.
        If NewAnimation.Command = &H10 Then
            'limited use
            If NewAnimation.ZeroValue <> 0 Or NewAnimation.FieldZeroValue <> 0 Or _
               NewAnimation.FullScaleValue <> 1 Or NewAnimation.FieldFullScaleValue <> 1 Or _
               NewAnimation.Mask = 0 Then
                MsgBox(LMsg(169), MsgBoxStyle.Critical, "BDGraph") : Exit Function
            End If
        End If

        'Set Security
        If optRestricted.Checked Then
            ' Restricted-access users 1 to 8 occupy flag bits 8 to 15. These bits are set only
            ' when the restricted option is chosen.
            If chkUser1.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 8)
            If chkUser2.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 9)
            If chkUser3.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 10)
            If chkUser4.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 11)
            If chkUser5.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 12)
            If chkUser6.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 13)
            If chkUser7.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 14)
            If chkUser8.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 15)
        End If

        ' Visibility uses bit 16 for the first box and bits 17 to 20 for users 1 to 4. Enablement
        ' uses bit 24 and bits 25 to 28 in the same order. These are set regardless of the
        ' security option.
        If chkVisibleUsera.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 16)
        If chkVisibleUser1.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 17)
        If chkVisibleUser2.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 18)
        If chkVisibleUser3.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 19)
        If chkVisibleUser4.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 20)
        If chkEnabledUsera.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 24)
        If chkEnabledUser1.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 25)
        If chkEnabledUser2.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 26)
        If chkEnabledUser3.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 27)
        If chkEnabledUser4.Checked Then NewAnimation.Flag = NewAnimation.Flag Or (1 << 28)

        ' This is the only True result. Each early Exit Function returns the default False, and
        ' any fields already written stay in NewAnimation.
        Return True
    End Function

    ''' <summary>
    ''' Stores the sub-type and checks every radio button, in the four module groups, whose Tag
    ''' matches the ID. Other buttons are not cleared here. Every radio button's Tag must convert to
    ''' a Byte, or CByte throws.
    ''' </summary>
    Public Sub SetModuleSubType(ByVal ID As Byte)
        ModuleSubType = ID
        For Each ctl As Control In grpGenericModules.Controls
            If TypeOf ctl Is RadioButton Then
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpSpecificModules.Controls
            If TypeOf ctl Is RadioButton Then
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpMaster.Controls
            If TypeOf ctl Is RadioButton Then
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpMisc.Controls
            If TypeOf ctl Is RadioButton Then
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl
    End Sub

    ''' <summary>
    ''' Unlike SetModuleSubType, every radio button in the four groups is unchecked first. An ID
    ''' with no matching Tag therefore leaves none of them checked.
    ''' </summary>
    Public Sub SetModuleType(ByVal ID As Byte)
        ModuleType = ID
        For Each ctl As Control In grpGenericModules.Controls
            If TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = False
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpSpecificModules.Controls
            If TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = False
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpMaster.Controls
            If TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = False
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl

        For Each ctl As Control In grpMisc.Controls
            If TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = False
                If CByte(ctl.Tag) = ID Then
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl
    End Sub

    ''' <summary>
    ''' Only the low byte of Cmd is matched against the Tags, so a packed Execute command such as
    ''' &amp;H7005 selects the button tagged 5. If no Tag matches, optNoComm is checked.
    ''' </summary>
    Public Sub SetCommandType(ByVal Cmd As UShort)
        Dim Found As Boolean = False

        For Each ctl As Control In grpCommand.Controls
            If TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = False
                If CByte(ctl.Tag) = (Cmd And &HFF) Then
                    Found = True
                    DirectCast(ctl, RadioButton).Checked = True
                End If
            End If
        Next ctl
        If Found = False Then optNoComm.Checked = True
    End Sub


#End Region
End Class

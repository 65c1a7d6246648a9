' Loads one animation record into the icon configuration dialog, shows the dialog and writes the
' edited record back when the user confirms. EditAnimation copies Animation(i) into the shared
' NewAnimation field. It then turns the record's flag bits, packed Command word, icon file names,
' text font and module address into control values on frmIconCfg, and opens the dialog modally. On
' OK it calls UpdateAnimation, which detaches mouse handlers from the old built-in control, stores
' NewAnimation in Animation(i), rebuilds the element and refreshes the polling list.
' UpdateAnimation takes whatever NewAnimation holds, so it must be filled before the call.
Option Strict Off
Option Explicit On

Imports ucEditor.Graphics

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Edit Animation"

    ''' <summary>
    ''' i must be a valid index into Animation. The same index is passed to UpdateAnimation when the
    ''' dialog returns OK.
    ''' </summary>
    Public Sub EditAnimation(ByVal i As Integer)

        ' When no path is set, the user map directory becomes the base for the project-relative
        ' icon lookups below.
        If FilePathName Is Nothing Or FilePathName = "" Then FilePathName = GetProjectDir(UserMAPDir)

        With frmIconCfg
            'set the options
            NewAnimation = Animation(i)
            ' Flag is a bit set. 4 drives chkCloseMap, 8 drives chkExecute and 64 drives chkPopup.
            ' Further down, 1 enables icons, 2 enables text, 16 sets image blinking and 32 sets
            ' text blinking. Example: Flag 13 (8+4+1) checks Execute, Close Map and Image. Each
            ' box is set explicitly to True or False, so its state comes from the record alone.
            If (NewAnimation.Flag And 4) <> 0 Then
                .chkCloseMap.Checked = True
            Else
                .chkCloseMap.Checked = False
            End If
            If (NewAnimation.Flag And 8) <> 0 Then
                .chkExecute.Checked = True
            Else
                .chkExecute.Checked = False
            End If
            If (NewAnimation.Flag And 64) <> 0 Then
                .chkPopup.Checked = True
            Else
                .chkPopup.Checked = False
            End If

            ' trova il tipo di modulo associato all'animazione
            .ModuleType = NewAnimation.ModuleID
            .SetModuleType(NewAnimation.ModuleID)
            ' Command packs two bytes. The high byte is the module subtype, and for most types the
            ' low byte is the command type. Example: Command &H1203 gives subtype &H12 and command
            ' type &H03.
            .SetModuleSubType(NewAnimation.Command \ 256)
            ' Bars and frames take the low byte of Command as their command type, as plain
            ' animations do. Every slider and picker type is forced to command type 0.
            If NewAnimation.BuiltInID <> clsProperty.eBuiltInIDList.None Then
                Select Case NewAnimation.BuiltInID
                    Case clsProperty.eBuiltInIDList.VerticalBar, clsProperty.eBuiltInIDList.HorizontalBar
                        .CommandType = (NewAnimation.Command And &HFF)
                    Case clsProperty.eBuiltInIDList.HorizontalSliderX1, clsProperty.eBuiltInIDList.HorizontalSliderX2, clsProperty.eBuiltInIDList.HorizontalSliderX4, clsProperty.eBuiltInIDList.LinearPickerX1, clsProperty.eBuiltInIDList.CircularPickerX1, clsProperty.eBuiltInIDList.LinearPickerX2, clsProperty.eBuiltInIDList.CirculaPickerX2, clsProperty.eBuiltInIDList.VerticalSliderX2, clsProperty.eBuiltInIDList.VerticalSliderX1, clsProperty.eBuiltInIDList.VerticalSliderX4, clsProperty.eBuiltInIDList.HorizontalSliderX3, clsProperty.eBuiltInIDList.VerticalSliderX3
                        .CommandType = 0
                    Case clsProperty.eBuiltInIDList.Frame
                        .CommandType = (NewAnimation.Command And &HFF)
                    ' The function button cases assign nothing, so SetCommandType receives
                    ' whatever CommandType held before this Select.
                    Case eBuiltInEventTypes.FunctionsButtons, eBuiltInEventTypes.FunctionButton
                End Select
            Else
                .CommandType = (NewAnimation.Command And &HFF)
            End If
            .SetCommandType(.CommandType)
            ' mostra icone
            If (NewAnimation.Flag And 1) <> 0 Then
                Dim Path As String
                Dim Icon As Bitmap
                ' Each of the three icon states is resolved the same way. The project's image
                ' folder is tried first, then the application folder combined with the state's own
                ' location pointer (IconOffPtr here). If neither path exists, the picture box
                ' shows its ErrorImage.
                Path = ByteArrayToString(NewAnimation.IconOffName)
                If Path <> "" Then
                    Path = GetProjectDir(FilePathName) & ImageLocation(clsProperty.ePtrList.img) & Path
                    If FileIO.FileSystem.FileExists(Path) Then
                        Icon = New Bitmap(PictureFile(Path))
                        ' For the DFTOUCH2 target, magenta pixels are made transparent in the
                        ' preview bitmap.
                        If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                        .pctOFF.Image = Icon
                    Else
                        Path = ByteArrayToString(NewAnimation.IconOffName)
                        Path = My.Application.Info.DirectoryPath & ImageLocation(NewAnimation.IconOffPtr) & Path
                        If FileIO.FileSystem.FileExists(Path) Then
                            Icon = New Bitmap(PictureFile(Path))
                            If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                            .pctOFF.Image = Icon
                        Else
                            ' The label below still shows the stored file name, so a missing file
                            ' can be identified from the dialog.
                            .pctOFF.Image = .pctOFF.ErrorImage
                        End If
                    End If
                    .lblFileOFF.Text = ByteArrayToString(NewAnimation.IconOffName)
                Else
                    ' An empty name means no icon for this state, so both the picture and the
                    ' label are cleared.
                    .pctOFF.Image = Nothing
                    .lblFileOFF.Text = ""
                End If

                Path = ByteArrayToString(NewAnimation.IconOnName)
                If Path <> "" Then
                    Path = GetProjectDir(FilePathName) & ImageLocation(clsProperty.ePtrList.img) & Path
                    If FileIO.FileSystem.FileExists(Path) Then
                        Icon = New Bitmap(PictureFile(Path))
                        If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                        .pctON.Image = Icon
                    Else
                        Path = ByteArrayToString(NewAnimation.IconOnName)
                        Path = My.Application.Info.DirectoryPath & ImageLocation(NewAnimation.IconOnPtr) & Path
                        If FileIO.FileSystem.FileExists(Path) Then
                            Icon = New Bitmap(PictureFile(Path))
                            If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                            .pctON.Image = Icon
                        Else
                            .pctON.Image = .pctON.ErrorImage
                        End If
                    End If
                    .lblFileON.Text = ByteArrayToString(NewAnimation.IconOnName)
                Else
                    .pctON.Image = Nothing
                    .lblFileON.Text = ""
                End If

                Path = ByteArrayToString(NewAnimation.IconAltName)
                If Path <> "" Then
                    Path = GetProjectDir(FilePathName) & ImageLocation(clsProperty.ePtrList.img) & Path
                    If FileIO.FileSystem.FileExists(Path) Then
                        Icon = New Bitmap(PictureFile(Path))
                        If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                        .pctALT.Image = Icon
                    Else
                        Path = ByteArrayToString(NewAnimation.IconAltName)
                        Path = My.Application.Info.DirectoryPath & ImageLocation(NewAnimation.IconAltPtr) & Path
                        If FileIO.FileSystem.FileExists(Path) Then
                            Icon = New Bitmap(PictureFile(Path))
                            If ProjectTarget = Target.DFTOUCH2 Then Icon.MakeTransparent(Color.Magenta)
                            .pctALT.Image = Icon
                        Else
                            .pctALT.Image = .pctALT.ErrorImage
                        End If
                    End If
                    .lblFileALT.Text = ByteArrayToString(NewAnimation.IconAltName)
                Else
                    .pctALT.Image = Nothing
                    .lblFileALT.Text = ""
                End If

                ' The raw file names and location pointers for each state are kept on the picture
                ' boxes themselves. This holds whether or not the image loaded. Under Option
                ' Strict Off, the numeric pointers convert implicitly to strings.
                .pctOFF.AccessibleName = ByteArrayToString(NewAnimation.IconOffName)
                .pctON.AccessibleName = ByteArrayToString(NewAnimation.IconOnName)
                .pctALT.AccessibleName = ByteArrayToString(NewAnimation.IconAltName)

                .pctOFF.AccessibleDescription = NewAnimation.IconOffPtr
                .pctON.AccessibleDescription = NewAnimation.IconOnPtr
                .pctALT.AccessibleDescription = NewAnimation.IconAltPtr
                .chkImage.Checked = True

                If (NewAnimation.Flag And 16) <> 0 Then
                    .chkBlinkImage.Checked = True
                Else
                    .chkBlinkImage.Checked = False
                End If
                ' lblBuiltin is cleared in both branches and is set again further down for
                ' built-in types.
                .lblBuiltin.Text = ""
            Else
                ' nasconde le icone
                .pctOFF.Image = Nothing
                ' With the icon bit off, all three states are emptied and both image options are
                ' unchecked.
                .lblFileOFF.Text = ""
                .pctON.Image = Nothing
                .lblFileON.Text = ""
                .pctALT.Image = Nothing
                .lblFileALT.Text = ""
                .chkImage.Checked = False
                .chkBlinkImage.Checked = False
                .lblBuiltin.Text = ""
            End If

            ' mostra testo
            If (NewAnimation.Flag And 2) <> 0 Then
                Dim sFontStyle As FontStyle
                Dim F As Font
                Dim Color As Color
                ' The style starts as Regular, and the Bold and Italic bits of TextFontFlag are
                ' ORed in. Example: both bits set gives Bold Or Italic.
                sFontStyle = FontStyle.Regular
                If (NewAnimation.TextFontFlag And eFontOptions.Bold) <> 0 Then sFontStyle = sFontStyle Or FontStyle.Bold
                If (NewAnimation.TextFontFlag And eFontOptions.Italic) <> 0 Then sFontStyle = sFontStyle Or FontStyle.Italic
                ' crea il font
                F = New Font(ByteArrayToString(NewAnimation.TextFontName), CSng(NewAnimation.TextFontSize), sFontStyle)
                ' imposta proprieta'
                .txtOFF.Font = F
                ' One Font instance is shared by the three state text boxes. The DefaultFont boxes
                ' get only the color, not this font.
                .txtON.Font = F
                .txtALT.Font = F
                ' Color here is the local variable declared above, and FromArgb, Black and White
                ' are shared members reached through it. TextColor is read as a packed ARGB
                ' integer.
                .txtOFF.ForeColor = Color.FromArgb(NewAnimation.TextColor)
                .txtON.ForeColor = Color.FromArgb(NewAnimation.TextColor)
                .txtALT.ForeColor = Color.FromArgb(NewAnimation.TextColor)
                .txtOFFDefaultFont.ForeColor = Color.FromArgb(NewAnimation.TextColor)
                .txtONDefaultFont.ForeColor = Color.FromArgb(NewAnimation.TextColor)
                .txtALTDefaultFont.ForeColor = Color.FromArgb(NewAnimation.TextColor)

                .txtOFF.Text = ByteArrayToString(NewAnimation.IconOffText)
                .txtON.Text = ByteArrayToString(NewAnimation.IconOnText)
                .txtALT.Text = ByteArrayToString(NewAnimation.IconAltText)
                Color = Color.FromArgb(NewAnimation.TextColor)
                ' The background is black when any two of R, G and B exceed &HBF (191), and white
                ' otherwise, so light text stays readable. Example: yellow (255,255,0) has R and G
                ' above 191 and gets black. Pure red (255,0,0) has only one channel above 191 and
                ' gets white.
                If ((Color.R > &HBFS) And (Color.G > &HBFS)) Or ((Color.R > &HBFS) And (Color.B > &HBFS)) Or ((Color.B > &HBFS) And (Color.G > &HBFS)) Then
                    .txtOFF.BackColor = Color.Black
                    .txtON.BackColor = Color.Black
                    .txtALT.BackColor = Color.Black
                    .txtOFFDefaultFont.BackColor = Color.Black
                    .txtONDefaultFont.BackColor = Color.Black
                    .txtALTDefaultFont.BackColor = Color.Black
                Else
                    .txtOFF.BackColor = Color.White
                    .txtON.BackColor = Color.White
                    .txtALT.BackColor = Color.White
                    .txtOFFDefaultFont.BackColor = Color.White
                    .txtONDefaultFont.BackColor = Color.White
                    .txtALTDefaultFont.BackColor = Color.White
                End If
                .chkText.Checked = True
                If (NewAnimation.Flag And 32) <> 0 Then
                    .chkBlinkText.Checked = True
                Else
                    .chkBlinkText.Checked = False
                End If
            Else
                ' With the text bit off, only the texts and checkboxes are cleared. The font and
                ' colors already on the text boxes are left as they were.
                .txtOFF.Text = ""
                .txtON.Text = ""
                .txtALT.Text = ""
                .chkText.Checked = False
                .chkBlinkText.Checked = False
            End If


            ' Built-in types show a localized caption chosen by group: bars, horizontal sliders,
            ' vertical sliders, linear pickers, circular pickers or frame.
            If NewAnimation.BuiltInID <> clsProperty.eBuiltInIDList.None Then
                Select Case NewAnimation.BuiltInID
                    Case clsProperty.eBuiltInIDList.VerticalBar
                        .lblBuiltin.Text = LMsg(70)
                    Case clsProperty.eBuiltInIDList.HorizontalBar
                        .lblBuiltin.Text = LMsg(71)
                    Case clsProperty.eBuiltInIDList.HorizontalSliderX1, clsProperty.eBuiltInIDList.HorizontalSliderX2, clsProperty.eBuiltInIDList.HorizontalSliderX4, clsProperty.eBuiltInIDList.HorizontalSliderX3
                        .lblBuiltin.Text = LMsg(82)
                    Case clsProperty.eBuiltInIDList.VerticalSliderX2, clsProperty.eBuiltInIDList.VerticalSliderX1, clsProperty.eBuiltInIDList.VerticalSliderX4, clsProperty.eBuiltInIDList.VerticalSliderX3
                        .lblBuiltin.Text = LMsg(83)
                    Case clsProperty.eBuiltInIDList.LinearPickerX1, clsProperty.eBuiltInIDList.LinearPickerX2
                        .lblBuiltin.Text = LMsg(84)
                    Case clsProperty.eBuiltInIDList.CircularPickerX1, clsProperty.eBuiltInIDList.CirculaPickerX2
                        .lblBuiltin.Text = LMsg(85)
                    Case clsProperty.eBuiltInIDList.Frame
                        .lblBuiltin.Text = LMsg(98)
                End Select
            End If
            ' GetDescription builds the description from the whole record rather than from a
            ' single field.
            .txtDescription.Text = modPublic.GetDescription(NewAnimation)
            Dim moduleID As Byte
            ' For a map link with the Execute flag, the module type used to format the address is
            ' the high byte of Command, not ModuleID. Example: Command &H1203 gives &H12. The
            ' result must fit in a Byte.
            If NewAnimation.ModuleID = ID_MAP And (NewAnimation.Flag And eAnimationFlags.Execute) <> 0 Then
                moduleID = NewAnimation.Command \ 256
            Else
                moduleID = NewAnimation.ModuleID
            End If


            ' moduleID selects how the module address is split across the three text boxes.
            Select Case moduleID
                Case ID_VIRT
                    ' Virtual points fold module and point into one address, so channel and point are
                    ' fixed to "1". Example: ModuleAdd 3, ModulePoint 5 gives 16*2+5 = 37.
                    .txtAddress.Text = 16 * (NewAnimation.ModuleAdd - 1) + NewAnimation.ModulePoint
                    .txtChannel.Text = "1"
                    .txtPoint.Text = "1"
                Case ID_REGS
                    ' Unlike virtual points, registers have no -1 offset. Example: ModuleAdd 3, ModulePoint 5
                    ' gives 53.
                    .txtAddress.Text = 16 * (NewAnimation.ModuleAdd) + NewAnimation.ModulePoint
                    .txtChannel.Text = "1"
                    .txtPoint.Text = "1"
                Case ID_WORD
                    ' Word addresses use 256 per module. Example: ModuleAdd 2, ModulePoint 7 gives
                    ' 519.
                    .txtAddress.Text = 256 * NewAnimation.ModuleAdd + NewAnimation.ModulePoint
                    .txtChannel.Text = "1"
                    .txtPoint.Text = "1"
                Case Else
                    ' Any other module type shows address, channel and point as they are stored.
                    .txtAddress.Text = NewAnimation.ModuleAdd
                    .txtChannel.Text = NewAnimation.ModuleChannel
                    .txtPoint.Text = NewAnimation.ModulePoint
            End Select
            .txtZero.Text = NewAnimation.ZeroValue
            .txtFullScale.Text = NewAnimation.FullScaleValue
            .txtFieldZero.Text = NewAnimation.FieldZeroValue
            .txtFieldFullScale.Text = NewAnimation.FieldFullScaleValue
            ' The mask is displayed in hexadecimal. Example: 255 shows as "FF".
            .txtMask.Text = Hex(NewAnimation.Mask)
            .txtDecimals.Text = NewAnimation.Decimals
            .txtDigits.Text = NewAnimation.Digits

            ' The stored Value is shown for bars, frames and non-built-in animations. Sliders and
            ' pickers always show 0, and the function button cases leave txtValue unchanged.
            If NewAnimation.BuiltInID <> clsProperty.eBuiltInIDList.None Then
                Select Case NewAnimation.BuiltInID
                    Case clsProperty.eBuiltInIDList.VerticalBar, clsProperty.eBuiltInIDList.HorizontalBar
                        .txtValue.Text = NewAnimation.Value
                    Case clsProperty.eBuiltInIDList.HorizontalSliderX2, _
                         clsProperty.eBuiltInIDList.HorizontalSliderX4, _
                         clsProperty.eBuiltInIDList.VerticalSliderX1, _
                         clsProperty.eBuiltInIDList.VerticalSliderX4, _
                         clsProperty.eBuiltInIDList.HorizontalSliderX1, _
                         clsProperty.eBuiltInIDList.VerticalSliderX2, _
                         clsProperty.eBuiltInIDList.LinearPickerX1, _
                         clsProperty.eBuiltInIDList.CircularPickerX1, _
                         clsProperty.eBuiltInIDList.LinearPickerX2, _
                         clsProperty.eBuiltInIDList.CirculaPickerX2, _
                         clsProperty.eBuiltInIDList.HorizontalSliderX3, _
                         clsProperty.eBuiltInIDList.VerticalSliderX3
                        .txtValue.Text = 0
                    Case clsProperty.eBuiltInIDList.Frame
                        .txtValue.Text = NewAnimation.Value
                    Case eBuiltInEventTypes.FunctionsButtons, eBuiltInEventTypes.FunctionButton
                End Select
            Else
                .txtValue.Text = NewAnimation.Value
            End If
            .EditMode = True

            ' Only OK commits. On any other result Animation(i) is left alone, even though
            ' NewAnimation has already been replaced.
            If ShowDialogForm(frmIconCfg, "") = DialogResult.OK Then UpdateAnimation(i)
        End With

    End Sub

    ''' <summary>
    ''' Commits NewAnimation as the record at index i. It is called from EditAnimation after OK, and
    ''' it relies on NewAnimation already being filled.
    ''' </summary>
    Public Sub UpdateAnimation(ByVal i As Integer)
        ' cancella il builtin precedente
        If Animation(i).BuiltInID <> clsProperty.eBuiltInIDList.None Then
            ' Each case assumes the built-in control is pctAnimation(i).Controls(0) and is of the
            ' cast type. With no child control the index fails, and with another type DirectCast
            ' throws InvalidCastException. The bars and the function button types
            ' have no handlers to remove here.
            Select Case Animation(i).BuiltInID
                Case clsProperty.eBuiltInIDList.HorizontalSliderX1, clsProperty.eBuiltInIDList.HorizontalSliderX2, clsProperty.eBuiltInIDList.HorizontalSliderX4, clsProperty.eBuiltInIDList.HorizontalSliderX3
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucHSlider).MouseDown, AddressOf HSlider_MouseDown
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucHSlider).MouseMove, AddressOf HSlider_MouseMove
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucHSlider).MouseUp, AddressOf HSlider_MouseUp
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucHSlider).KnobPosition, AddressOf HSlider_KnobPosition
                Case clsProperty.eBuiltInIDList.VerticalSliderX2, clsProperty.eBuiltInIDList.VerticalSliderX1, clsProperty.eBuiltInIDList.VerticalSliderX4, clsProperty.eBuiltInIDList.VerticalSliderX3
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucVSlider).MouseDown, AddressOf VSlider_MouseDown
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucVSlider).MouseMove, AddressOf VSlider_MouseMove
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucVSlider).MouseUp, AddressOf VSlider_MouseUp
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucVSlider).KnobPosition, AddressOf VSlider_KnobPosition
                Case clsProperty.eBuiltInIDList.LinearPickerX1, clsProperty.eBuiltInIDList.LinearPickerX2
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucLinearColorPicker).MouseDown, AddressOf LinearColorPicker_MouseDown
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucLinearColorPicker).MouseMove, AddressOf LinearColorPicker_MouseMove
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucLinearColorPicker).MouseUp, AddressOf LinearColorPicker_MouseUp
                Case clsProperty.eBuiltInIDList.CircularPickerX1, clsProperty.eBuiltInIDList.CirculaPickerX2
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucCircularColorPicker).MouseDown, AddressOf CircularColorPicker_MouseDown
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucCircularColorPicker).MouseMove, AddressOf CircularColorPicker_MouseMove
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucCircularColorPicker).MouseUp, AddressOf CircularColorPicker_MouseUp
                Case clsProperty.eBuiltInIDList.Frame
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucWebFrame).MouseDown, AddressOf Frame_MouseDown
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucWebFrame).MouseMove, AddressOf Frame_MouseMove
                    RemoveHandler DirectCast(pctAnimation(i).Controls(0), ucWebFrame).MouseUp, AddressOf Frame_MouseUp
            End Select
        End If
        ' Handlers are removed above while Animation(i) still holds the old BuiltInID, because the
        ' Select needs the old type to pick the right cast. Overwriting the record first would
        ' make it test the new type instead.
        Animation(i) = NewAnimation
        ' SetAnimation applies the new record to the element at index i.
        SetAnimation(i)
        ' The polling list is refreshed because the new record may name a different module or
        ' point.
        mdiGraphics.UpdatePollingList()
        ' Marks the map as changed.
        Modified = True
    End Sub

#End Region

End Class

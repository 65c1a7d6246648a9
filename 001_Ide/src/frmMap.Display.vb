#Region "Option"

Option Explicit

#End Region

Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Windows.Forms.Label

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

#Region "Variable declaration"

#End Region

#Region "Save Setup"

    Private Sub SaveTextPosition(ByVal i As Integer, ByRef lbl As Label)

        Animation(i).TextX0 = lbl.Left
        Animation(i).TextY0 = lbl.Top
        ' The right and bottom edges lie just past the label: Left 10 and Width 50 store 60.
        Animation(i).TextX1 = lbl.Left + lbl.Width
        Animation(i).TextY1 = lbl.Top + lbl.Height

        Call RefreshLabel(lbl, lbl.Left, lbl.Top, False)

    End Sub

#End Region

#Region "Load Setup"

    Private Sub SetPicture(ByVal i As Integer, ByVal t As Integer)

        Dim PicturePath As String
        Dim ImgPath As String

        ' An empty path is replaced by the user map directory and kept in FilePathName for later
        ' calls.
        If FilePathName = Nothing Or FilePathName = "" Then
            FilePathName = GetProjectDir(UserMAPDir)
        End If

        ImgPath = GetProjectDir(FilePathName) & ImageLocation(6)

        Try

            ' t selects the picture: 0 off, 1 on and 2 alternate. The project image folder is
            ' tried first, then the application directory with the icon's own folder index. If
            ' neither file exists, the current image stays.
            Select Case t
                Case 0
                    PicturePath = ImgPath & ByteArrayToString(Animation(i).IconOffName)
                    If (FileIO.FileSystem.FileExists(PicturePath)) Then
                        Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                        ' Magenta becomes transparent only for project target 1.
                        If ProjectTarget = 1 Then
                            PictureBmp.MakeTransparent(Color.Magenta)
                        End If
                        Call ReplaceImage(i, PictureBmp)
                    Else
                        PicturePath = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOffPtr)
                        PicturePath = PicturePath & ByteArrayToString(Animation(i).IconOffName)
                        If (FileIO.FileSystem.FileExists(PicturePath)) Then
                            Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                            If ProjectTarget = 1 Then
                                PictureBmp.MakeTransparent(Color.Magenta)
                            End If
                            Call ReplaceImage(i, PictureBmp)
                        End If
                    End If
                Case 1
                    PicturePath = ImgPath & ByteArrayToString(Animation(i).IconOnName)
                    If (FileIO.FileSystem.FileExists(PicturePath)) Then
                        Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                        If ProjectTarget = 1 Then
                            PictureBmp.MakeTransparent(Color.Magenta)
                        End If
                        Call ReplaceImage(i, PictureBmp)
                    Else
                        PicturePath = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOnPtr)
                        PicturePath = PicturePath & ByteArrayToString(Animation(i).IconOnName)
                        If (FileIO.FileSystem.FileExists(PicturePath)) Then
                            Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                            If ProjectTarget = 1 Then
                                PictureBmp.MakeTransparent(Color.Magenta)
                            End If
                            Call ReplaceImage(i, PictureBmp)
                        End If
                    End If
                Case 2
                    PicturePath = ImgPath & ByteArrayToString(Animation(i).IconAltName)
                    If (FileIO.FileSystem.FileExists(PicturePath)) Then
                        Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                        If ProjectTarget = 1 Then
                            PictureBmp.MakeTransparent(Color.Magenta)
                        End If
                        Call ReplaceImage(i, PictureBmp)
                    Else
                        PicturePath = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconAltPtr)
                        PicturePath = PicturePath & ByteArrayToString(Animation(i).IconAltName)
                        If (FileIO.FileSystem.FileExists(PicturePath)) Then
                            Dim PictureBmp As New Bitmap(PictureFile(PicturePath))
                            If ProjectTarget = 1 Then
                                PictureBmp.MakeTransparent(Color.Magenta)
                            End If
                            Call ReplaceImage(i, PictureBmp)
                        End If
                    End If
            End Select

        Catch

            ' A file that exists but cannot be loaded shows the picture box's error image.
            pctAnimation(i).Image = pctAnimation(i).ErrorImage

        End Try

    End Sub

    Private Sub ReplaceImage(ByVal i As Integer, ByVal bmp As Bitmap)

        Dim OldImage As Image = pctAnimation(i).Image
        pctAnimation(i).Image = bmp
        If OldImage IsNot Nothing AndAlso OldImage IsNot pctAnimation(i).ErrorImage Then OldImage.Dispose()

    End Sub

    Private Sub SetBar(ByVal i As Integer, ByVal v As Single)

        Select Case Animation(i).BuiltInID

            Case 1
                ' Percent of the configured span: zero 0, full scale 200 and value 50 give 25. The
                ' bar control is the first child of the picture box.
                CType(pctAnimation(i).Controls(0), ucVBarGraph).Value = (v - Animation(i).ZeroValue) * 100 / (Animation(i).FullScaleValue - Animation(i).ZeroValue)
            Case 2
                CType(pctAnimation(i).Controls(0), ucHBarGraph).Value = (v - Animation(i).ZeroValue) * 100 / (Animation(i).FullScaleValue - Animation(i).ZeroValue)

        End Select

    End Sub

    Private Sub SetHSlider(ByVal i As Integer, ByVal v As Single)

        CType(pctAnimation(i).Controls(0), ucHSlider).Value = Format(v, "")
        ' The position is the same percentage as for bars, and the text shows the unscaled value.
        CType(pctAnimation(i).Controls(0), ucHSlider).MoveTo = 100 * (v - Animation(i).ZeroValue) / (Animation(i).FullScaleValue - Animation(i).ZeroValue)

    End Sub

    Private Sub SetVSlider(ByVal i As Integer, ByVal v As Single)

        CType(pctAnimation(i).Controls(0), ucVSlider).Value = Format(v, "")
        CType(pctAnimation(i).Controls(0), ucVSlider).MoveTo = 100 * (v - Animation(i).ZeroValue) / (Animation(i).FullScaleValue - Animation(i).ZeroValue)

    End Sub

#End Region

#Region "Form Mdi Sub"

    Private Sub ReloadBackground()

        ' update background resource.

        Dim BackSize As Size
        If FilePathName = Nothing Or FilePathName = "" Then
            FilePathName = GetProjectDir(UserMAPDir)
        End If
        Try
            ' First try the picture directly in the map folder, then in the project image folder.
            ' If both fail, a message is shown and a 640 by 480 area is used.
            pnlBackground.BackgroundImage = New Bitmap(PictureFile(FilePathName & "\" & BackGroundPicture))
            BackGroundPicturePath = FilePathName
            BackSize.Width = pnlBackground.BackgroundImage.Width
            BackSize.Height = pnlBackground.BackgroundImage.Height
        Catch
            Try
                pnlBackground.BackgroundImage = New Bitmap(PictureFile(GetProjectDir(FilePathName) & ImageLocation(6) & BackGroundPicture))
                BackGroundPicturePath = FilePathName & ImageLocation(6)
                ' The last character of the stored folder path is dropped.
                BackGroundPicturePath = LeftStr(BackGroundPicturePath, Len(BackGroundPicturePath) - 1)
                BackSize.Width = pnlBackground.BackgroundImage.Width
                BackSize.Height = pnlBackground.BackgroundImage.Height
            Catch
                Call MsgBox(LMsg(38) & FilePathName & "\" & BackGroundPicture, 16, "BDGraph")
                BackSize.Width = 640
                BackSize.Height = 480
            End Try
        End Try

        ' set panel size
        pnlBackground.Width = BackSize.Width
        pnlBackground.Height = BackSize.Height

        ' Setup the map client area size to background size plus border
        BackSize.Width += 2
        BackSize.Height += 2

        ' if the work area is smaller than the map, reduce the size of the map.
        If BackSize.Width > MdiParent.ClientSize.Width Then
            ' A map larger than the parent is cut to the parent size minus 150, so a 1200-pixel
            ' map in a 1000-pixel parent gets 850.
            BackSize.Width = MdiParent.ClientSize.Width - 150
        End If
        If BackSize.Height > MdiParent.ClientSize.Height Then
            BackSize.Height = MdiParent.ClientSize.Height - 150
        End If

        ClientSize = BackSize

    End Sub

    Public Sub Fit()

        Dim BackSize As Size

        ' get size of background.
        BackSize.Width = pnlBackground.Width + 2
        BackSize.Height = pnlBackground.Height + 2

        'don't fit if the background is larger than the mdiparent size
        If BackSize.Width > MdiParent.ClientSize.Width Then Exit Sub
        If BackSize.Height > MdiParent.ClientSize.Height Then Exit Sub

        ClientSize = BackSize

    End Sub

    Public Sub ReloadMap()

        ' The title is the part after the last backslash, or the whole name when there is none.
        Me.Text = RightStr(FileName, Len(FileName) - InStrRev(FileName, "\"))
        Call ReloadBackground()

        ' Bit 2 of MapFlag holds the center-image setting.
        smnuMapPopupCenterImage.Checked = ((Info.MapFlag And 2) <> 0)

        ' Only the low 24 bits of the stored color are used, and alpha is forced to opaque.
        smnuMapPopupSetBackgroundColor.BackColor = Color.FromArgb(&HFF000000 Or (Info.Backcolor And &HFFFFFF))
        ' The text color is the bitwise complement of the background, so &H202020 gives &HDFDFDF.
        smnuMapPopupSetBackgroundColor.ForeColor = Color.FromArgb(&HFF000000 Or ((Info.Backcolor Xor &HFFFFFF) And &HFFFFFF))

        For i As Integer = 0 To (AnimationNum - 1)

            NewAnimation = Animation(i)
            LoadAnimation(i)

        Next

    End Sub

    Public Sub SetLabelBackground()

        ' the following operation is to resolve a transparent problem
        ' move the label a little and move it at the previous location
        ' the transparent problem solved.
        For Each Ctrl As System.Windows.Forms.Control In pnlBackground.Controls
            ' Only visible labels are refreshed.
            If TypeOf Ctrl Is Label Then
                If Ctrl.Visible Then
                    RefreshLabel(CType(Ctrl, Label), Ctrl.Left, Ctrl.Top, True)
                End If
            End If
        Next

    End Sub

#End Region

#Region "Show element state"

    ' the following routine calls up the change for the INPUT's, OUTPUT's, REGISTER's, MEMORY's status .
    Public Sub UpdateMap(ByVal a As Byte, ByVal v As Integer, ByVal t As Integer, Optional ByVal c As Integer = 0, Optional ByVal n As Integer = 0)

        ' variables description:
        '   a = added
        '   v = valor actual (value for evaluation) 
        '   t = Type of event
        '   c = COMMAND (used only in calendar)
        '   n = modulo (used only in calendar)

        ' The following loop produces changes for all items (which are displayed and have the same parameters (ADDRESS,TYPE,PARAMETER)
        ' that one we passed at function arguments).

        For i As Integer = 0 To AnimationNum - 1

            ' Only elements on the event's module address are examined, and each event type
            ' accepts only its listed module IDs. A True result from UpdateStatus triggers a label
            ' refresh, and only for elements that show text (Flag bit 2).
            If Animation(i).ModuleAdd = a Then
                Select Case t
                    Case 0 ' inputs
                        Select Case Animation(i).ModuleID
                            Case 16, 48
                                ' The refresh Label routine allows you to locate the text of the element
                                If UpdateStatus(i, v) Then
                                    If (Animation(i).Flag And 2) <> 0 Then
                                        Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                    End If
                                End If
                        End Select
                    Case 1 ' outputs
                        Select Case Animation(i).ModuleID
                            Case 32, 64, 36, 52, 10, 243, 175
                                If UpdateStatus(i, v) Then
                                    If (Animation(i).Flag And 2) <> 0 Then
                                        Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                    End If
                                End If
                        End Select
                    Case 3 ' calendar
                        Select Case Animation(i).ModuleID
                            Case 15
                                ' Calendar updates never refresh the label position, whatever
                                ' UpdateStatus returns.
                                UpdateStatus(i, v, c, n)
                        End Select
                    Case 4 ' time 
                        Select Case Animation(i).ModuleID
                            Case 95
                                If UpdateStatus(i, v, c) Then
                                    If (Animation(i).Flag And 2) <> 0 Then
                                        Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                    End If
                                End If
                        End Select
                    Case 5 ' system events
                        Select Case Animation(i).ModuleID
                            Case 112
                                If UpdateStatus(i, v) Then
                                    If (Animation(i).Flag And 2) <> 0 Then
                                        Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                    End If
                                End If
                        End Select
                    Case 6 ' registers
                        Select Case Animation(i).ModuleID
                            Case 128
                                ' For registers and memories, c carries the register or memory
                                ' index and must match the element's point.
                                If Animation(i).ModulePoint = c Then
                                    If UpdateStatus(i, v) Then
                                        If (Animation(i).Flag And 2) <> 0 Then
                                            Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                        End If
                                    End If
                                End If
                        End Select
                    Case 7 ' memories
                        Select Case Animation(i).ModuleID
                            Case 176
                                If Animation(i).ModulePoint = c Then
                                    If UpdateStatus(i, v) Then
                                        If (Animation(i).Flag And 2) <> 0 Then
                                            Call RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
                                        End If
                                    End If
                                End If
                        End Select
                End Select
            End If

            ' The following routine allows you to proceed in the case where, as ADDRESS AUXILIARY
            '   and TYPE AUXILIARY defined elements are displayed in the Design form.
            ' the value of this element is defined as an exclusive OR between ADDRESS component and
            '   ADDRESS AUXILIARY and its value is modified depending on
            '   ADDRESS and ADDRESS AUXILIARY both events occur.

            If (Animation(i).BuiltInFlag And &H2) <> 0 Then
                ' Auxiliary matches recompute the element but ignore the result, so the label
                ' position is not refreshed on this path.
                If Animation(i).ModuleAddAux = a Then
                    Select Case t
                        Case 0 ' inputs
                            Select Case Animation(i).ModuleIDAux
                                Case 48
                                    UpdateStatus(i, v)
                            End Select
                        Case 1 ' outputs
                            Select Case Animation(i).ModuleIDAux
                                Case 64
                                    UpdateStatus(i, v)
                            End Select
                        Case 6 ' registers
                            Select Case Animation(i).ModuleIDAux
                                Case 128
                                    If Animation(i).ModulePointAux = c Then
                                        UpdateStatus(i, v)
                                    End If
                            End Select
                        Case 7 ' memories
                            Select Case Animation(i).ModuleIDAux
                                Case 176
                                    If Animation(i).ModulePointAux = c Then
                                        UpdateStatus(i, v)
                                    End If
                            End Select
                    End Select
                End If
            End If
        Next

    End Sub

    Private Function UpdateStatus(ByVal i As Integer, ByVal v As Integer, Optional ByVal c As Integer = 0, Optional ByVal n As Integer = 0) As Boolean

        '   i = animation index
        '   v = new current value

        Dim s As Single, AddI As Byte, m As Integer
        Dim A As Byte, B As Integer, fFull As Single, fFieldZero As Single, fZero As Single, fFieldFull As Single, T As Byte
        ' Indexes 0 to 7 are valid, and index 0 and index 7 show the same text. Larger day values
        ' are clamped to 7 before lookup.
        Dim d() As String = {LMsg(17), LMsg(11), LMsg(12), LMsg(13), LMsg(14), LMsg(15), LMsg(16), LMsg(17)}
        Dim Negative As Boolean = False, r As String
        Dim Update As Boolean = False

        ' this routine is invoked when defined module changes for the event associated with it for any used element in view
        ' it recalculates the value of the module and displays the new value in all animation definitions with the same addres, command and power.

        If (Animation(i).BuiltInFlag And &H2) <> 0 Then       ' if auxiliary address is defined for this element
            ' With bit 2 of BuiltInFlag set, the value is always taken from the auxiliary source,
            ' even when the event came from the primary address.
            AddI = Animation(i).ModuleAddAux                       ' set the address for the evaluation of the element as the auxiliary
            A = Animation(i).ModulePointAux                        ' set the command for the evaluation of the element as the auxiliary
            T = Animation(i).ModuleIDAux                           ' set the element type for the evaluation of the element as the auxili
        Else                                                        ' else
            AddI = Animation(i).ModuleAdd                          ' set the address for the evaluation of the element as the initial
            A = Animation(i).ModulePoint                           ' set the command for the evaluation of the element as the initial
            T = Animation(i).ModuleID                               ' set the element type for the evaluation of the element as the initial
        End If

        fZero = Animation(i).ZeroValue
        fFull = Animation(i).FullScaleValue
        fFieldZero = Animation(i).FieldZeroValue
        fFieldFull = Animation(i).FieldFullScaleValue
        B = Animation(i).Mask

        Select Case T
            Case 16 ' inputs

                ' for an Input (bit) we can show 3 different pictures:
                '   a) Off
                '   b) On and 
                '   c) Off in motion 

                c = CInt(2 ^ (A - 1))
                ' c is the bit for the 1-based point A (A=1 gives 1, A=8 gives 128), and it
                ' replaces the caller's c for this type. m is nonzero exactly when that bit is set
                ' in the current input status.
                m = c And Map(AddI).Inp.Status

' Shared by the bit-type modules through GoTo. On entry, c must hold the point's single-bit mask
' and m the point's current state from the module status. Here v is the change mask, so the
' picture and text change only when v has the point's bit set.
BeginOfEntries:

                ' c = mask to the element position can change only one bit of the byte
                ' m = permits to obtain the state of the element into the value of the byte

                ' if the input changes (On->Off or Off->On), i show the animation.
                If (c And v) <> 0 Then

                    ' set picture and text 
                    If m = 0 Then

                        ' Set the state at false
                        If (Animation(i).Flag And 1) <> 0 Then                            ' flag = 1 is default.
                            Call SetPicture(i, 0)
                        End If
                        ' when label defined.
                        If (Animation(i).Flag And 2) <> 0 Then
                            lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOffText)
                        End If

                    Else

                        ' Same condition a part from the inside.
                        If (Animation(i).Flag And 1) <> 0 Then
                            Call SetPicture(i, 1)
                        End If
                        If (Animation(i).Flag And 2) <> 0 Then
                            lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOnText)
                        End If

                    End If
                    Update = True

                End If

            ' This type reads the whole current input status; the change mask passed in is
            ' discarded.
            Case 48
                v = Map(AddI).Inp.Status
' Shared by the analog types (inputs 48, outputs 64, registers, memories and point 1 of 243). Each
' of them sets v to the raw value before jumping here.
Multiplex:
                ' A 16-bit raw value is read as two's complement only when the field zero is
                ' negative. The magnitude is taken here (65535 becomes 1), and the sign is put
                ' back on the scaled result.
                If fFieldZero < 0 AndAlso v >= 32768 Then
                    v = v Xor 65535
                    v = v + 1
                    Negative = True
                End If
                ' Shift the value and the mask right together until the mask's lowest set bit
                ' reaches bit 0. For example, mask &HF0 and value &HA5 shift four times to mask
                ' &HF and value &HA, giving 10 after the And. A zero mask ends the loop after one
                ' step and leaves v at 0.
                Do While (B And 1) = 0
                    v = v \ 2
                    B = B \ 2
                    If B = 0 Then Exit Do
                Loop
                v = v And B
                ' Linear map from the field range fFieldZero..fFieldFull to the display range
                ' fZero..fFull. For example, fFieldZero=0, fFieldFull=255, fZero=0, fFull=100 and v=51
                ' give s=20.
                s = fZero + (v - fFieldZero) * (fFull - fZero) / (fFieldFull - fFieldZero)
                ' 0/0 happens when v equals fFieldZero and the field range is empty; the result then falls
                ' back to the field zero.
                If Double.IsNaN(s) Then s = fFieldZero
                If Negative Then s = -s
                ' here i must updatebar in the tag, if i'm manage bar slider or thermometer
                ' control, in the 2 case is necessare to update the % value and not the
                '
                ' NOTE: > the color depend on the tag
                '       > the bar slider, thermometer, and bar slider have different kind of %
                '       value...., in fact the third section it's for the slider.
                '

                Select Case Animation(i).BuiltInID
                    ' BuiltInID 0 has no built-in control to move.
                    Case 0
                    Case 1, 2
                        ' analog bar graph
                        Call SetBar(i, s)
                    Case _
                        3, 6, 7, 16
                        ' horizontal slider
                        Call SetHSlider(i, s)
                    Case 10, 11, 12, 17
                        ' vertical slider
                        Call SetVSlider(i, s)
                End Select

                ' Elements with an auxiliary address only move their bar or slider; picture and
                ' text are left as they are.
                If (Animation(i).BuiltInFlag And &H2) = 0 Then
                    ' No Presentation (auxiliary address)

                    ' Draw Picture
                    ' we need to consider for multiplexing, count down/up, state change, timing channel, acoustic pulse detection of the input module,
                    ' The cases with multiplex with 2 bits and with countdown and upward counting with one bit, must be reviewed.
                    ' multiplexers with bit selectors are not treated
                    If (Animation(i).Flag And 1) <> 0 Then
                        ' Command 12 shows the on picture only when the masked value equals the
                        ' stored Value; for any other command, only a zero result shows off, and
                        ' negative values count as on.
                        If Animation(i).Command = 12 Then
                            If Animation(i).Value <> v Then
                                Call SetPicture(i, 0)
                            Else
                                Call SetPicture(i, 1)
                            End If
                        Else
                            If s = 0 Then
                                Call SetPicture(i, 0)
                            Else
                                Call SetPicture(i, 1)
                            End If
                        End If

                    End If

                    ' write the Text
                    With Animation(i)
                        If (.Flag And 2) <> 0 Then
                            ' is there an associated item?
                            If s = 0 Then
                                r = ByteArrayToString(Animation(i).IconOffText)
                            Else
                                r = ByteArrayToString(Animation(i).IconOnText)
                                ' An empty on-text falls back to the off-text.
                                If r = "" Then r = ByteArrayToString(Animation(i).IconOffText)
                            End If
                            ' "<>" in the text is replaced by the formatted value, and both
                            ' placeholder characters are dropped. For example, "T=<> C" with
                            ' Decimals=1 and s=21.5 gives "T=21.5 C". With Digits=3, it gives
                            ' "T=021.5 C".
                            m = InStr(r, "<>")

                            If m <> 0 Then
                                If (.Digits = 0) Then
                                    r = LeftStr(r, m - 1) & Format$(s, "0." & StrDup(.Decimals, "0")) & RightStr(r, Len(r) - m - 1)
                                Else
                                    r = LeftStr(r, m - 1) & Format$(s, StrDup(.Digits, "0") & "." & StrDup(.Decimals, "0")) & RightStr(r, Len(r) - m - 1)
                                End If
                            End If
                            ' Text and Update change only when the text differs, so callers skip
                            ' the label refresh otherwise.
                            If lblAnimation(i).Text <> r Then
                                lblAnimation(i).Text = r
                                Update = True
                            End If
                        End If
                    End With
                End If
            Case 32
                c = CInt(2 ^ (A - 1))
                m = c And Map(AddI).Out.Status ' in the current version picture change only for transition
                GoTo BeginOfEntries ' 0 = falso, otro = verdadero
            Case 112 ' virtual input
                c = CInt(2 ^ (A - 1))
                m = c And VirtualMap(AddI) ' in the current version picture change only for transition
                GoTo BeginOfEntries ' 0 = falso, otro = verdadero
            Case 128
                ' Each module address has 16 registers, so AddI=2 and A=3 read entry 35.
                v = RegisterMap(AddI * 16 + A)
                GoTo Multiplex
            Case 176
                ' Each module address has 256 memory cells, so AddI=1 and A=10 read entry 266.
                v = MemoryMap(AddI * 256 + A)
                GoTo Multiplex
            Case 64
                v = Map(AddI).Out.Status
                GoTo Multiplex
            Case 36
PulseOrOnDelayOrOffDelay:
                ' Each channel of this module type owns a two-bit field in the output status, so
                ' the mask is 3 shifted by two bits per channel: A=1 gives 3, A=2 gives 12, A=3
                ' gives 48 and A=4 gives 192. m keeps the channel's two bits in place, and the
                ' cases below list each possible value for all four positions.
                c = CInt(3 * CDbl(2 ^ (2 * (A - 1))))
                m = c And Map(AddI).Out.Status
                ' Nothing changes unless the change mask v touches this channel's field; the jump
                ' to Finish returns False with the picture untouched.
                If (c And v) = 0 Then GoTo Finish
                ' Per field, both bits clear or both set shows the off picture, only the low bit
                ' shows the on picture, and only the high bit shows the alternate picture. For
                ' example, A=2 with status &H08 gives m=8, which selects the alternate picture and
                ' text.
                Select Case m
                    Case 0, 3, 12, 48, 192       ' Output = 0
                        If (Animation(i).Flag And 1) <> 0 Then
                            Call SetPicture(i, 0)
                        End If
                        If (Animation(i).Flag And 2) <> 0 Then
                            lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOffText)
                        End If
                    Case 1, 4, 16, 64            ' Output = 1
                        If (Animation(i).Flag And 1) <> 0 Then
                            Call SetPicture(i, 1)
                        End If
                        If (Animation(i).Flag And 2) <> 0 Then
                            lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOnText)
                        End If
                    Case 2, 8, 32, 128           ' Output = flicking
                        If (Animation(i).Flag And 1) <> 0 Then
                            Call SetPicture(i, 2)
                        End If
                        If (Animation(i).Flag And 2) <> 0 Then
                            lblAnimation(i).Text = ByteArrayToString(Animation(i).IconAltText)
                        End If
                End Select
                ' This path reports a change even when the picture and text were already in this
                ' state.
                Update = True
            Case 52
                ' Point 1 uses the two-bit channel logic; every other point reads bit 2 (mask 4)
                ' of the output status.
                If A = 1 Then GoTo PulseOrOnDelayOrOffDelay
                c = 4
                m = c And Map(AddI).Out.Status
                GoTo BeginOfEntries
            Case 10
                ' Commands 1, 2, 3, 4 and 14 use one bit per point, and commands 5 to 9 use the
                ' two-bit channel logic. Command 15 picks between the same two groups by
                ' CommandAux. Other commands leave the element unchanged.
                If Animation(i).Command = 1 Or Animation(i).Command = 3 Or Animation(i).Command = 4 Or Animation(i).Command = 14 Or Animation(i).Command = 2 Then
                    c = CInt(2 ^ (A - 1))
                    m = c And Map(AddI).Out.Status
                    GoTo BeginOfEntries
                ElseIf Animation(i).Command = 5 Or Animation(i).Command = 6 Or Animation(i).Command = 7 Or Animation(i).Command = 8 Or Animation(i).Command = 9 Then
                    ' Two points share one two-bit field: A=1 maps to 1, A=2 and 3 map to 2, and
                    ' A=4 and 5 map to 3.
                    A = A \ 2 + 1
                    GoTo PulseOrOnDelayOrOffDelay
                ElseIf Animation(i).Command = 15 Then
                    If Animation(i).CommandAux = 1 Or Animation(i).CommandAux = 3 Or Animation(i).CommandAux = 4 Or Animation(i).CommandAux = 14 Or Animation(i).CommandAux = 2 Then
                        c = CInt(2 ^ (A - 1))
                        m = c And Map(AddI).Out.Status
                        GoTo BeginOfEntries
                    ElseIf Animation(i).CommandAux = 5 Or Animation(i).CommandAux = 6 Or Animation(i).CommandAux = 7 Or Animation(i).CommandAux = 8 Or Animation(i).CommandAux = 9 Then
                        A = A \ 2 + 1
                        GoTo PulseOrOnDelayOrOffDelay
                    End If
                End If
            Case 243
                If A = 1 Then
                    v = Map(AddI).Out.Status
                    GoTo Multiplex
                Else
                    ' Points other than 1 read bit 7 of the output status.
                    c = &H80
                    m = c And Map(AddI).Out.Status
                    GoTo BeginOfEntries
                End If
            Case 175
                c = CInt(2 ^ (A - 1))
                m = c And Map(AddI).Out.Status
                GoTo BeginOfEntries
            Case 15
                ' For the calendar type, c still holds the caller's command, because only the bit
                ' types overwrite it.
                Select Case c
                    Case 234
                        Select Case A
                            Case 1
                                ' v is taken as minutes, folded to the minute of the day. For
                                ' example, v=2000 gives 560, which is hour 9 (case 1) or minute 20
                                ' (case 2).
                                v = v Mod 1440
                                v = v \ 60
                            Case 2
                                v = v Mod 1440
                                v = v Mod 60
                            Case 3
                                GoTo Finish
                            Case 4
                                GoTo Days
                            Case Else
                                GoTo Finish
                        End Select

ShowString:
                        r = ByteArrayToString(Animation(i).IconOffText)
                        m = InStr(r, "<>")
                        If m <> 0 Then
                            ' The value is shown with at least two digits, so 9 becomes "09".
                            r = LeftStr(r, m - 1) & Format$(v, "00") & RightStr(r, Len(r) - m - 1)
                        End If
                        If lblAnimation(i).Text = r Then GoTo Finish
                        lblAnimation(i).Text = r
                        Update = True
                        Exit Select
Days:
                        ' Whole days in v plus one select the day name, so v=2000 gives index 2.
                        v = (v \ 1440) + 1
ShowDay:
                        r = ByteArrayToString(Animation(i).IconOffText)
                        m = InStr(r, "<>")
                        If m <> 0 Then
                            If v > UBound(d) Then v = UBound(d)
                            r = LeftStr(r, m - 1) & d(v) & RightStr(r, Len(r) - m - 1)
                        End If
                        If lblAnimation(i).Text <> r Then
                            lblAnimation(i).Text = r
                            Update = True
                        End If

                    Case 232 ' Centuria
                        ' Day of the century becomes zero-based and is split on a fixed grid of
                        ' 31-day months and 372-day years. For example, v=400 gives day 29 (case
                        ' 5), month 1 (case 6) and year 1 (case 7).
                        v = DFCK(AddI).DayOfTheCentury - 1 '(DaysOfTheCentury >= 1  && DaysOfTheCentury < DFCK[CardNum].NumOfDaysOfTheYear*100)
                        Select Case A
                            Case 5
                                v = v Mod 372
                                v = (v Mod 31) + 1
                                GoTo ShowString
                            Case 6
                                v = v Mod 372
                                v = (v \ 31) + 1
                                GoTo ShowString
                            Case 7
                                v = v \ 372
                                GoTo ShowString
                            Case Else
                                GoTo Finish
                        End Select
                    Case 152
                        Select Case A
                            Case 1
                                ' This command shows the caller's value only when the module field
                                ' n equals the point A. Point 4 takes v directly as the day index,
                                ' without dividing by 1440.
                                If n = 1 Then GoTo ShowString
                            Case 2
                                If n = 2 Then GoTo ShowString
                            Case 3
                                If n = 3 Then GoTo ShowString
                            Case 4
                                If n = 4 Then GoTo ShowDay
                            Case 5
                                If n = 5 Then GoTo ShowString
                            Case 6
                                If n = 6 Then GoTo ShowString
                            Case 7
                                If n = 7 Then GoTo ShowString
                        End Select
                End Select
            Case 95
                ' The element reacts only when its point equals the command modulo 7; for example,
                ' c=9 matches point 2.
                If A = c Mod 7 Then
                    Select Case A
                        Case 0
                            c = CInt(2 ^ A)
                            If (c And v) = 0 Then
                                If (Animation(i).Flag And 1) <> 0 Then
                                    Call SetPicture(i, 0)
                                End If
                                If (Animation(i).Flag And 2) <> 0 Then
                                    lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOffText)
                                End If
                            Else
                                If (Animation(i).Flag And 1) <> 0 Then
                                    Call SetPicture(i, 1)
                                End If
                                If (Animation(i).Flag And 2) <> 0 Then
                                    lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOnText)
                                End If
                            End If
                        Case 1
                            s = v
                        Case 2
                            s = v
                            ' control counter max value as currency
                            If s > 32767 Then s = s - 65536
                        Case 3
                            s = v
                            ' control counter max value as currency
                            If s > 32767 Then s = s - 65536
                        Case 4
                            s = v
                            ' control counter max value as currency
                            If v > 32767 Then s = s - &H10000
                            ' This point is kept in thousandths, so 1500 shows as 1.5.
                            s = s / 1000
                        Case 5
                            s = v
                        Case 6
                            s = v
                            ' control counter max value as currency
                            If s > 32767 Then s = s - 65536
                    End Select

                    r = ByteArrayToString(Animation(i).IconOffText)
                    m = InStr(r, "<>")
                    If m <> 0 Then
                        r = LeftStr(r, m - 1) & Format$(s, "0." & StrDup(Animation(i).Decimals, "0")) & RightStr(r, Len(r) - m - 1)
                    End If
                    If lblAnimation(i).Text <> r Then
                        lblAnimation(i).Text = r
                        Update = True
                    End If
                End If
            ' Static text always shows the off-text and reports no change.
            Case 80
                lblAnimation(i).Text = ByteArrayToString(Animation(i).IconOffText)
        End Select
' Early jumps land here and return False unless a step above already set Update.
Finish:

        Return Update

    End Function

#End Region
End Class

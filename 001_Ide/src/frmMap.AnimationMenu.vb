' Lets the map form edit its animations: ChangeProperties applies edits gathered in
' PropertyAnimation to every selected animation plus one given index, and the popup menu handlers
' reorder animations, place each label against its picture, open the properties dialog and select
' the focused animation. The code works on parallel arrays that share one index: Animation,
' selAnimation, pctAnimation and lblAnimation. EditIndex names the animation the menu acts on.
' PropertyChanged holds one flag per property. The Properties handler clears those flags and loads
' PropertyAnimation from Animation(EditIndex), and ChangeProperties copies only the flagged fields
' and then clears the flags again.
Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    '** Animation **

    Public Sub ChangeProperties(ByVal j As Integer)

        Dim i As Integer

        ' The loop runs over the bounds of selAnimation and uses the same i on Animation and
        ' pctAnimation. Those arrays must therefore cover at least selAnimation's index range, or
        ' the loop throws IndexOutOfRangeException.
        For i = LBound(selAnimation) To UBound(selAnimation)

            ' NewAnimation is a form-level working value. It is read from Animation(i) on every
            ' pass and written back to Animation(i) only when the index is a target.
            NewAnimation = Animation(i)

            ' Index j is updated even when it is not selected, so the animation the edit was made
            ' for changes without being part of the selection. With j = 2 and only selAnimation(1)
            ' True, indexes 1 and 2 are updated and every other entry is left as it was. Because
            ' Or evaluates both sides, j is compared on every pass.
            If selAnimation(i) = True Or j = i Then
                ' Description is the one property not copied as a plain field: it is read from
                ' PropertyAnimation with GetDescription and written into NewAnimation with
                ' SetDescription.
                If PropertyChanged.Description = True Then
                    Call SetDescription(GetDescription(PropertyAnimation), NewAnimation)
                End If
                ' Each following line copies one property only when its PropertyChanged flag is
                ' set, so a property the user left alone keeps each target's own value. This is
                ' what lets one edit apply to several selected animations that differ in their
                ' other settings.
                If PropertyChanged.ModuleID = True Then NewAnimation.ModuleID = PropertyAnimation.ModuleID
                If PropertyChanged.ModuleAdd = True Then NewAnimation.ModuleAdd = PropertyAnimation.ModuleAdd
                If PropertyChanged.ModuleChannel = True Then NewAnimation.ModuleChannel = PropertyAnimation.ModuleChannel
                If PropertyChanged.ModulePoint = True Then NewAnimation.ModulePoint = PropertyAnimation.ModulePoint
                If PropertyChanged.Command = True Then NewAnimation.Command = PropertyAnimation.Command
                If PropertyChanged.Flag = True Then NewAnimation.Flag = PropertyAnimation.Flag

                ' The image and text coordinates follow the same rule, so changing one of X0, X1,
                ' Y0 or Y1 leaves the other three unchanged on every target.
                If PropertyChanged.ImageX0 = True Then NewAnimation.ImageX0 = PropertyAnimation.ImageX0
                If PropertyChanged.ImageX1 = True Then NewAnimation.ImageX1 = PropertyAnimation.ImageX1
                If PropertyChanged.ImageY0 = True Then NewAnimation.ImageY0 = PropertyAnimation.ImageY0
                If PropertyChanged.ImageY1 = True Then NewAnimation.ImageY1 = PropertyAnimation.ImageY1

                If PropertyChanged.TextX0 = True Then NewAnimation.TextX0 = PropertyAnimation.TextX0
                If PropertyChanged.TextX1 = True Then NewAnimation.TextX1 = PropertyAnimation.TextX1
                If PropertyChanged.TextY0 = True Then NewAnimation.TextY0 = PropertyAnimation.TextY0
                If PropertyChanged.TextY1 = True Then NewAnimation.TextY1 = PropertyAnimation.TextY1



                ' Icon pointers and icon names have separate flags, so changing one does not carry
                ' the other along unless both flags were set.
                If PropertyChanged.IconOffPtr = True Then NewAnimation.IconOffPtr = PropertyAnimation.IconOffPtr
                If PropertyChanged.IconOnPtr = True Then NewAnimation.IconOnPtr = PropertyAnimation.IconOnPtr
                If PropertyChanged.IconAltPtr = True Then NewAnimation.IconAltPtr = PropertyAnimation.IconAltPtr
                If PropertyChanged.IconOffName = True Then NewAnimation.IconOffName = PropertyAnimation.IconOffName
                If PropertyChanged.IconOnName = True Then NewAnimation.IconOnName = PropertyAnimation.IconOnName
                If PropertyChanged.IconAltName = True Then NewAnimation.IconAltName = PropertyAnimation.IconAltName

                If PropertyChanged.Value = True Then NewAnimation.Value = PropertyAnimation.Value
                If PropertyChanged.ZeroValue = True Then NewAnimation.ZeroValue = PropertyAnimation.ZeroValue
                If PropertyChanged.FullScaleValue = True Then NewAnimation.FullScaleValue = PropertyAnimation.FullScaleValue
                If PropertyChanged.FieldZeroValue = True Then NewAnimation.FieldZeroValue = PropertyAnimation.FieldZeroValue
                If PropertyChanged.FieldFullScaleValue = True Then NewAnimation.FieldFullScaleValue = PropertyAnimation.FieldFullScaleValue
                If PropertyChanged.Mask = True Then NewAnimation.Mask = PropertyAnimation.Mask
                If PropertyChanged.Decimals = True Then NewAnimation.Decimals = PropertyAnimation.Decimals
                If PropertyChanged.TextFontName = True Then NewAnimation.TextFontName = PropertyAnimation.TextFontName
                If PropertyChanged.TextFontSize = True Then NewAnimation.TextFontSize = PropertyAnimation.TextFontSize
                If PropertyChanged.TextFontFlag = True Then NewAnimation.TextFontFlag = PropertyAnimation.TextFontFlag
                If PropertyChanged.TextColor = True Then NewAnimation.TextColor = PropertyAnimation.TextColor
                If PropertyChanged.IconOffText = True Then NewAnimation.IconOffText = PropertyAnimation.IconOffText
                If PropertyChanged.IconOnText = True Then NewAnimation.IconOnText = PropertyAnimation.IconOnText
                If PropertyChanged.IconAltText = True Then NewAnimation.IconAltText = PropertyAnimation.IconAltText
                If PropertyChanged.BuiltInID = True Then NewAnimation.BuiltInID = PropertyAnimation.BuiltInID
                If PropertyChanged.BuiltInFlag = True Then NewAnimation.BuiltInFlag = PropertyAnimation.BuiltInFlag
                If PropertyChanged.BuiltinColor1 = True Then NewAnimation.BuiltinColor1 = PropertyAnimation.BuiltinColor1
                If PropertyChanged.BuiltinColor2 = True Then NewAnimation.BuiltinColor2 = PropertyAnimation.BuiltinColor2
                If PropertyChanged.BuiltinColor3 = True Then NewAnimation.BuiltinColor3 = PropertyAnimation.BuiltinColor3
                If PropertyChanged.BuiltinColor4 = True Then NewAnimation.BuiltinColor4 = PropertyAnimation.BuiltinColor4

                ' The Aux fields mirror the primary module, command, value and scaling fields name
                ' for name, and each is copied under its own flag, independently of the primary
                ' one.
                If PropertyChanged.ModuleIDAux = True Then NewAnimation.ModuleIDAux = PropertyAnimation.ModuleIDAux
                If PropertyChanged.ModuleAddAux = True Then NewAnimation.ModuleAddAux = PropertyAnimation.ModuleAddAux
                If PropertyChanged.ModuleChannelAux = True Then NewAnimation.ModuleChannelAux = PropertyAnimation.ModuleChannelAux
                If PropertyChanged.ModulePointAux = True Then NewAnimation.ModulePointAux = PropertyAnimation.ModulePointAux
                If PropertyChanged.CommandAux = True Then NewAnimation.CommandAux = PropertyAnimation.CommandAux
                If PropertyChanged.ValueAux = True Then NewAnimation.ValueAux = PropertyAnimation.ValueAux
                If PropertyChanged.ZeroValueAux = True Then NewAnimation.ZeroValueAux = PropertyAnimation.ZeroValueAux
                If PropertyChanged.FullScaleValueAux = True Then NewAnimation.FullScaleValueAux = PropertyAnimation.FullScaleValueAux
                If PropertyChanged.FieldZeroValueAux = True Then NewAnimation.FieldZeroValueAux = PropertyAnimation.FieldZeroValueAux
                If PropertyChanged.FieldFullScaleValueAux = True Then NewAnimation.FieldFullScaleValueAux = PropertyAnimation.FieldFullScaleValueAux
                If PropertyChanged.MaskAux = True Then NewAnimation.MaskAux = PropertyAnimation.MaskAux
                If PropertyChanged.DecimalsAux = True Then NewAnimation.DecimalsAux = PropertyAnimation.DecimalsAux

                If PropertyChanged.Digits = True Then NewAnimation.Digits = PropertyAnimation.Digits
                ' Before SetAnimation(i) runs, built-in IDs that hold an interactive control have
                ' the form's handlers detached from that control; an ID of 0 or below, or one not
                ' listed in the cases, skips this. The ID is read through Animation(i). The first
                ' child of pctAnimation(i) must be the type its case expects, or CType throws
                ' InvalidCastException, and a picture box with no children makes Controls.Item(0)
                ' throw.
                If Animation(i).BuiltInID > 0 Then
                    Select Case Animation(i).BuiltInID
                        ' IDs 3, 6, 7 and 16 expect a ucHSlider and IDs 10, 11, 12 and 17 a
                        ' ucVSlider, each losing four handlers including KnobPosition. The colour
                        ' pickers and the web frame below lose only their three mouse handlers.
                        Case 3, 6, 7, 16
                            Dim slider As ucHSlider = CType(pctAnimation(i).Controls.Item(0), ucHSlider)
                            RemoveHandler slider.MouseDown, AddressOf Me.HSlider_MouseDown
                            RemoveHandler slider.MouseMove, AddressOf Me.HSlider_MouseMove
                            RemoveHandler slider.MouseUp, AddressOf Me.HSlider_MouseUp
                            RemoveHandler slider.KnobPosition, AddressOf Me.HSlider_KnobPosition
                        Case 10, 11, 12, 17
                            Dim slider As ucVSlider = CType(pctAnimation(i).Controls.Item(0), ucVSlider)
                            RemoveHandler slider.MouseDown, AddressOf Me.VSlider_MouseDown
                            RemoveHandler slider.MouseMove, AddressOf Me.VSlider_MouseMove
                            RemoveHandler slider.MouseUp, AddressOf Me.VSlider_MouseUp
                            RemoveHandler slider.KnobPosition, AddressOf Me.VSlider_KnobPosition
                        Case 4, 8
                            Dim ucl As ucLinearColorPicker = CType(pctAnimation(i).Controls.Item(0), ucLinearColorPicker)
                            RemoveHandler ucl.MouseDown, AddressOf Me.LinearColorPicker_MouseDown
                            RemoveHandler ucl.MouseMove, AddressOf Me.LinearColorPicker_MouseMove
                            RemoveHandler ucl.MouseUp, AddressOf Me.LinearColorPicker_MouseUp
                        Case 5, 9
                            Dim ucc As ucCircularColorPicker = CType(pctAnimation(i).Controls.Item(0), ucCircularColorPicker)
                            RemoveHandler ucc.MouseDown, AddressOf Me.CircularColorPicker_MouseDown
                            RemoveHandler ucc.MouseMove, AddressOf Me.CircularColorPicker_MouseMove
                            RemoveHandler ucc.MouseUp, AddressOf Me.CircularColorPicker_MouseUp
                        Case 13
                            Dim ucf As ucWebFrame = CType(pctAnimation(i).Controls.Item(0), ucWebFrame)
                            RemoveHandler ucf.MouseDown, AddressOf Me.Frame_MouseDown
                            RemoveHandler ucf.MouseMove, AddressOf Me.Frame_MouseMove
                            RemoveHandler ucf.MouseUp, AddressOf Me.Frame_MouseUp
                    End Select
                End If
                ' The edited value is stored back before SetAnimation is called. That call
                ' receives only the index, so it can reach the result only through the array.
                Animation(i) = NewAnimation
                SetAnimation(i)
                ' UpdatePollingList is called inside the loop, once per updated animation, so
                ' three targets make three calls.
                mdiGraphics.UpdatePollingList()
                Modified = True
            End If
        Next i

        ' Flags are cleared only after the loop, so every targeted index sees the same set;
        ' clearing them inside the loop would leave later targets with nothing to copy. The next
        ' call then starts with no flag set.
        ClearProperty()

    End Sub

    ''' <summary>
    ''' Resets every flag that ChangeProperties tests, Description and Digits included, so no
    ''' property flagged for an earlier edit is copied again later. A flag added to one of the two
    ''' methods has to be added to the other as well.
    ''' </summary>
    Public Sub ClearProperty()

        PropertyChanged.Description = False
        PropertyChanged.ModuleID = False
        PropertyChanged.ModuleAdd = False
        PropertyChanged.ModuleChannel = False
        PropertyChanged.ModulePoint = False
        PropertyChanged.Command = False
        PropertyChanged.Flag = False

        PropertyChanged.ImageX0 = False
        PropertyChanged.ImageX1 = False
        PropertyChanged.ImageY0 = False
        PropertyChanged.ImageY1 = False

        PropertyChanged.TextX0 = False
        PropertyChanged.TextX1 = False
        PropertyChanged.TextY0 = False
        PropertyChanged.TextY1 = False

        PropertyChanged.IconOffPtr = False
        PropertyChanged.IconOnPtr = False
        PropertyChanged.IconAltPtr = False
        PropertyChanged.IconOffName = False
        PropertyChanged.IconOnName = False
        PropertyChanged.IconAltName = False

        PropertyChanged.Value = False
        PropertyChanged.ZeroValue = False
        PropertyChanged.FullScaleValue = False
        PropertyChanged.FieldZeroValue = False
        PropertyChanged.FieldFullScaleValue = False
        PropertyChanged.Mask = False
        PropertyChanged.Decimals = False
        PropertyChanged.TextFontName = False
        PropertyChanged.TextFontSize = False
        PropertyChanged.TextFontFlag = False
        PropertyChanged.TextColor = False
        PropertyChanged.IconOffText = False
        PropertyChanged.IconOnText = False
        PropertyChanged.IconAltText = False
        PropertyChanged.BuiltInID = False
        PropertyChanged.BuiltInFlag = False
        PropertyChanged.BuiltinColor1 = False
        PropertyChanged.BuiltinColor2 = False
        PropertyChanged.BuiltinColor3 = False
        PropertyChanged.BuiltinColor4 = False

        PropertyChanged.ModuleIDAux = False
        PropertyChanged.ModuleAddAux = False
        PropertyChanged.ModuleChannelAux = False
        PropertyChanged.ModulePointAux = False
        PropertyChanged.CommandAux = False
        PropertyChanged.ValueAux = False
        PropertyChanged.ZeroValueAux = False
        PropertyChanged.FullScaleValueAux = False
        PropertyChanged.FieldZeroValueAux = False
        PropertyChanged.FieldFullScaleValueAux = False
        PropertyChanged.MaskAux = False
        PropertyChanged.DecimalsAux = False

        PropertyChanged.Digits = False

    End Sub



#Region "Menus"


    ''' <summary>
    ''' Moves the animation at EditIndex to index 0 through a chain of neighbouring SwitchAnimations
    ''' calls, then raises that entry's picture and label in the z-order.
    ''' </summary>
    Private Sub smnuAnimationPopupBringToFront_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupBringToFront.Click
        Dim i As Integer


        ' Each call pairs an index with the one below it, from EditIndex down to 1; with EditIndex
        ' = 3 the calls are (3,2), (2,1) and (1,0). With EditIndex = 0 the loop does not run and
        ' only the z-order calls below take effect.
        For i = EditIndex To 1 Step -1
            Call SwitchAnimations(i, i - 1)
        Next i

        ' The picture is raised first and the label second, so the label ends up above its own
        ' picture.
        pctAnimation(0).BringToFront()
        lblAnimation(0).BringToFront()
        ' Sending the background panel back last keeps it behind every animation after the z-order
        ' changes.
        pnlBackground.SendToBack()
        Modified = True
    End Sub

    ''' <summary>
    ''' Mirror of bring-to-front: walks the animation at EditIndex up to the last index,
    ''' AnimationNum - 1, and sends that entry's controls to the back.
    ''' </summary>
    Private Sub smnuAnimationPopupSendToBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupSendToBack.Click
        Dim i As Integer


        ' With AnimationNum = 5 and EditIndex = 1 the calls are (1,2), (2,3) and (3,4); when
        ' EditIndex is already AnimationNum - 1 the loop does not run.
        For i = EditIndex To AnimationNum - 2
            Call SwitchAnimations(i, i + 1)
        Next i

        ' The label is sent back first and the picture second, so the picture lies behind the
        ' label, and the background panel is then sent behind both.
        lblAnimation(AnimationNum - 1).SendToBack()
        pctAnimation(AnimationNum - 1).SendToBack()
        pnlBackground.SendToBack()
        Modified = True
    End Sub

    ' Centralize vertically on left
    Private Sub smnuAnimationPopupCenterVerticallyLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterVerticallyLeft.Click
        Dim i As Integer


        ' Each alignment handler follows this pattern. Every selected label is placed against its
        ' own picture and passed to SaveTextPosition with its index. Then the label at EditIndex
        ' is placed as well if it is not selected, so the menu also acts on the animation it was
        ' opened on.
        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                ' The division is floating point and the result is converted back to an integer
                ' coordinate, with halves rounded to even. With picture Top 100, Height 40 and
                ' label Height 16, the label Top becomes 100 + (40 - 16 - 2) / 2 = 111.
                lblAnimation(i).Top = pctAnimation(i).Top + (pctAnimation(i).Height - lblAnimation(i).Height - 2) / 2
                ' Subtracting the label width puts the label's right edge exactly on the picture's
                ' left edge.
                lblAnimation(i).Left = pctAnimation(i).Left - lblAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            ' The EditIndex branch uses different offsets: the centring has no 2-pixel reduction,
            ' giving 100 + (40 - 16) / 2 = 112 for the sizes above, and the label sits 2 pixels
            ' left of the picture.
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + (pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height) / 2
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left - lblAnimation(EditIndex).Width - 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ' Centralize vertically on right
    Private Sub smnuAnimationPopupCenterVerticallyRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterVerticallyRight.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top + (pctAnimation(i).Height - lblAnimation(i).Height - 2) / 2
                ' The label's left edge lands on the picture's right edge; for an unselected
                ' EditIndex the gap below is 4 pixels.
                lblAnimation(i).Left = pctAnimation(i).Left + pctAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + (pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height) / 2
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + pctAnimation(EditIndex).Width + 4
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Centres each label horizontally above its picture, with its bottom edge on the picture's top
    ''' edge. For example, picture Left 50, Width 60 and label Width 30 give Left 50 + (60 - 30 - 2)
    ''' / 2 = 64.
    ''' </summary>
    Private Sub smnuAnimationPopupCenterHorizontallyTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterHorizontallyTop.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Left = pctAnimation(i).Left + (pctAnimation(i).Width - lblAnimation(i).Width - 2) / 2
                lblAnimation(i).Top = pctAnimation(i).Top - lblAnimation(i).Height
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + (pctAnimation(EditIndex).Width - lblAnimation(EditIndex).Width) / 2
            ' An unselected EditIndex label is centred without the 2-pixel reduction and keeps a
            ' 2-pixel gap above the picture.
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top - lblAnimation(EditIndex).Height - 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Centres each label horizontally below its picture. The label Top is the picture's bottom
    ''' edge for selected entries and 4 pixels lower for an unselected EditIndex.
    ''' </summary>
    Private Sub smnuAnimationPopupCenterHorizontallyBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterHorizontallyBottom.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Left = pctAnimation(i).Left + (pctAnimation(i).Width - lblAnimation(i).Width - 2) / 2
                lblAnimation(i).Top = pctAnimation(i).Top + pctAnimation(i).Height
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + (pctAnimation(EditIndex).Width - lblAnimation(EditIndex).Width) / 2
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + pctAnimation(EditIndex).Height + 4
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Only Top changes, so each label keeps its horizontal position while being centred on its
    ''' picture's vertical middle.
    ''' </summary>
    Private Sub smnuAnimationPopupCenterVertically_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterVertically.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top + (pctAnimation(i).Height - lblAnimation(i).Height - 2) / 2
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + (pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height) / 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Only Left changes, so each label keeps its vertical position while being centred on its
    ''' picture's horizontal middle.
    ''' </summary>
    Private Sub smnuAnimationPopupCenterHorizontally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCenterHorizontally.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Left = pctAnimation(i).Left + (pctAnimation(i).Width - lblAnimation(i).Width - 2) / 2
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + (pctAnimation(EditIndex).Width - lblAnimation(EditIndex).Width) / 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Selected entries and an unselected EditIndex use the same assignment here: the label's top
    ''' edge is placed on the picture's top edge.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignTop.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Label and picture left edges are made equal, with no gap in either branch.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignLeft.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Left = pctAnimation(i).Left
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    Private Sub smnuAnimationPopupAlignRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignRight.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                ' Right edges are made equal: the picture's Left plus Width, minus the label's
                ' Width.
                lblAnimation(i).Left = pctAnimation(i).Left + pctAnimation(i).Width - lblAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            ' An unselected EditIndex label ends 2 pixels past the picture's right edge.
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + pctAnimation(EditIndex).Width - lblAnimation(EditIndex).Width + 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    Private Sub smnuAnimationPopupAlignBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignBottom.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                ' Bottom edges are made equal: the picture's Top plus Height, minus the label's
                ' Height.
                lblAnimation(i).Top = pctAnimation(i).Top + pctAnimation(i).Height - lblAnimation(i).Height
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            ' An unselected EditIndex label ends 2 pixels below the picture's bottom edge.
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height + 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Top edges are made level and the label starts at the picture's right edge; an unselected
    ''' EditIndex gets a 4-pixel gap.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignTopRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignTopRight.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top
                lblAnimation(i).Left = pctAnimation(i).Left + pctAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + pctAnimation(EditIndex).Width + 4
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Bottom edges are made level and the label starts at the picture's right edge; an unselected
    ''' EditIndex sits 2 pixels lower with a 4-pixel gap.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignBottomRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignBottomRight.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top + pctAnimation(i).Height - lblAnimation(i).Height
                lblAnimation(i).Left = pctAnimation(i).Left + pctAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height + 2
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left + pctAnimation(EditIndex).Width + 4
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Top edges are made level and the label's right edge meets the picture's left edge; an
    ''' unselected EditIndex keeps a 2-pixel gap.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignTopLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignTopLeft.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top
                lblAnimation(i).Left = pctAnimation(i).Left - lblAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left - lblAnimation(EditIndex).Width - 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Bottom edges are made level and the label's right edge meets the picture's left edge; an
    ''' unselected EditIndex sits 2 pixels lower with a 2-pixel gap.
    ''' </summary>
    Private Sub smnuAnimationPopupAlignBottomLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupAlignBottomLeft.Click
        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If selAnimation(i) = True Then
                lblAnimation(i).Top = pctAnimation(i).Top + pctAnimation(i).Height - lblAnimation(i).Height
                lblAnimation(i).Left = pctAnimation(i).Left - lblAnimation(i).Width
                Call SaveTextPosition(i, lblAnimation(i))
            End If
        Next i

        If selAnimation(EditIndex) = False Then
            lblAnimation(EditIndex).Top = pctAnimation(EditIndex).Top + pctAnimation(EditIndex).Height - lblAnimation(EditIndex).Height + 2
            lblAnimation(EditIndex).Left = pctAnimation(EditIndex).Left - lblAnimation(EditIndex).Width - 2
            Call SaveTextPosition(EditIndex, lblAnimation(EditIndex))
        End If
        Modified = True
    End Sub

#End Region


#Region "Properties"

    Private Sub smnuAnimationPopupProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupProperties.Click
        Dim frmProp As New frmProperties

        ' Flags are cleared before the dialog opens, so ChangeProperties sees only properties
        ' flagged after this point.
        Call ClearProperty()
        frmDialogOpener = Me
        ' PropertyAnimation is seeded from Animation(EditIndex). It is the value ChangeProperties
        ' later copies flagged fields from, and it is set before UpdateProperties receives the
        ' dialog.
        PropertyAnimation = Animation(EditIndex)
        Call UpdateProperties(frmProp)
        Call ShowDialogForm(CType(frmProp, System.Windows.Forms.Form), "JaldaTro")
    End Sub

#End Region

    ' selects focused animation
    Private Sub smnuAnimationPopupSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupSelect.Click
        ' The picture gets a sunken border only when its AccessibleName is set, while the label
        ' always gets one.
        If Not pctAnimation(EditIndex).AccessibleName Is Nothing Then pctAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D
        lblAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D
        ' RefreshLabel receives the label's current Left and Top, so the label's position is not
        ' changed here.
        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
        ' Unlike the other menu handlers, selecting does not set Modified.
        selAnimation(EditIndex) = True
        ' Focus moves to pnlBackground, away from the animation's controls.
        Me.ActiveControl = pnlBackground
    End Sub
End Class

' Mouse and timer handlers for the map's animations. Each animation has a PictureBox and a Label
' in pnlBackground, and each control stores its animation index in AccessibleName, which indexes
' the shared Animation, pctAnimation, lblAnimation, selAnimation and ovlAnimation arrays. A press,
' move or release first sets EditIndex. Then, based on the button and on Ctrl, Alt and Shift, it
' drags, selects, deselects, opens a menu action, or runs ExecuteCommand with 0 on press and 1 on
' release. Sliders, color pickers and web frames forward their mouse events to the handlers of
' their host picture. The blink timer alternately hides animations whose live value is active and
' shows all blinking ones again.
Option Strict Off
Option Explicit On

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    ' mouse status

    ' animations variables

    ' motion of animations

    ' moving a single animation

    Private Sub pct_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim c As Control

        ' Any release over a picture ends a resize in either direction. Both flags are cleared
        ' first, so the early Exit Sub paths below still leave them off.
        SizingR = False
        SizingB = False

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' The picture's AccessibleName holds its animation index, so "7" makes EditIndex 7. It is
        ' set before the branches because the menu handlers called below get Nothing in place of a
        ' sender.
        EditIndex = CInt(CType(sender, PictureBox).AccessibleName)

        With CType(sender, PictureBox)

            ' On an unlocked map this puts back the popups that a press may have removed, such as
            ' those removed in lbl_MouseDown. While Locking is True they are left as they are.
            If Not Locking Then

                .ContextMenuStrip = mnuAnimationPopup
                pnlBackground.ContextMenuStrip = mnuMapPopup

            End If

            ' Left release: Ctrl ends a drag, Alt does nothing, Shift toggles selection through
            ' the menu handler, and a plain release finishes the command started on press.
            If e.Button = MouseButtons.Left Then

                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                    ' After SetOverlayToPicture runs, each label in pnlBackground whose
                    ' ovlAnimation entry is True is redrawn where it stands.
                    SetOverlayToPicture()

                    For Each c In pnlBackground.Controls

                        If TypeOf c Is Label Then

                            ' A label keeps its animation index in AccessibleName just as a
                            ' picture does, so the same number indexes ovlAnimation.
                            If ovlAnimation(CInt(c.AccessibleName)) Then

                                RefreshLabel(CType(c, Label), c.Left, c.Top, False)

                            End If

                        End If

                    Next c

                ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                    ' On a locked map Shift+click selection is ignored. This return also skips
                    ' hiding lblCoordinate and the web-frame step at the end.
                    If Locking Then Exit Sub

                    smnuAnimationPopupSelect_Click(Nothing, Nothing)

                Else

                    ' If the animation is not selected, the picture loses its border and its label
                    ' is raised above the picture. A selected animation keeps its border.
                    If Not selAnimation(EditIndex) Then

                        pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                        lblAnimation(EditIndex).BringToFront()

                    End If

                    ' This is the release half of the command. Its matching ExecuteCommand(0) is
                    ' issued on press, as lbl_MouseDown does for labels.
                    ExecuteCommand(1)

                End If

            ElseIf e.Button = MouseButtons.Right Then

                ' A right release with Ctrl+Shift, or with Shift alone, deselects the animation.
                ' Both borders are cleared, the label is redrawn and raised, selAnimation is reset
                ' and focus moves to the background panel. Ctrl alone and Alt do nothing.
                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                    If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                        ' A locked map keeps its selection.
                        If Locking Then Exit Sub

                        pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                        lblAnimation(EditIndex).BorderStyle = BorderStyle.None
                        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
                        lblAnimation(EditIndex).BringToFront()
                        selAnimation(EditIndex) = False
                        Me.ActiveControl = pnlBackground

                    End If

                ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                    ' A locked map keeps its selection. The code below is the same deselect
                    ' sequence as the Ctrl+Shift branch.
                    If Locking Then Exit Sub

                    pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                    lblAnimation(EditIndex).BorderStyle = BorderStyle.None
                    RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
                    lblAnimation(EditIndex).BringToFront()
                    selAnimation(EditIndex) = False
                    Me.ActiveControl = pnlBackground

                End If

            End If

        End With

        ' The coordinate readout is hidden on every release that gets this far.
        lblCoordinate.Visible = False

        ' For BuiltInID 13, any ucWebFrame inside the picture is enabled again. This undoes
        ' Frame_MouseDown, which disables the frame before forwarding the press.
        If Animation(EditIndex).BuiltInID = 13 Then

            For Each c In CType(sender, PictureBox).Controls
                If TypeOf c Is ucWebFrame Then c.Enabled = True
            Next c

        End If

    End Sub

    ''' <summary>
    ''' Sets the hover tooltip for a picture through tltGraphics on the parent mdiGraphics form. The
    ''' text is chosen by whether Shift is held when the pointer enters.
    ''' </summary>
    Private Sub pct_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iIndex As Integer
        Dim sDescription As String

        iIndex = CInt(CType(sender, PictureBox).AccessibleName)

        With CType(Me.ParentForm, mdiGraphics)

            If ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then

                ' With Shift held, the tooltip shows the animation's address rather than its
                ' description. Format with an empty pattern gives the general form, so ModuleAdd
                ' 3, ModuleChannel 1 and ModulePoint 4 read "3:1.4".
                sDescription = Format(Animation(iIndex).ModuleAdd, "") & ":" & Format(Animation(iIndex).ModuleChannel, "") & "." & Format(Animation(iIndex).ModulePoint, "")

            Else

                sDescription = GetDescription(Animation(iIndex))

            End If

            .tltGraphics.SetToolTip(CType(sender, PictureBox), sDescription)

        End With

    End Sub

    ''' <summary>
    ''' Puts the arrow cursor back when the pointer leaves a picture, so a cursor shape set while
    ''' over it does not carry on across the map.
    ''' </summary>
    Private Sub pct_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Handles a press on an animation's label. It chooses between dragging, highlighting, opening
    ''' properties or starting the animation's command, and removes context menus where a popup must
    ''' not appear.
    ''' </summary>
    Private Sub lbl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim n As Integer

        With CType(sender, Label)

            ' On a locked map, a label press removes both popups. lbl_MouseUp restores them only
            ' when unlocked, so they stay off while Locking is True.
            If Locking Then

                .ContextMenuStrip = Nothing
                pnlBackground.ContextMenuStrip = Nothing

            End If

            ' The label's AccessibleName holds the same animation index as its picture.
            EditIndex = CInt(CType(sender, Label).AccessibleName)

            If e.Button = MouseButtons.Left Then

                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                    ' drag an animation

                    If Locking = True Then Exit Sub

                    ' Ctrl+Shift+left highlights the animation. Ctrl+left without Shift starts a
                    ' drag.
                    If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                        smnuAnimationPopupHighLight_Click(Nothing, Nothing)

                    Else

                        ' The press point inside the label is stored in the form-level DragX and
                        ' DragY, for the drag that lbl_MouseMove continues.
                        DragX = e.X
                        DragY = e.Y

                        ' The label is marked as the control being moved and pctToMove is cleared,
                        ' so a picture from an earlier drag is not carried along.
                        pctToMove = Nothing
                        lblToMove = lblAnimation(EditIndex)

                        ' Every ovlAnimation flag is reset before SetOverlayToLabel, so only flags
                        ' set for this drag remain. UBound covers the whole array, not just the
                        ' first AnimationNum entries.
                        For n = 0 To UBound(ovlAnimation)

                            ovlAnimation(n) = False

                        Next n

                        SetOverlayToLabel()

                        ' MoveAnimation runs once at the press point. lbl_MouseMove calls it again
                        ' with the same True argument as the pointer moves.
                        MoveAnimation(CType(sender, Label), e.X, e.Y, True)

                    End If

                ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                    ' Alt+left opens the properties of the animation named by EditIndex.
                    smnuAnimationPopupProperties_Click(Nothing, Nothing)

                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                Else

                    ' An animation with a nonzero Command shows a sunken Fixed3D border while
                    ' pressed, except when its ModuleID is 96. RefreshLabel redraws the label so
                    ' the border appears before the command runs.
                    If Animation(EditIndex).Command <> 0 And Animation(EditIndex).ModuleID <> 96 Then

                        lblAnimation(EditIndex).BringToFront()
                        lblAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D
                        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)

                    End If

                    ' Press half of the command. lbl_MouseUp issues ExecuteCommand(1) on release.
                    ExecuteCommand(0)

                    If Not selAnimation(EditIndex) Then

                        ' This covers an unselected animation whose Command or CommandAux is 13,
                        ' or whose Command is 15 with ModuleIDAux 96. Its sunken border is removed
                        ' straight after the press rather than on release.
                        If Animation(EditIndex).Command = 13 Or Animation(EditIndex).CommandAux = 13 Or (Animation(EditIndex).Command = 15 And Animation(EditIndex).ModuleIDAux = 96) Then

                            lblAnimation(EditIndex).BorderStyle = BorderStyle.None
                            RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)

                        End If

                    End If

                End If

            ElseIf e.Button = MouseButtons.Right Then

                ' A right press with Shift only, without Ctrl or Alt, clears both context menus
                ' while the button is down. lbl_MouseUp puts them back when the map is unlocked.
                If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then

                    If (Control.ModifierKeys And Keys.Alt) <> Keys.Alt Then

                        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                            .ContextMenuStrip = Nothing
                            pnlBackground.ContextMenuStrip = Nothing

                        End If

                    End If

                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Drag step for a label. On an unlocked map, with Ctrl and the left button held and no Shift,
    ''' the label follows the pointer, its text position is saved, and the panel area under it is
    ''' repainted at once.
    ''' </summary>
    Private Sub lbl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim iIndex As Integer
        Dim recPnl As Rectangle

        ' The point is read from the pointer, as in pct_MouseMove.
        e = New MouseEventArgs(e.Button, e.Clicks, CType(sender, Label).PointToClient(Cursor.Position).X, CType(sender, Label).PointToClient(Cursor.Position).Y, e.Delta)
        With CType(sender, Label)

            ' The animation index comes from the label, the same as in the other label handlers.
            iIndex = CInt(.AccessibleName)

            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                If e.Button = MouseButtons.Left Then

                    ' A locked map cannot be dragged, even if a drag was started before the lock.
                    If Locking Then Exit Sub

                    If (Control.ModifierKeys And Keys.Shift) <> Keys.Shift Then

                        ' SaveTextPosition stores the new place for animation iIndex on every move
                        ' step, not only when the button is released.
                        MoveAnimation(CType(sender, Label), e.X, e.Y, True)
                        SaveTextPosition(iIndex, CType(sender, Label))
                        ' RefreshLabel hid the label, which ends the mouse grab under X11.
                        .Capture = True

                        ' The rectangle is the label's new bounds in the coordinates of its
                        ' parent. Update paints that area now instead of waiting for the message
                        ' queue, so the panel is redrawn during the drag.
                        recPnl.X = .Left
                        recPnl.Y = .Top
                        recPnl.Width = .Width
                        recPnl.Height = .Height

                        pnlBackground.Invalidate(recPnl)
                        pnlBackground.Update()

                    End If

                End If

            End If

        End With

    End Sub


    ''' <summary>
    ''' Handles a release over a label, following the same pattern as pct_MouseUp. It restores
    ''' popups, ends a drag, toggles selection, completes the command, or deselects on a right
    ''' release.
    ''' </summary>
    Private Sub lbl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim c As Control

        EditIndex = CInt(CType(sender, Label).AccessibleName)

        With CType(sender, Label)

            If Not Locking Then

                .ContextMenuStrip = mnuAnimationPopup
                pnlBackground.ContextMenuStrip = mnuMapPopup

            End If

            If e.Button = MouseButtons.Left Then

                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                    ' This ends a Ctrl drag. SetOverlayToLabel runs again at the label's final
                    ' place, then each label in pnlBackground whose ovlAnimation flag is True is
                    ' redrawn.
                    SetOverlayToLabel()

                    For Each c In pnlBackground.Controls

                        If TypeOf c Is Label Then

                            If ovlAnimation(CInt(c.AccessibleName)) Then

                                RefreshLabel(CType(c, Label), c.Left, c.Top, False)

                            End If

                        End If

                    Next c

                ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                    ' A locked map ignores Shift selection. This return also skips hiding
                    ' lblCoordinate below.
                    If Locking Then Exit Sub

                    smnuAnimationPopupSelect_Click(Nothing, Nothing)

                Else

                    ' Removes the Fixed3D border set on press, unless the animation is selected,
                    ' and redraws the label.
                    If Not selAnimation(EditIndex) Then

                        lblAnimation(EditIndex).BorderStyle = BorderStyle.None

                        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)

                    End If

                    ' Release half of the command started by ExecuteCommand(0) in lbl_MouseDown.
                    ExecuteCommand(1)

                End If

            ElseIf e.Button = MouseButtons.Right Then

                ' A right release with Ctrl+Shift, or with Shift alone, deselects the animation as
                ' in pct_MouseUp, but the label is not raised here.
                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

                    If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                        If Locking Then Exit Sub

                        pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                        lblAnimation(EditIndex).BorderStyle = BorderStyle.None
                        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
                        selAnimation(EditIndex) = False
                        Me.ActiveControl = pnlBackground

                    End If

                ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then

                    If Locking Then Exit Sub

                    pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                    lblAnimation(EditIndex).BorderStyle = BorderStyle.None
                    RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
                    selAnimation(EditIndex) = False
                    Me.ActiveControl = pnlBackground

                End If

            End If

        End With

        ' The coordinate readout is hidden on every label release that gets this far.
        lblCoordinate.Visible = False

    End Sub

    ''' <summary>
    ''' The label tooltip always shows GetDescription. Unlike pct_MouseEnter, it has no Shift
    ''' variant showing the address.
    ''' </summary>
    Private Sub lbl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iIndex As Integer

        iIndex = CInt(CType(sender, Label).AccessibleName)

        With CType(Me.ParentForm, mdiGraphics)

            .tltGraphics.SetToolTip(CType(sender, Label), GetDescription(Animation(iIndex)))

        End With

    End Sub

    ''' <summary>
    ''' Slider mouse events are passed to the PictureBox that hosts the slider, so a press, move or
    ''' release over the slider acts as it would on the animation's picture. The slider's Parent
    ''' must be a PictureBox, or CType throws InvalidCastException.
    ''' </summary>
    Public Sub HSlider_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucHSlider
        Dim pct As PictureBox

        s = CType(sender, ucHSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseDown(pct, e)

    End Sub

    Public Sub HSlider_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucHSlider
        Dim pct As PictureBox

        s = CType(sender, ucHSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseMove(pct, e)

    End Sub

    ''' <summary>
    ''' The release goes through pct_MouseUp. A plain left release therefore also runs
    ''' ExecuteCommand(1) for the host animation.
    ''' </summary>
    Public Sub HSlider_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucHSlider
        Dim pct As PictureBox

        s = CType(sender, ucHSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseUp(pct, e)

    End Sub

    ''' <summary>
    ''' Maps the knob position p, taken as a percentage, linearly onto the range from ZeroValue to
    ''' FullScaleValue. With ZeroValue 0, FullScaleValue 200 and p 25, the value is 50.
    ''' </summary>
    Public Sub HSlider_KnobPosition(ByVal sender As Object, ByVal p As Double, ByVal action As Integer)

        Dim s As ucHSlider
        Dim pct As PictureBox

        s = CType(sender, ucHSlider)
        pct = CType(s.Parent, PictureBox)
        ' The host picture's AccessibleName selects the animation, the same as in the mouse
        ' handlers.
        EditIndex = CInt(pct.AccessibleName)

        ' The displayed text is rounded by CInt, which rounds halves to even, so a value of 50.5
        ' shows as "50".
        s.Value = Format(CInt((Animation(EditIndex).FullScaleValue - Animation(EditIndex).ZeroValue) * p / 100 + Animation(EditIndex).ZeroValue), "")

        ' Only action 1 sends the value. Command becomes 12 and stays 12, and the unrounded Single
        ' value is stored before ExecuteCommand(0). Any other action only updates the displayed
        ' text.
        If action = 1 Then

            Animation(EditIndex).Command = 12
            Animation(EditIndex).Value = CSng((Animation(EditIndex).FullScaleValue - Animation(EditIndex).ZeroValue) * p / 100 + Animation(EditIndex).ZeroValue)
            ExecuteCommand(0)

        End If

    End Sub

    ''' <summary>
    ''' Vertical slider events are forwarded to the host PictureBox in the same way as the
    ''' horizontal slider's.
    ''' </summary>
    Public Sub VSlider_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucVSlider
        Dim pct As PictureBox

        s = CType(sender, ucVSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseDown(pct, e)

    End Sub

    Public Sub VSlider_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucVSlider
        Dim pct As PictureBox

        s = CType(sender, ucVSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseMove(pct, e)

    End Sub

    Public Sub VSlider_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucVSlider
        Dim pct As PictureBox

        s = CType(sender, ucVSlider)
        pct = CType(s.Parent, PictureBox)

        pct_MouseUp(pct, e)

    End Sub

    ''' <summary>
    ''' Uses the same mapping as HSlider_KnobPosition for the vertical slider. With ZeroValue -10,
    ''' FullScaleValue 10 and p 75, the span of 20 gives 15 above -10, which is 5.
    ''' </summary>
    Public Sub VSlider_KnobPosition(ByVal sender As Object, ByVal p As Double, ByVal action As Integer)

        Dim s As ucVSlider
        Dim pct As PictureBox

        s = CType(sender, ucVSlider)
        pct = CType(s.Parent, PictureBox)
        EditIndex = CInt(pct.AccessibleName)

        s.Value = Format(CInt((Animation(EditIndex).FullScaleValue - Animation(EditIndex).ZeroValue) * p / 100 + Animation(EditIndex).ZeroValue), "")

        ' As with the horizontal slider, only action 1 sets Command 12 and Value and runs the
        ' command.
        If action = 1 Then

            Animation(EditIndex).Command = 12
            Animation(EditIndex).Value = CSng((Animation(EditIndex).FullScaleValue - Animation(EditIndex).ZeroValue) * p / 100 + Animation(EditIndex).ZeroValue)
            ExecuteCommand(0)

        End If

    End Sub

    ''' <summary>
    ''' A press without Ctrl starts picking and samples the pixel under the pointer. With Ctrl
    ''' nothing is picked, so later moves reach pct_MouseMove. The press is forwarded to
    ''' pct_MouseDown either way.
    ''' </summary>
    Public Sub LinearColorPicker_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucLinearColorPicker
        Dim pct As PictureBox
        Dim c As Color

        s = CType(sender, ucLinearColorPicker)
        pct = CType(s.Parent, PictureBox)

        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then

            s.Picking = True
            c = s.GetPixel(e.X, e.Y)

        End If

        pct_MouseDown(pct, e)

    End Sub

    ''' <summary>
    ''' While Picking is set, each move samples the pixel under the pointer and is not forwarded, so
    ''' the host picture gets no move events until release.
    ''' </summary>
    Public Sub LinearColorPicker_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucLinearColorPicker
        Dim pct As PictureBox
        Dim c As Color

        s = CType(sender, ucLinearColorPicker)
        pct = CType(s.Parent, PictureBox)

        If s.Picking Then

            c = s.GetPixel(e.X, e.Y)

        Else

            pct_MouseMove(pct, e)

        End If

    End Sub

    ''' <summary>
    ''' Picking is cleared before forwarding, so the next move over the picker goes to pct_MouseMove
    ''' again.
    ''' </summary>
    Public Sub LinearColorPicker_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucLinearColorPicker
        Dim pct As PictureBox

        s = CType(sender, ucLinearColorPicker)
        pct = CType(s.Parent, PictureBox)

        s.Picking = False

        pct_MouseUp(pct, e)

    End Sub

    ''' <summary>
    ''' The circular picker uses the same press logic as the linear picker: it picks unless Ctrl is
    ''' held, and always forwards the press.
    ''' </summary>
    Public Sub CircularColorPicker_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucCircularColorPicker
        Dim pct As PictureBox
        Dim c As Color

        s = CType(sender, ucCircularColorPicker)
        pct = CType(s.Parent, PictureBox)

        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then

            s.Picking = True
            c = s.GetPixel(e.X, e.Y)

        End If

        pct_MouseDown(pct, e)

    End Sub

    ''' <summary>
    ''' While Picking is set, moves sample colors. Otherwise they are forwarded to the host picture.
    ''' </summary>
    Public Sub CircularColorPicker_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucCircularColorPicker
        Dim pct As PictureBox
        Dim c As Color

        s = CType(sender, ucCircularColorPicker)
        pct = CType(s.Parent, PictureBox)

        If s.Picking Then

            c = s.GetPixel(e.X, e.Y)

        Else

            pct_MouseMove(pct, e)

        End If

    End Sub

    ''' <summary>
    ''' Picking ends on any release, and the release is then handled by the host picture.
    ''' </summary>
    Public Sub CircularColorPicker_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim s As ucCircularColorPicker
        Dim pct As PictureBox

        s = CType(sender, ucCircularColorPicker)
        pct = CType(s.Parent, PictureBox)

        s.Picking = False

        pct_MouseUp(pct, e)

    End Sub

    ''' <summary>
    ''' The web frame is disabled before its press is forwarded. pct_MouseUp enables ucWebFrame
    ''' children again when the animation's BuiltInID is 13.
    ''' </summary>
    Public Sub Frame_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim f As ucWebFrame
        Dim pct As PictureBox

        f = CType(sender, ucWebFrame)
        pct = CType(f.Parent, PictureBox)

        f.Enabled = False

        pct_MouseDown(pct, e)

    End Sub

    ''' <summary>
    ''' Moves over the frame are passed to the host picture unchanged.
    ''' </summary>
    Public Sub Frame_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim f As ucWebFrame
        Dim pct As PictureBox

        f = CType(sender, ucWebFrame)
        pct = CType(f.Parent, PictureBox)

        pct_MouseMove(pct, e)

    End Sub

    Public Sub Frame_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim f As ucWebFrame
        Dim pct As PictureBox

        f = CType(sender, ucWebFrame)
        pct = CType(f.Parent, PictureBox)

        pct_MouseUp(pct, e)

    End Sub

    ''' <summary>
    ''' Each tick flips Blinking. In the True phase, a blinking animation whose live state is active
    ''' has its picture or label hidden. In the False phase, every blinking control is shown again,
    ''' so active animations blink over two ticks.
    ''' </summary>
    Private Sub tmrBlink_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrBlink.Tick

        Dim iModuleAdd As Byte

        Dim sZeroValue As Single
        Dim sFieldZeroValue As Single
        Dim sFullScaleValue As Single
        Dim sFieldFullScaleValue As Single
        Dim sValue As Single
        Dim iStatus As Integer
        Dim iValue As Integer
        Dim iMask As UShort
        Dim iMaskStatus As Byte
        Dim iStatusTemp As Integer
        ' When the field range starts below zero, 16-bit raw values at or above this constant are
        ' read as negative two's complement numbers.
        Const iSignMask As Integer = &H8000
        Dim sign As Boolean = False

        Dim n As Integer

        Blinking = Not Blinking

        If Blinking Then

            For n = 0 To AnimationNum - 1

                ' Only animations with Flag bit 16 or bit 32 take part. A picture is hidden only
                ' if bits 1 and 16 are both set, and a label only if bits 2 and 32 are both set.
                If (Animation(n).Flag And 16) <> 0 Or (Animation(n).Flag And 32) <> 0 Then

                    ' With BuiltInFlag bit 2 set, the auxiliary address and point are read instead
                    ' of the main ones.
                    If (Animation(n).BuiltInFlag And 2) <> 0 Then

                        iModuleAdd = Animation(n).ModuleAddAux
                        iMaskStatus = Animation(n).ModulePointAux

                    Else

                        iModuleAdd = Animation(n).ModuleAdd
                        iMaskStatus = Animation(n).ModulePoint

                    End If

                    sZeroValue = Animation(n).ZeroValue
                    sFieldZeroValue = Animation(n).FieldZeroValue
                    sFullScaleValue = Animation(n).FullScaleValue
                    sFieldFullScaleValue = Animation(n).FieldFullScaleValue

                    iMask = Animation(n).Mask

                    ' Each ModuleID case reads the state from its own source. Bit cases count a
                    ' set bit as active, and word cases count any nonzero scaled value as active.
                    Select Case Animation(n).ModuleID

                        Case 16

                            ' Point numbers are 1-based bit positions, so point 3 tests 2^2 = 4 in
                            ' Inp.Status. Points above 16 are skipped.
                            If Not iMaskStatus > 16 Then

                                iStatus = 2 ^ (iMaskStatus - 1)
                                iValue = iStatus And Map(iModuleAdd).Inp.Status

                                ' If on an Integer treats any nonzero value as True, so this
                                ' passes exactly when the tested bit is set.
                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                        Case 48

                            ' Word case: the whole input status word is taken as the raw value.
                            iStatusTemp = Map(iModuleAdd).Inp.Status

                            ' Two's complement example: &HFFFE becomes (&HFFFE Xor &HFFFF) + 1 = 2
                            ' with sign set, and the scaled result is negated below.
                            If sFieldZeroValue < 0 Then

                                If iStatusTemp >= iSignMask Then

                                    iStatusTemp = iStatusTemp Xor &HFFFF
                                    iStatusTemp = iStatusTemp + 1
                                    sign = True

                                End If

                            End If

                            ' Value and mask are shifted right together until the mask's lowest
                            ' bit is 1, then only the masked bits are kept. Mask &HF0 with status
                            ' &H35 shifts four times to mask &HF and status 3, giving 3. A zero
                            ' mask stops once it is zero and gives 0.
                            iStatus = iMask

                            While (iStatus And 1) = 0

                                iStatusTemp = iStatusTemp \ 2
                                iStatus = iStatus \ 2

                                If iStatus = 0 Then Exit While

                            End While

                            iStatusTemp = iStatusTemp And iStatus

                            ' Linear rescale from the field range to the engineering range. A
                            ' field range of 0 to 4000 mapped onto 0 to 100 turns raw 1000 into
                            ' 25.
                            sValue = sZeroValue + (iStatusTemp - sFieldZeroValue) * (sFullScaleValue - sZeroValue) / (sFieldFullScaleValue - sFieldZeroValue)
                            ' A zero field span combined with a zero numerator gives 0/0, which is
                            ' NaN. The value then falls back to FieldZeroValue.
                            If Double.IsNaN(sValue) Then sValue = sFieldZeroValue

                            ' The sign is applied after scaling: the magnitude is scaled first and
                            ' then negated.
                            If sign Then sValue = -sValue

                            ' Any nonzero scaled value counts as active and hides the gated
                            ' controls.
                            If sValue <> 0 Then

                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                            End If

                        ' Same 1-based single-bit test as ModuleID 16, but read from Out.Status.
                        Case 32

                            If Not iMaskStatus > 16 Then

                                iStatus = 2 ^ (iMaskStatus - 1)
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                        ' Single-bit test on the VirtualMap word for this address.
                        Case 112

                            If Not iMaskStatus > 16 Then

                                iStatus = 2 ^ (iMaskStatus - 1)
                                iValue = iStatus And VirtualMap(iModuleAdd)

                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                        ' RegisterMap holds 16 entries per address, so address 2 with point 5
                        ' reads entry 37. The value then goes through the same sign, mask and
                        ' scale steps.
                        Case 128

                            iStatusTemp = RegisterMap(iModuleAdd * 16 + iMaskStatus)

                            If sFieldZeroValue < 0 Then

                                If iStatusTemp >= iSignMask Then

                                    iStatusTemp = iStatusTemp Xor &HFFFF
                                    iStatusTemp = iStatusTemp + 1
                                    sign = True

                                End If

                            End If

                            iStatus = iMask

                            While (iStatus And 1) = 0

                                iStatusTemp = iStatusTemp \ 2
                                iStatus = iStatus \ 2

                                If iStatus = 0 Then Exit While

                            End While

                            iStatusTemp = iStatusTemp And iStatus

                            sValue = sZeroValue + (iStatusTemp - sFieldZeroValue) * (sFullScaleValue - sZeroValue) / (sFieldFullScaleValue - sFieldZeroValue)
                            If Double.IsNaN(sValue) Then sValue = sFieldZeroValue

                            If sign Then sValue = -sValue

                            If sValue <> 0 Then

                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                            End If

                        ' MemoryMap holds 256 entries per address, so address 2 with point 5 reads
                        ' entry 517.
                        Case 176

                            iStatusTemp = MemoryMap(iModuleAdd * 256 + iMaskStatus)

                            If sFieldZeroValue < 0 Then

                                If iStatusTemp >= iSignMask Then

                                    iStatusTemp = iStatusTemp Xor &HFFFF
                                    iStatusTemp = iStatusTemp + 1
                                    sign = True

                                End If

                            End If

                            iStatus = iMask

                            While (iStatus And 1) = 0

                                iStatusTemp = iStatusTemp \ 2
                                iStatus = iStatus \ 2

                                If iStatus = 0 Then Exit While

                            End While

                            iStatusTemp = iStatusTemp And iStatus

                            sValue = sZeroValue + (iStatusTemp - sFieldZeroValue) * (sFullScaleValue - sZeroValue) / (sFieldFullScaleValue - sFieldZeroValue)
                            If Double.IsNaN(sValue) Then sValue = sFieldZeroValue

                            If sign Then sValue = -sValue

                            If sValue <> 0 Then

                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                            End If

                        ' Word case on the output status, handled the same way as ModuleID 48.
                        Case 64

                            iStatusTemp = Map(iModuleAdd).Out.Status

                            If sFieldZeroValue < 0 Then

                                If iStatusTemp >= iSignMask Then

                                    iStatusTemp = iStatusTemp Xor &HFFFF
                                    iStatusTemp = iStatusTemp + 1
                                    sign = True

                                End If

                            End If

                            iStatus = iMask

                            While (iStatus And 1) = 0

                                iStatusTemp = iStatusTemp \ 2
                                iStatus = iStatus \ 2

                                If iStatus = 0 Then Exit While

                            End While

                            iStatusTemp = iStatusTemp And iStatus

                            sValue = sZeroValue + (iStatusTemp - sFieldZeroValue) * (sFullScaleValue - sZeroValue) / (sFieldFullScaleValue - sFieldZeroValue)
                            If Double.IsNaN(sValue) Then sValue = sFieldZeroValue

                            If sign Then sValue = -sValue

                            If sValue <> 0 Then

                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                            End If

                        ' Points 1 and 2 each own a pair of bits. 3 * 2^(2*(point-1)) gives mask 3
                        ' for point 1 and mask 12 for point 2.
                        Case 36

                            If Not iMaskStatus > 2 Then

                                iStatus = 3 * 2 ^ (2 * (iMaskStatus - 1))
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    ' The masked pair is matched by which single bit is set. The
                                    ' lower bit (1, 4, 16, 64) counts for Command 5 or 8, and the
                                    ' upper bit (2, 8, 32, 128) for Command 6 or 9. With both bits
                                    ' set, such as 3, neither case matches.
                                    Select Case iValue

                                        Case 1, 4, 16, 64

                                            If Animation(n).Command = 5 Or Animation(n).Command = 8 Then

                                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                            End If

                                        Case 2, 8, 32, 128

                                            If Animation(n).Command = 6 Or Animation(n).Command = 9 Then

                                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                            End If

                                    End Select

                                End If

                            End If

                        Case 52

                            ' Point 1 uses the pair test on bits 0 and 1. Any other point tests
                            ' only the bit of value 4.
                            If iMaskStatus = 1 Then

                                iStatus = 3 * 2 ^ (2 * (iMaskStatus - 1))
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    Select Case iValue

                                        Case 1, 4, 16, 64

                                            If Animation(n).Command = 5 Or Animation(n).Command = 8 Then

                                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                            End If

                                        Case 2, 8, 32, 128

                                            If Animation(n).Command = 6 Or Animation(n).Command = 9 Then

                                                If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                            End If

                                    End Select

                                End If

                            Else

                                iStatus = 4
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                        ' Handles points up to 8. Commands 1, 2, 3, 4 and 14 test a single bit,
                        ' Commands 5 to 9 test a bit pair, and Command 15 makes the same choice
                        ' from CommandAux.
                        Case 10

                            If iMaskStatus <= 8 Then

                                If Animation(n).Command = 1 Or Animation(n).Command = 3 Or Animation(n).Command = 4 Or Animation(n).Command = 14 Or Animation(n).Command = 2 Then

                                    iStatus = 2 ^ (iMaskStatus - 1)
                                    iValue = iStatus And Map(iModuleAdd).Out.Status

                                    If (iStatus And iValue) Then

                                        If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                        If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                    End If

                                ElseIf Animation(n).Command = 5 Or Animation(n).Command = 6 Or Animation(n).Command = 7 Or Animation(n).Command = 8 Or Animation(n).Command = 9 Then

                                    ' Two neighbouring points share a pair. point \ 2 + 1 maps
                                    ' points 2 and 3 to pair 2 (mask 12) and point 1 to pair 1
                                    ' (mask 3). iMaskStatus is overwritten here but reloaded for
                                    ' each animation.
                                    iMaskStatus = iMaskStatus \ 2 + 1

                                    iStatus = 3 * 2 ^ (2 * (iMaskStatus - 1))
                                    iValue = iStatus And Map(iModuleAdd).Out.Status

                                    If (iStatus And iValue) Then

                                        Select Case iValue

                                            Case 1, 4, 16, 64

                                                If Animation(n).Command = 5 Or Animation(n).Command = 8 Then

                                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                                End If

                                            Case 2, 8, 32, 128

                                                If Animation(n).Command = 6 Or Animation(n).Command = 9 Then

                                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                                End If

                                        End Select

                                    End If

                                ElseIf Animation(n).Command = 15 Then

                                    ' For Command 15, CommandAux picks between the single-bit test
                                    ' and the pair test, with the same values as for Command.
                                    If Animation(n).CommandAux = 1 Or Animation(n).CommandAux = 3 Or Animation(n).CommandAux = 4 Or Animation(n).CommandAux = 14 Or Animation(n).CommandAux = 2 Then

                                        iStatus = 2 ^ (iMaskStatus - 1)
                                        iValue = iStatus And Map(iModuleAdd).Out.Status

                                        If (iStatus And iValue) Then

                                            If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                            If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                        End If

                                    ElseIf Animation(n).CommandAux = 5 Or Animation(n).CommandAux = 6 Or Animation(n).CommandAux = 7 Or Animation(n).CommandAux = 8 Or Animation(n).CommandAux = 9 Then

                                        ' Same pairing as above: point 4 or 5 becomes pair 3,
                                        ' giving mask 48.
                                        iMaskStatus = iMaskStatus \ 2 + 1

                                        iStatus = 3 * 2 ^ (2 * (iMaskStatus - 1))
                                        iValue = iStatus And Map(iModuleAdd).Out.Status

                                        If (iStatus And iValue) Then

                                            Select Case iValue

                                                Case 1, 4, 16, 64

                                                    If Animation(n).CommandAux = 5 Or Animation(n).CommandAux = 8 Then

                                                        If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                        If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                                    End If

                                                Case 2, 8, 32, 128

                                                    If Animation(n).CommandAux = 6 Or Animation(n).CommandAux = 9 Then

                                                        If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                                        If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                                    End If

                                            End Select

                                        End If

                                    End If

                                End If

                            End If

                        ' Point 1 is a word read from Out.Status, scaled as in the other word
                        ' cases. Any other point tests only the bit of value 128.
                        Case 243

                            If iMaskStatus = 1 Then

                                iStatusTemp = Map(iModuleAdd).Out.Status

                                If sFieldZeroValue < 0 Then

                                    If iStatusTemp >= iSignMask Then

                                        iStatusTemp = iStatusTemp Xor &HFFFF
                                        iStatusTemp = iStatusTemp + 1
                                        sign = True

                                    End If

                                End If

                                iStatus = iMask

                                While (iStatus And 1) = 0

                                    iStatusTemp = iStatusTemp \ 2
                                    iStatus = iStatus \ 2

                                    If iStatus = 0 Then Exit While

                                End While

                                iStatusTemp = iStatusTemp And iStatus

                                sValue = sZeroValue + (iStatusTemp - sFieldZeroValue) * (sFullScaleValue - sZeroValue) / (sFieldFullScaleValue - sFieldZeroValue)
                                If Double.IsNaN(sValue) Then sValue = sFieldZeroValue

                                If sign Then sValue = -sValue

                                If sValue <> 0 Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            Else

                                iStatus = 128
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                        Case 175

                            ' Single-bit test on Out.Status for points up to 16, the same as
                            ' ModuleID 32.
                            If iMaskStatus <= 16 Then

                                iStatus = 2 ^ (iMaskStatus - 1)
                                iValue = iStatus And Map(iModuleAdd).Out.Status

                                If (iStatus And iValue) Then

                                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then pctAnimation(n).Visible = False
                                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then lblAnimation(n).Visible = False

                                End If

                            End If

                    End Select

                End If

            Next n

        Else

            ' Off phase: each blinking animation has its gated picture and label shown again,
            ' whether or not they were hidden. Each control is checked for Nothing before it is
            ' shown.
            For n = 0 To AnimationNum - 1

                If (Animation(n).Flag And 16) <> 0 Or (Animation(n).Flag And 32) <> 0 Then

                    If (Animation(n).Flag And 1) <> 0 And (Animation(n).Flag And 16) <> 0 Then If Not (pctAnimation(n) Is Nothing) Then pctAnimation(n).Visible = True
                    If (Animation(n).Flag And 2) <> 0 And (Animation(n).Flag And 32) <> 0 Then If Not (lblAnimation(n) Is Nothing) Then lblAnimation(n).Visible = True

                End If

            Next n

        End If

    End Sub

End Class

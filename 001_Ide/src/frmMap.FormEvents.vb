' Handles the map editor form's events: selecting and highlighting placed animation elements from
' their popup menu, nudging selected elements with Ctrl plus arrow keys, and dragging or resizing
' them with Ctrl plus the left button. Each element lives at one index across the parallel arrays
' Animation, pctAnimation, lblAnimation and selAnimation, and EditIndex names the element last
' pressed, which the popup handlers act on. A press stores the grab point in DragX and DragY and
' may set the sizing flags. Later pointer moves and key presses call MoveAnimation or
' ResizeAnimation, which snap to the user grid, show the result in lblCoordinate and set Modified.
' Closing asks to save, removes each element's modules from polling, unloads the elements and
' disposes the form and its background panel.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Partial Public Class frmMap
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deselects only the element last pressed. The label is redrawn after its border changes.
    ''' Focus returns to the background panel, whose PreviewKeyDown handler forwards later key
    ''' presses to frmMap_PreviewKeyDown.
    ''' </summary>
    Private Sub smnuAnimationPopupDeselect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupDeselect.Click

        pctAnimation(EditIndex).BorderStyle = BorderStyle.None
        lblAnimation(EditIndex).BorderStyle = BorderStyle.None
        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
        selAnimation(EditIndex) = False

        Me.ActiveControl = pnlBackground
    End Sub

    ''' <summary>
    ''' Marks every element as selected so that arrow nudges and drags move them together. The 3D
    ''' border is drawn only on controls whose AccessibleName is set, but selAnimation is set for
    ''' each index regardless.
    ''' </summary>
    Private Sub smnuAnimationPopupSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupSelectAll.Click

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If pctAnimation(i).AccessibleName IsNot Nothing Then
                pctAnimation(i).BorderStyle = BorderStyle.Fixed3D
            End If
            If lblAnimation(i).AccessibleName IsNot Nothing Then
                lblAnimation(i).BorderStyle = BorderStyle.Fixed3D
            End If
            RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
            selAnimation(i) = True
        Next i

    End Sub

    ''' <summary>
    ''' Clears the border and the selection of every element without checking AccessibleName.
    ''' </summary>
    Private Sub smnuAnimationPopupDeselectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupDeselectAll.Click

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            pctAnimation(i).BorderStyle = BorderStyle.None
            lblAnimation(i).BorderStyle = BorderStyle.None
            RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
            selAnimation(i) = False
        Next i

    End Sub

    ''' <summary>
    ''' Unlike selecting, highlighting only draws the border on the element last pressed and leaves
    ''' selAnimation untouched, so the element does not move with the selected ones.
    ''' </summary>
    Private Sub smnuAnimationPopupHighLight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupHighLight.Click

        If pctAnimation(EditIndex).AccessibleName IsNot Nothing Then
            pctAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D
        End If
        If lblAnimation(EditIndex).AccessibleName IsNot Nothing Then
            lblAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D
        End If
        RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)

        Me.ActiveControl = pnlBackground

    End Sub

    ''' <summary>
    ''' Borders every element that has an AccessibleName but leaves selAnimation untouched; it is
    ''' the select-all loop without the selection step.
    ''' </summary>
    Private Sub smnuAnimationPopupHighLightAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupHighLightAll.Click

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If pctAnimation(i).AccessibleName IsNot Nothing Then
                pctAnimation(i).BorderStyle = BorderStyle.Fixed3D
            End If
            If lblAnimation(i).AccessibleName IsNot Nothing Then
                lblAnimation(i).BorderStyle = BorderStyle.Fixed3D
            End If
            RefreshLabel(lblAnimation(i), lblAnimation(i).Left, lblAnimation(i).Top, False)
        Next i

    End Sub

    Private Sub frmMap_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Passing True makes the call collect garbage before returning a memory count, and that
        ' count is discarded, so the call is made only for the collection.
        System.GC.GetTotalMemory(True)

    End Sub

    Private Sub frmMap_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim i As Integer
        Dim p As Byte
        Dim t As Byte

        ' save the project in use?
        If Modified Then
            ' Only a close by the user or by the parent window asks to save; other close reasons
            ' skip the question. A refusal from AskForSaving cancels the close before anything is
            ' released.
            If e.CloseReason = CloseReason.UserClosing Or e.CloseReason = CloseReason.MdiFormClosing Then
                If Not AskForSaving(Me, FileName) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' free
        For i = 0 To AnimationNum - 1

            ' Each element may hold a main module and an auxiliary one, and both are taken out of
            ' polling. ModuleID is zeroed before the removal call, and its old value picks the
            ' polling category passed as the second argument. IDs not listed, such as 0, make no
            ' call.
            p = Animation(i).ModuleAdd
            t = Animation(i).ModuleID
            Animation(i).ModuleID = 0
            Select Case t
                Case 16, 48
                    mdiGraphics.RemoveModuleFromPolling(p, 0)
                Case 32, 64, 36, 52, 10, 243, 175
                    mdiGraphics.RemoveModuleFromPolling(p, 1)
                Case 15
                    mdiGraphics.RemoveModuleFromPolling(p, 3)
                Case 95
                    mdiGraphics.RemoveModuleFromPolling(p, 4)
                Case 112
                    mdiGraphics.RemoveModuleFromPolling(p, 5)
                Case 128
                    ' For ID 128 the address is divided by 8 with integer division, so addresses
                    ' 16 to 23 all remove entry 2.
                    mdiGraphics.RemoveModuleFromPolling(p \ 8, 6)
                Case 176
                    ' Integer division binds tighter than addition, so the entry is 2 * address
                    ' plus ModulePoint \ &H80. With address 3 and ModulePoint 200 that is 6 + 1 =
                    ' 7.
                    mdiGraphics.RemoveModuleFromPolling(2 * p + Animation(i).ModulePoint \ &H80, 7)
            End Select
            ' The auxiliary module uses the same ID-to-category mapping, with ModulePointAux in
            ' the 176 case.
            p = Animation(i).ModuleAddAux
            t = Animation(i).ModuleIDAux
            Animation(i).ModuleIDAux = 0
            Select Case t
                Case 16, 48
                    mdiGraphics.RemoveModuleFromPolling(p, 0)
                Case 32, 64, 36, 52, 10, 243, 175
                    mdiGraphics.RemoveModuleFromPolling(p, 1)
                Case 15
                    mdiGraphics.RemoveModuleFromPolling(p, 3)
                Case 95
                    mdiGraphics.RemoveModuleFromPolling(p, 4)
                Case 112
                    mdiGraphics.RemoveModuleFromPolling(p, 5)
                Case 128
                    mdiGraphics.RemoveModuleFromPolling(p \ 8, 6)
                Case 176
                    mdiGraphics.RemoveModuleFromPolling(2 * p + Animation(i).ModulePointAux \ &H80, 7)
            End Select

            ' UnloadAnimation runs only after both of this index's modules are out of polling.
            UnloadAnimation(i)

        Next i
        ' close form

        Modified = False

        ' The form is disposed while still inside its closing event. The background image and
        ' panel are then released explicitly, and the panel field is set to Nothing.
        Dispose()

        If pnlBackground.BackgroundImage Is Nothing = False Then
            pnlBackground.BackgroundImage.Dispose()
            pnlBackground.BackgroundImage = Nothing
        End If
        pnlBackground.Dispose()
        pnlBackground = Nothing

    End Sub

    Private Sub frmMap_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The coordinate readout shown by MoveAnimation and ResizeAnimation lasts only while Ctrl
        ' is held, and releasing Ctrl hides it.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
            lblCoordinate.Visible = False
        End If
    End Sub

    Private Sub frmMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form is localised twice, once together with each popup menu in turn.
        modLanguage.SetLanguage("JaldaTro", Me, Nothing, Nothing, mnuAnimationPopup, Nothing, Nothing)
        modLanguage.SetLanguage("JaldaTro", Me, Nothing, Nothing, mnuMapPopup, Nothing, Nothing)

        ' ReDim Preserve keeps existing contents while forcing the arrays to exactly 32 and 180
        ' elements. Shorter arrays are padded and longer ones are cut.
        ReDim Preserve Info.RotationMap(31)
        ReDim Preserve Info.RFU(179)

        ' The caption is the file name after the last backslash: "C:\maps\plant.map" gives
        ' "plant.map". With no backslash, InStrRev returns 0 and the whole name is kept.
        Text = RightStr(FileName, Len(FileName) - InStrRev(FileName, "\", -1, CompareMethod.Binary))

        Me.Top = 0
        Me.Left = 0

        mdiGraphics.SetProject()
        ' Mono shows a tip only in a form with a focused control, and a map has none.
        mdiGraphics.tltGraphics.ShowAlways = True

    End Sub

    Public Sub frmMap_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown

        ' Nudging happens only while Ctrl is held, and it acts on every selected element, not just
        ' the edited one.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

            Dim Snap As Integer
            Dim SnapY As Integer

            Dim i As Integer
            Dim DiffX As Integer
            Dim DiffY As Integer
            Dim Located As Boolean

            Dim txt As Label
            Dim pct As PictureBox

            ' Each key press moves by one grid step, or by one pixel when snapping is off.
            If UserSnap Then
                Snap = UserSnapX
                SnapY = UserSnapY
            Else
                Snap = 1
                SnapY = 1
            End If

            For i = 0 To AnimationNum - 1
                If selAnimation(i) Then

                    ' Only the element last pressed shows its coordinates and carries the mouse
                    ' pointer along in MoveAnimation.
                    If i = EditIndex Then
                        Located = True
                    Else
                        Located = False
                    End If

                    ' And binds tighter than Or, so this reads (Flag And 1) Or BuiltInID. An
                    ' element with bit 0 set or a nonzero built-in ID moves as a picture whose
                    ' label follows it; otherwise bit 1 marks an element whose label moves alone.
                    If Animation(i).Flag And 1 Or Animation(i).BuiltInID Then

                        pct = pctAnimation(i)

                        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
                            ' Setting DragX and DragY to the current position makes MoveAnimation
                            ' see a requested offset of exactly one step. With Left 40 and Snap 8,
                            ' Right asks for 48.
                            DragX = pct.Left
                            DragY = pct.Top
                        End If

                        If e.KeyValue = Keys.Left Then
                            MoveAnimation(pct, DragX - Snap, DragY, Located)
                        ElseIf e.KeyValue = Keys.Right Then
                            MoveAnimation(pct, DragX + Snap, DragY, Located)
                        ElseIf e.KeyValue = 38 Then
                            MoveAnimation(pct, DragX, DragY - SnapY, Located)
                        ElseIf e.KeyValue = 40 Then
                            MoveAnimation(pct, DragX, DragY + SnapY, Located)
                        End If

                        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
                            ' The offset from the stored bounds is taken before they are
                            ' overwritten and is how far the label must follow. CShort throws if a
                            ' position leaves the Short range.
                            DiffX = pct.Left - Animation(i).ImageX0
                            DiffY = pct.Top - Animation(i).ImageY0

                            Animation(i).ImageX0 = CShort(pct.Left)
                            Animation(i).ImageY0 = CShort(pct.Top)
                            Animation(i).ImageX1 = CShort(pct.Left + pct.Width)
                            Animation(i).ImageY1 = CShort(pct.Top + pct.Height)

                            ' Update forces any pending paint of the panel to run now, before the
                            ' label is shifted.
                            pnlBackground.Update()

                            txt = lblAnimation(i)

                            ' The label is shifted by the same amount without clamping, and its
                            ' new position is then stored through SaveTextPosition.
                            txt.Left += DiffX
                            txt.Top += DiffY

                            SaveTextPosition(i, txt)

                        End If

                    ElseIf Animation(i).Flag And 2 Then

                        txt = lblAnimation(i)

                        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
                            DragX = txt.Left
                            DragY = txt.Top
                        End If

                        If e.KeyValue = Keys.Left Then
                            MoveAnimation(txt, DragX - Snap, DragY, Located)
                        ElseIf e.KeyValue = Keys.Right Then
                            MoveAnimation(txt, DragX + Snap, DragY, Located)
                        ElseIf e.KeyValue = 38 Then
                            MoveAnimation(txt, DragX, DragY - SnapY, Located)
                        ElseIf e.KeyValue = 40 Then
                            MoveAnimation(txt, DragX, DragY + SnapY, Located)
                        End If
                        ' These elements store only their label position; they have no image
                        ' bounds to update.
                        If e.KeyValue = Keys.Left Or e.KeyValue = Keys.Right Or e.KeyValue = Keys.Up Or e.KeyValue = Keys.Down Then
                            SaveTextPosition(i, txt)
                        End If

                    End If

                End If
            Next i

        End If
    End Sub

    Private Sub frmMap_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' No work is done on resize in any window state.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

    End Sub


    Private Sub pnlBackground_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBackground.MouseDown

        pctInsertX = e.X
        pctInsertY = e.Y

        ' With Locking on, a right click on the map shows no popup; the menu is reattached on the
        ' next press while unlocked.
        If Locking Then
            pnlBackground.ContextMenuStrip = Nothing
        Else
            pnlBackground.ContextMenuStrip = mnuMapPopup
        End If

    End Sub

    Private Sub pnlBackground_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBackground.MouseMove
        ' Restores the normal pointer over the panel, undoing any resize arrows set over an
        ' element in pct_MouseMove.
        Cursor = Cursors.Default
    End Sub

    Private Sub pnlBackground_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles pnlBackground.PreviewKeyDown
        ' Keys pressed while the panel has focus get the same nudging as keys on the form.
        frmMap_PreviewKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Moves ctrl by the offsets eX - DragX and eY - DragY. Each offset is rounded toward zero to
    ''' whole grid steps and then adjusted so the new position lies on the grid. An offset under one
    ''' step leaves that axis alone. DragX and DragY are not changed here, so during a drag the
    ''' offset is measured from the grab point inside the control. When ShowXY is set, the pointer
    ''' is also kept on the grab point and the position is shown.
    ''' </summary>
    Private Sub MoveAnimation(ByVal ctrl As Control, ByVal eX As Integer, ByVal eY As Integer, ByVal ShowXY As Boolean)

        Dim Snap As Integer

        Dim diffx As Integer
        Dim diffy As Integer

        ' The pointer's screen position is read once and corrected on each axis when ShowXY is
        ' set.
        Dim pointer_position As Point = Cursor.Position


        If eX <> DragX Then

            If UserSnap Then Snap = UserSnapX Else Snap = 1

            If eX - DragX > 0 Then

                ' A move shorter than one step skips the X axis but still goes on to Y.
                If eX - DragX < Snap Then GoTo CheckY

                ' Integer division truncates toward zero, so with Snap 8 an offset of 20 gives 16
                ' and an offset of -20 gives -16.
                diffx = ((eX - DragX) \ Snap) * Snap
                If diffx = 0 Then diffx = Snap

            Else

                If DragX - eX < Snap Then GoTo CheckY

                diffx = ((eX - DragX) \ Snap) * Snap
                If diffx = 0 Then diffx = -Snap

            End If

            If diffx > 0 Then
                If diffx < Snap Then diffx = diffx + Snap
            Else
                If diffx > -Snap Then diffx = -Snap
            End If

            ' This aligns the target to the grid. With Left 13 and diffx 16, the remainder of 29
            ' by 8 is 5, so diffx becomes 11 and Left lands on 24. With Left 30 and diffx -8, the
            ' remainder of 22 is 6, so diffx becomes -14 and Left lands on 16.
            diffx = diffx - ((ctrl.Left + diffx) Mod Snap)

            ' The control is clamped inside the panel, and when it is clamped the pointer is not
            ' moved.
            If ctrl.Left + diffx < 0 Then
                ctrl.Left = 0
            ElseIf ctrl.Left + diffx > pnlBackground.Width - ctrl.Width Then
                ctrl.Left = pnlBackground.Width - ctrl.Width
            Else
                If ShowXY Then
                    ' The pointer shifts by the difference between the applied and requested
                    ' moves, so it stays at the same spot inside the control. A request of 20
                    ' applied as 11 moves it back 9 pixels.
                    pointer_position.X = pointer_position.X + diffx - (eX - DragX)
                    Cursor.Position = pointer_position
                End If

                ctrl.Left = ctrl.Left + diffx
            End If

        End If

CheckY:
        ' The Y axis follows the same steps as X, using UserSnapY and the panel height.
        If eY <> DragY Then

            If UserSnap Then Snap = UserSnapY Else Snap = 1

            If eY - DragY > 0 Then

                If eY - DragY < Snap Then GoTo ShowPosition

                diffy = ((eY - DragY) \ Snap) * Snap
                If diffy = 0 Then diffy = Snap

            Else

                If DragY - eY < Snap Then GoTo ShowPosition

                diffy = ((eY - DragY) \ Snap) * Snap
                If diffy = 0 Then diffy = -Snap

            End If

            If diffy > 0 Then
                If diffy < Snap Then diffy = diffy + Snap
            Else
                If diffy > -Snap Then diffy = -Snap
            End If

            diffy = diffy - ((ctrl.Top + diffy) Mod Snap)

            If ctrl.Top + diffy < 0 Then
                ctrl.Top = 0
            ElseIf ctrl.Top + diffy > pnlBackground.Height - ctrl.Height Then
                ctrl.Top = pnlBackground.Height - ctrl.Height
            Else
                If ShowXY Then
                    pointer_position.Y = pointer_position.Y + diffy - (eY - DragY)
                    Cursor.Position = pointer_position
                End If
                ctrl.Top = ctrl.Top + diffy
            End If

        End If

ShowPosition:
        ' The readout shows left and top separated by a semicolon in the form's top-left corner.
        ' frmMap_KeyUp hides it when Ctrl is released.
        If ShowXY Then
            lblCoordinate.Text = Format(ctrl.Left, "") & ";" & Format(ctrl.Top, "")

            lblCoordinate.Top = 0
            lblCoordinate.Left = 0

            lblCoordinate.BringToFront()

            lblCoordinate.Visible = True
            lblCoordinate.Refresh()
        End If
        ' modified
        Modified = True

    End Sub

    ''' <summary>
    ''' Changes ctrl's width when SizingR is set and its height when SizingB is set. Each change is
    ''' the pointer offset from DragX or DragY, rounded toward zero to whole grid steps, and the
    ''' size never goes below 10 pixels. Unlike MoveAnimation, it sets DragX and DragY to the
    ''' coordinates passed in after each change. The first child control is resized to match, so
    ''' ctrl must have one.
    ''' </summary>
    Private Sub ResizeAnimation(ByVal ctrl As Control, ByVal eX As Integer, ByVal eY As Integer, ByVal ShowXY As Boolean)

        Dim Snap As Integer

        Dim diffx As Integer
        Dim diffy As Integer

        Dim pointer_position As Point = Cursor.Position

        If SizingR Then

            If eX <> DragX Then

                If UserSnap Then Snap = UserSnapX Else Snap = 1

                If eX - DragX > 0 Then

                    If eX - DragX < Snap Then GoTo CheckHeight

                    diffx = ((eX - DragX) \ Snap) * Snap

                Else

                    If DragX - eX < Snap Then GoTo CheckHeight

                    diffx = ((eX - DragX) \ Snap) * Snap

                End If

                If diffx > 0 Then
                    If diffx < Snap Then diffx = DragX + Snap
                Else
                    If diffx > -Snap Then diffx = -Snap
                End If

                ' With width 40, Snap 5 and an offset of 12, diffx is 10 and the width becomes 50.
                ' A result under 10 is forced to 10, and the pointer is then left where it is.
                If ctrl.Width + diffx < 10 Then
                    ctrl.Width = 10
                Else
                    ctrl.Width = ctrl.Width + diffx
                    pointer_position.X = pointer_position.X + (diffx - (eX - DragX))
                    Cursor.Position = pointer_position
                End If
                ' The first child control takes the new width as well.
                ctrl.Controls(0).Width = ctrl.Width - 0

                DragX = eX

            End If
        End If

CheckHeight:
        If SizingB Then

            If eY <> DragY Then

                If UserSnap Then Snap = UserSnapY Else Snap = 1

                If eY - DragY > 0 Then

                    If eY - DragY < Snap Then GoTo ShowSize

                    diffy = ((eY - DragY) \ Snap) * Snap

                Else

                    If DragY - eY < Snap Then GoTo ShowSize

                    diffy = ((eY - DragY) \ Snap) * Snap

                End If

                If diffy > 0 Then
                    If diffy < Snap Then diffy = DragY + Snap
                Else
                    If diffy > -Snap Then diffy = -Snap
                End If

                If ctrl.Height + diffy < 10 Then
                    ctrl.Height = 10
                Else
                    ctrl.Height = ctrl.Height + diffy
                    pointer_position.Y = pointer_position.Y + (diffy - (eY - DragY))
                    Cursor.Position = pointer_position
                End If
                ctrl.Controls(0).Height = ctrl.Height - 0

                DragY = eY

            End If
        End If

ShowSize:
        ' Shows width x height, such as 50x30, even when neither axis changed.
        lblCoordinate.Text = Format(ctrl.Width, "") & "x" & Format(ctrl.Height, "")

        lblCoordinate.Top = 0
        lblCoordinate.Left = 0

        lblCoordinate.BringToFront()

        lblCoordinate.Visible = True
        lblCoordinate.Refresh()

        ' modified
        Modified = True

    End Sub

    ''' <summary>
    ''' Handles a press on an element picture and stores its index in EditIndex. Ctrl with the left
    ''' button starts a resize when the press is on the last pixel column or row of built-in
    ''' elements 1, 2 or 13, and starts a move otherwise. Ctrl+Shift highlights the element, Alt
    ''' opens its properties and a plain left click runs its command. Shift with the right button
    ''' suppresses the popup.
    ''' </summary>
    Private Sub pct_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim pct As PictureBox = CType(sender, PictureBox)
        Dim i As Integer

        ' A locked map gets no popup on either the element or the panel.
        If Locking Then
            pct.ContextMenuStrip = Nothing
            pnlBackground.ContextMenuStrip = Nothing
        End If

        ' The picture's AccessibleName must hold the element's index as numeric text, since CInt
        ' converts it here.
        EditIndex = CInt(CType(sender, PictureBox).AccessibleName)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                If Locking Then
                    Exit Sub
                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    smnuAnimationPopupHighLight_Click(Nothing, Nothing)
                Else

                    ' This is the grab point in picture coordinates; pct_MouseMove measures every
                    ' later pointer position against it.
                    DragX = e.X
                    DragY = e.Y

                    ' Only the last pixel column or row counts as an edge, and at the corner the
                    ' right edge wins over the bottom.
                    If e.X >= pct.Width - 1 Then

                        If Animation(EditIndex).BuiltInID = 2 Or Animation(EditIndex).BuiltInID = 1 Or Animation(EditIndex).BuiltInID = 13 Then

                            SizingR = True
                            Cursor = Cursors.SizeWE

                            ResizeAnimation(pct, e.X, e.Y, True)

                        End If

                    ElseIf e.Y >= pct.Height - 1 Then

                        If Animation(EditIndex).BuiltInID = 2 Or Animation(EditIndex).BuiltInID = 1 Or Animation(EditIndex).BuiltInID = 13 Then

                            SizingB = True
                            Cursor = Cursors.SizeNS

                            ResizeAnimation(pct, e.X, e.Y, True)

                        End If

                    Else

                        pctToMove = pctAnimation(EditIndex)
                        lblToMove = lblAnimation(EditIndex)

                        ' Every overlay flag is cleared, and the result is applied to the pictures
                        ' before the drag starts.
                        For i = 0 To UBound(ovlAnimation)
                            ovlAnimation(i) = False
                        Next i

                        SetOverlayToPicture()

                        ' The call passes the grab point itself, so neither axis moves. It only
                        ' shows the coordinates and sets Modified.
                        MoveAnimation(pct, e.X, e.Y, True)

                    End If

                End If
            ElseIf (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then

                smnuAnimationPopupProperties_Click(Nothing, Nothing)

            ElseIf (Control.ModifierKeys And Keys.Shift) <> Keys.Shift Then
                ' Elements with a command, except those on module 96, are raised and bordered to
                ' show the press before ExecuteCommand runs.
                If Animation(EditIndex).Command <> 0 And Animation(EditIndex).ModuleID <> 96 Then

                    pctAnimation(EditIndex).BringToFront()
                    pctAnimation(EditIndex).BorderStyle = BorderStyle.Fixed3D

                    RefreshLabel(lblAnimation(EditIndex), lblAnimation(EditIndex).Left, lblAnimation(EditIndex).Top, False)
                    lblAnimation(EditIndex).BringToFront()
                End If

                ExecuteCommand(0)

                If selAnimation(EditIndex) = False Then
                    ' And binds tighter than Or, so the condition covers command 13, auxiliary
                    ' command 13, or command 15 with auxiliary module 96. The border is removed in
                    ' those cases only when the element is not selected, since selected elements
                    ' keep theirs.
                    If Animation(EditIndex).Command = 13 Or Animation(EditIndex).CommandAux = 13 Or _
                        Animation(EditIndex).Command = 15 And Animation(EditIndex).ModuleIDAux = 96 Then

                        pctAnimation(EditIndex).BorderStyle = BorderStyle.None
                        lblAnimation(EditIndex).BringToFront()

                    End If
                End If

            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' Shift alone with the right button removes both popups, so that right click shows no
            ' menu.
            If (Control.ModifierKeys And Keys.Control) <> Keys.Control And (Control.ModifierKeys And Keys.Alt) <> Keys.Alt _
                                    And (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                pct.ContextMenuStrip = Nothing
                pnlBackground.ContextMenuStrip = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles pointer movement over an element picture while Ctrl is held. With no button pressed,
    ''' it shows resize arrows over the edges of built-in elements 1, 2 and 13. With the left
    ''' button, it resizes the element or drags it. A drag moves this element and then every other
    ''' selected one by the same pointer offset, stores each new image bounds and label position,
    ''' and repaints the area each element now covers.
    ''' </summary>
    Private Sub pct_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim i As Integer
        Dim txt As Label
        Dim DiffX As Integer
        Dim DiffY As Integer
        Dim p As PictureBox
        Dim Index As Integer
        Dim RectA As Rectangle

        p = CType(sender, PictureBox)
        Index = CInt(p.AccessibleName)
        ' Under Mono a move can come with the point of an earlier one (after the element or the
        ' pointer was moved), so the point is read from the pointer.
        e = New MouseEventArgs(e.Button, e.Clicks, p.PointToClient(Cursor.Position).X, p.PointToClient(Cursor.Position).Y, e.Delta)

        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then

            If e.Button = Windows.Forms.MouseButtons.None Then
                If Animation(Index).BuiltInID = 2 Or Animation(Index).BuiltInID = 1 Or Animation(Index).BuiltInID = 13 Then
                    If e.X >= p.Width - 1 Then
                        Cursor = Cursors.SizeWE
                    ElseIf e.Y >= p.Height - 1 Then
                        Cursor = Cursors.SizeNS
                    Else
                        Cursor = Cursors.Default
                    End If
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                If Locking Then
                    Exit Sub
                Else

                    If (Control.ModifierKeys And Keys.Shift) <> Keys.Shift Then
                        ' For built-in elements, a resize started in pct_MouseDown takes
                        ' precedence over moving. The new bounds are stored, the resized area is
                        ' repainted, and the handler ends.
                        If Animation(Index).BuiltInID <> 0 Then
                            If SizingR Or SizingB Then

                                ResizeAnimation(p, e.X, e.Y, True)

                                Animation(Index).ImageX0 = CShort(p.Left)
                                Animation(Index).ImageY0 = CShort(p.Top)
                                Animation(Index).ImageX1 = CShort(p.Left + p.Width)
                                Animation(Index).ImageY1 = CShort(p.Top + p.Height)

                                RectA.X = p.Left
                                RectA.Y = p.Top
                                RectA.Width = p.Width
                                RectA.Height = p.Height

                                pnlBackground.Invalidate(RectA)
                                pnlBackground.Update()

                                Exit Sub

                            End If

                        End If
                        ' The same picture is looked up by index, so the move acts on the array
                        ' entry.
                        p = pctAnimation(Index)

                        MoveAnimation(p, e.X, e.Y, True)

                        ' The move delta is the new position minus the stored bounds, read before
                        ' they are overwritten; the label uses it below.
                        DiffX = p.Left - Animation(Index).ImageX0
                        DiffY = p.Top - Animation(Index).ImageY0

                        Animation(Index).ImageX0 = CShort(p.Left)
                        Animation(Index).ImageY0 = CShort(p.Top)
                        Animation(Index).ImageX1 = CShort(p.Left + p.Width)
                        Animation(Index).ImageY1 = CShort(p.Top + p.Height)

                        RectA.X = p.Left
                        RectA.Y = p.Top
                        RectA.Width = p.Width
                        RectA.Height = p.Height

                        pnlBackground.Invalidate(RectA)
                        pnlBackground.Update()

                        ' Bit 1 of Flag marks an element with a label to carry along.
                        If Animation(Index).Flag And 2 Then
                            txt = lblAnimation(Index)

                            ' For elements that match the bit-0 or built-in test, the label shifts
                            ' by the picture's delta and is kept within the form's client area.
                            ' For others, the label is dragged by the same pointer offset through
                            ' MoveAnimation.
                            If Animation(Index).Flag And 1 Or Animation(Index).BuiltInID Then
                                txt.Left += DiffX
                                txt.Top += DiffY

                                If txt.Left < 0 Then
                                    txt.Left = 0
                                End If
                                If txt.Top < 0 Then
                                    txt.Top = 0
                                End If
                                If txt.Left + txt.Width > Me.ClientRectangle.Width Then
                                    txt.Left = Me.ClientRectangle.Width - txt.Width
                                End If
                                If txt.Top + txt.Height > Me.ClientRectangle.Height Then
                                    txt.Top = Me.ClientRectangle.Height - txt.Height
                                End If
                            Else
                                MoveAnimation(txt, e.X, e.Y, False)
                            End If
                            SaveTextPosition(Index, txt)

                            RectA.X = txt.Left
                            RectA.Y = txt.Top
                            RectA.Width = txt.Width
                            RectA.Height = txt.Height

                            pnlBackground.Invalidate(RectA)
                            pnlBackground.Update()

                        End If

                        ' other selected animations
                        For i = 0 To AnimationNum - 1
                            ' Other selected elements reuse this element's pointer coordinates, so
                            ' each moves by the same offset from DragX and DragY but snaps against
                            ' its own position. ShowXY is False, so only the dragged element
                            ' carries the pointer and the readout. The labels of these other
                            ' elements are not clamped.
                            If selAnimation(i) = True And i <> Index Then

                                p = pctAnimation(i)

                                MoveAnimation(p, e.X, e.Y, False)

                                DiffX = p.Left - Animation(i).ImageX0
                                DiffY = p.Top - Animation(i).ImageY0

                                Animation(i).ImageX0 = CShort(p.Left)
                                Animation(i).ImageY0 = CShort(p.Top)
                                Animation(i).ImageX1 = CShort(p.Left + p.Width)
                                Animation(i).ImageY1 = CShort(p.Top + p.Height)

                                RectA.X = p.Left
                                RectA.Y = p.Top
                                RectA.Width = p.Width
                                RectA.Height = p.Height

                                pnlBackground.Invalidate(RectA)
                                pnlBackground.Update()

                                If Animation(i).Flag And 2 Then
                                    txt = lblAnimation(i)

                                    If Animation(i).Flag And 1 Or Animation(i).BuiltInID Then
                                        txt.Left += DiffX
                                        txt.Top += DiffY
                                    Else
                                        MoveAnimation(txt, e.X, e.Y, False)
                                    End If
                                    SaveTextPosition(i, txt)

                                    RectA.X = txt.Left
                                    RectA.Y = txt.Top
                                    RectA.Width = txt.Width
                                    RectA.Height = txt.Height

                                    pnlBackground.Invalidate(RectA)
                                    pnlBackground.Update()

                                End If

                            End If
                        Next i
                    End If
                End If
            End If
        End If

    End Sub


End Class

' Serves the map form's list of animations, which lives in the parallel arrays Animation,
' pctAnimation, lblAnimation and selAnimation, indexed together, with AnimationNum as the count of
' slots in use. Some helpers turn an entry's module ID, auxiliary address and command into display
' text. Others delete, paste or swap entries, keeping the picture and label controls on
' pnlBackground in step with their records. Each control carries its slot index in AccessibleName,
' which SwitchAnimations rewrites and which RefreshLabel and the overlay routines use to index
' ovlAnimation. Deleting and pasting set Modified, which IsModified exposes, and a few members
' find other open map windows by caption.
Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form
#Region "Common"

    ' Animation

    Private Function GetIconAddressAux(ByVal i As Integer, ByVal id As Byte) As String

        ' Formats the auxiliary address according to the auxiliary module ID. I/O and device types
        ' give "add:channel.point", 48 and 64 give "add:channel", and memory types fold address
        ' and point into one number. For example, with ModuleAddAux 2 and ModulePointAux 5, 112
        ' gives (2-1)*16+5 = 21, 128 gives 37, and 176 gives 2*256+5 = 517. Format(x, "") yields
        ' the plain default text of the number.
        Select Case id
            Case 16, 32     '10H,20H = DI/DO
                GetIconAddressAux = Format(Animation(i).ModuleAddAux, "") & ":" & Format(Animation(i).ModuleChannelAux, "") & "." & Format(Animation(i).ModulePointAux, "")
            Case 48, 64     'VIRTUAIS 30H,40H
                GetIconAddressAux = Format(Animation(i).ModuleAddAux, "") & ":" & Format(Animation(i).ModuleChannelAux, "")
            Case 36, 52, 243, 175      'DFTP,DFTR,DFDV,DF8RIT
                GetIconAddressAux = Format(Animation(i).ModuleAddAux, "") & ":" & Format(Animation(i).ModuleChannelAux, "") & "." & Format(Animation(i).ModulePointAux, "")
            Case 10, 15, 95     'DF8RIT/DF4RI, DFCK, DFCC
                GetIconAddressAux = Format(Animation(i).ModuleAddAux, "") & ":" & Format(Animation(i).ModuleChannelAux, "") & "." & Format(Animation(i).ModulePointAux, "")
            Case 112    'MEMXB 70H
                GetIconAddressAux = Format((Animation(i).ModuleAddAux - 1) * 16 + Animation(i).ModulePointAux, "")
            Case 128          'MEMWB 80H
                GetIconAddressAux = Format(Animation(i).ModuleAddAux * 16 + Animation(i).ModulePointAux, "")
            Case 176    'MEMW B0H
                GetIconAddressAux = Format(Animation(i).ModuleAddAux * 256 + Animation(i).ModulePointAux, "")
            Case 96  'TELA 60H
                GetIconAddressAux = "-"
            Case 80    'TEXTO 50H
                GetIconAddressAux = "-"
            Case 144   'FA1 90H
                GetIconAddressAux = Format(Animation(i).ModuleAddAux, "")
            Case Else
                GetIconAddressAux = "-"
        End Select

    End Function

    ''' <summary>
    ''' Names a module ID for display: some IDs give fixed text, others an entry from LMsg. 0 and
    ''' 255 share one message, and an unknown ID yields an empty string rather than an error.
    ''' </summary>
    Public Function GetIconType(ByVal id As Byte) As String
        Select Case id
            Case 16 '10H
                GetIconType = LMsg(29)
            Case 48 '30H
                GetIconType = LMsg(30)
            Case 32 '20H
                GetIconType = LMsg(31)
            Case 64 '40H
                GetIconType = LMsg(32)
            Case 36 '24H
                GetIconType = "DFTP"
            Case 52 '34H
                GetIconType = "DFTR"
            Case 10 '0AH
                GetIconType = "DF8RIT/DF4RI"
            Case 243 'F3H
                GetIconType = "DFDV"
            Case 175 'AFH
                GetIconType = "DFCT/DF8RIT"
            Case 15   '0FH
                GetIconType = "DFCK"
            Case 95   '5FH
                GetIconType = "DFCC"
            Case 112 '70H
                GetIconType = LMsg(34)
            Case 128 '80H
                GetIconType = LMsg(35)
            Case 176 'B0H
                GetIconType = LMsg(168)
            Case 96 '60H
                GetIconType = LMsg(36)
            Case 80 '50H
                GetIconType = LMsg(37)
            Case 144 '90H
                GetIconType = LMsg(73)
            Case 160 'A0H
                GetIconType = LMsg(103)
            Case 0, 255
                GetIconType = LMsg(98)
            Case Else
                GetIconType = ""
        End Select
    End Function

    Private Function GetIconCommand(ByVal cmd As Byte, ByVal i As Integer) As String
        ' For module ID &H50 the icon's own off-text, turned from bytes into a string, is shown
        ' whatever cmd is.
        If Animation(i).ModuleID = &H50 Then
            GetIconCommand = ByteArrayToString(Animation(i).IconOffText)
            Exit Function
        End If

        ' Commands 10 to 12 append the entry's Value to their message. Case order does not matter
        ' because each value appears only once, so 14 may sit between 2 and 3.
        Select Case cmd
            Case 0
                GetIconCommand = LMsg(55)
            Case 1
                GetIconCommand = LMsg(56)
            Case 2
                GetIconCommand = LMsg(57)
            Case 14
                GetIconCommand = LMsg(58)
            Case 3
                GetIconCommand = LMsg(59)
            Case 4
                GetIconCommand = LMsg(60)
            Case 5
                GetIconCommand = LMsg(61)
            Case 6
                GetIconCommand = LMsg(62)
            Case 7
                GetIconCommand = LMsg(63)
            Case 8
                GetIconCommand = LMsg(64)
            Case 9
                GetIconCommand = LMsg(65)
            Case 10
                GetIconCommand = LMsg(66) & Format(Animation(i).Value, "")
            Case 11
                GetIconCommand = LMsg(67) & Format(Animation(i).Value, "")
            Case 12
                GetIconCommand = LMsg(68) & Format(Animation(i).Value, "")
            Case 13
                GetIconCommand = LMsg(69)
            Case 16
                GetIconCommand = LMsg(170)
            Case Else
                GetIconCommand = ""
        End Select
    End Function

    ''' <summary>
    ''' Removes slot n by shifting every later entry down one slot. For each i from n, slot i's
    ''' controls are unloaded; if a later entry exists, NewAnimation is set to it and
    ''' LoadAnimation(i) runs. The last slot is only unloaded. Example: with AnimationNum 3 and n =
    ''' 1, slot 1 is reloaded from entry 2, slot 2 is unloaded, and the count becomes 2.
    ''' </summary>
    Private Sub DeleteAnimation(ByVal n As Integer)
        Dim i As Integer

        ' An empty list returns here without touching the count or Modified.
        If AnimationNum = 0 Then Exit Sub

        For i = n To AnimationNum - 1
            UnloadAnimation(i)
            If i < AnimationNum - 1 Then
                NewAnimation = Animation(i + 1)
                LoadAnimation(i)
            End If
        Next i

        AnimationNum = AnimationNum - 1
        Modified = True
    End Sub

    Private Sub PasteAnimation(ByVal x As Integer, ByVal y As Integer)
        ' Pasting stops once the count reaches the array's upper bound.
        If AnimationNum >= UBound(Animation) Then Exit Sub

        ' After AddAnimation, the new entry and its controls are at index AnimationNum - 1, which
        ' every line below uses.
        AddAnimation()

        ' Clamps the drop point so the whole picture stays on the panel. Negatives go to 0, then
        ' anything past the far edge is pulled back. Example: a panel 800 wide and a picture 64
        ' wide turn x = 780 into 736.
        If y < 0 Then y = 0
        If x < 0 Then x = 0

        If y > pnlBackground.Height - pctAnimation(AnimationNum - 1).Height Then y = pnlBackground.Height - pctAnimation(AnimationNum - 1).Height
        If x > pnlBackground.Width - pctAnimation(AnimationNum - 1).Width Then x = pnlBackground.Width - pctAnimation(AnimationNum - 1).Width

        pctAnimation(AnimationNum - 1).Top = y
        pctAnimation(AnimationNum - 1).Left = x

        ' The record keeps the picture's bounds, with X0/Y0 as the top-left corner and X1/Y1 as
        ' the right and bottom edges, matching where the control now sits.
        Animation(AnimationNum - 1).ImageY0 = pctAnimation(AnimationNum - 1).Top
        Animation(AnimationNum - 1).ImageX0 = pctAnimation(AnimationNum - 1).Left
        Animation(AnimationNum - 1).ImageY1 = pctAnimation(AnimationNum - 1).Top + pctAnimation(AnimationNum - 1).Height
        Animation(AnimationNum - 1).ImageX1 = pctAnimation(AnimationNum - 1).Left + pctAnimation(AnimationNum - 1).Width

        ' When bit 1 of NewAnimation.Flag is set, the label keeps its offset from the picture as
        ' stored in NewAnimation. For example, TextY0 110 and ImageY0 100 put the label 10 px
        ' below the pasted y. The label is then clamped to the panel like the picture. Otherwise
        ' the label starts at the picture's corner.
        If NewAnimation.Flag And 1 Then
            lblAnimation(AnimationNum - 1).Top = y + (NewAnimation.TextY0 - NewAnimation.ImageY0)
            lblAnimation(AnimationNum - 1).Left = x + (NewAnimation.TextX0 - NewAnimation.ImageX0)
            If lblAnimation(AnimationNum - 1).Top < 0 Then lblAnimation(AnimationNum - 1).Top = 0
            If lblAnimation(AnimationNum - 1).Left < 0 Then lblAnimation(AnimationNum - 1).Left = 0
            If lblAnimation(AnimationNum - 1).Top > pnlBackground.Height - lblAnimation(AnimationNum - 1).Height Then lblAnimation(AnimationNum - 1).Top = pnlBackground.Height - lblAnimation(AnimationNum - 1).Height
            If lblAnimation(AnimationNum - 1).Left > pnlBackground.Width - lblAnimation(AnimationNum - 1).Width Then lblAnimation(AnimationNum - 1).Left = pnlBackground.Width - lblAnimation(AnimationNum - 1).Width
        Else
            lblAnimation(AnimationNum - 1).Top = y
            lblAnimation(AnimationNum - 1).Left = x
        End If

        ' Writes the label's final position back into the entry's text coordinates.
        SaveTextPosition(AnimationNum - 1, lblAnimation(AnimationNum - 1))

        Modified = True
    End Sub

    ''' <summary>
    ''' Keeps the copied coordinates and moves the picture or label only when its right or bottom
    ''' edge lies past the panel, and then by exactly the overflow. Example: ImageX1 850 on a panel
    ''' 800 wide shifts the picture 50 px left and recomputes X0 and X1.
    ''' </summary>
    Private Sub PasteAnimationSamePosition()
        Dim pct As PictureBox
        Dim lbl As Label
        Dim i As Integer

        If AnimationNum >= UBound(Animation) Then Exit Sub

        AddAnimation()

        i = AnimationNum - 1

        'PICTURE
        pct = pctAnimation(i)
        If Animation(i).ImageX1 > pnlBackground.Width Then
            pct.Left = pct.Left - (Animation(i).ImageX1 - pnlBackground.Width)
            Animation(i).ImageX0 = pct.Left
            Animation(i).ImageX1 = pct.Left + pct.Width
        End If
        If Animation(i).ImageY1 > pnlBackground.Height Then
            pct.Top = pct.Top - (Animation(i).ImageY1 - pnlBackground.Height)
            Animation(i).ImageY0 = pct.Top
            Animation(i).ImageY1 = pct.Top + pct.Height
        End If

        'LABEL
        lbl = lblAnimation(i)
        If Animation(i).TextX1 > pnlBackground.Width Then
            lbl.Left = lbl.Left - (Animation(i).TextX1 - pnlBackground.Width)
            Animation(i).TextX0 = lbl.Left
            Animation(i).TextX1 = lbl.Left + lbl.Width
        End If
        If Animation(i).TextY1 > pnlBackground.Height Then
            lbl.Top = lbl.Top - (Animation(i).TextY1 - pnlBackground.Height)
            Animation(i).TextY0 = lbl.Top
            Animation(i).TextY1 = lbl.Top + lbl.Height
        End If

        Modified = True
    End Sub

    ''' <summary>
    ''' Finds the open MDI child whose caption matches s, ignoring case, and returns its window
    ''' handle, or 0 when none matches. Each child is treated as a frmMap so that its CaptionText
    ''' can be read.
    ''' </summary>
    Function IsMapOpened(ByVal s As String) As IntPtr
        Dim mdi As frmMap
        Dim Map As Form

        For Each Map In My.Forms.mdiGraphics.MdiChildren
            mdi = Map
            If UCase(mdi.CaptionText) = UCase(s) Then
                IsMapOpened = mdi.Handle
                Exit Function
            End If
        Next Map
        IsMapOpened = 0
    End Function

    ''' <summary>
    ''' Uses the same case-insensitive caption match as IsMapOpened and brings only the first match
    ''' to the front. It does nothing if no window matches.
    ''' </summary>
    Sub DoBringToFront(ByVal s As String)
        Dim mdi As frmMap
        Dim Map As Form

        For Each Map In My.Forms.mdiGraphics.MdiChildren
            mdi = Map
            If UCase(mdi.CaptionText) = UCase(s) Then
                mdi.BringToFront()
                Exit Sub
            End If
        Next Map
    End Sub

    ''' <summary>
    ''' Swaps slots i and j in all four parallel arrays so that record, picture, label and selection
    ''' stay together. It then rewrites each control's AccessibleName to its new index, because
    ''' handlers and ovlAnimation read the slot index from that property. Option Strict Off lets the
    ''' Integer go into the String property.
    ''' </summary>
    Public Sub SwitchAnimations(ByVal i As Integer, ByVal j As Integer)
        Dim tanimation As t_ANIMATION
        Dim tpct As PictureBox
        Dim tlbl As Label
        Dim tlsel As Boolean

        tanimation = Animation(i)
        tpct = pctAnimation(i)
        tlbl = lblAnimation(i)
        tlsel = selAnimation(i)

        Animation(i) = Animation(j)
        pctAnimation(i) = pctAnimation(j)
        lblAnimation(i) = lblAnimation(j)
        selAnimation(i) = selAnimation(j)

        Animation(j) = tanimation
        pctAnimation(j) = tpct
        lblAnimation(j) = tlbl
        selAnimation(j) = tlsel

        pctAnimation(i).AccessibleName = i
        lblAnimation(i).AccessibleName = i
        pctAnimation(j).AccessibleName = j
        lblAnimation(j).AccessibleName = j
    End Sub

    ''' <summary>
    ''' Makes the label look transparent. It hides the label, repaints the panel, copies the screen
    ''' pixels now under the label into a bitmap, and sets that bitmap as the label's image. With
    ''' HideOverlap, labels that intersect it are hidden too, so they are not captured, and are
    ''' remembered in ovlAnimation. The method returns early for a label with no index, a hidden
    ''' label, or a zero width or height, which a Bitmap cannot be created with.
    ''' </summary>
    Private Sub RefreshLabel(ByRef lbl As Label, ByVal x As Integer, ByVal y As Integer, Optional ByVal HideOverlap As Boolean = False)
        Dim r1, r2 As Rectangle
        Dim c As Control

        If lbl.AccessibleName Is Nothing Then Exit Sub
        If Not lbl.Visible Then Exit Sub
        If lbl.Width = 0 Then Exit Sub
        If lbl.Height = 0 Then Exit Sub
        ' Mono sizes a label to its text without its border (the pressed or selected frame) and
        ' then draws no text; the border's height is added, as Windows does.
        lbl.MinimumSize = New Size(0, TextRenderer.MeasureText(lbl.Text, lbl.Font).Height + lbl.Height - lbl.ClientSize.Height)

        r1 = New Rectangle(lbl.Left, lbl.Top, lbl.Width, lbl.Height)
        Dim location As New Point(x, y)
        Dim BmpREC As New Bitmap(lbl.Width, lbl.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        lbl.Hide()

        ' Only labels still visible are flagged, so the restore loop below shows again exactly
        ' those hidden here.
        If HideOverlap Then
            For Each c In pnlBackground.Controls
                If TypeOf c Is Label Then
                    r2 = New Rectangle(c.Left, c.Top, c.Width, c.Height)
                    If r1.IntersectsWith(r2) Then
                        If c.Visible Then
                            ovlAnimation(c.AccessibleName) = True
                            c.Hide()
                        End If
                    End If
                End If
            Next c
        End If

        ' Forces the panel to repaint now, so the screen shows the background without the hidden
        ' labels before the capture.
        pnlBackground.Update()

        Dim g As Graphics = Graphics.FromImage(BmpREC)
        ' PointToScreen(location) minus location is the screen position of the label's client
        ' origin, and a label-sized block is copied from there.
        g.CopyFromScreen(lbl.PointToScreen(location).X - location.X, lbl.PointToScreen(location).Y - location.Y, 0, 0, New Size(lbl.Width, lbl.Height))
        g.Dispose()
        ' The previous image is disposed only after the new one is set, so the label never points
        ' at a disposed bitmap.
        Dim oldImage As Image = lbl.Image
        lbl.Image = BmpREC
        If oldImage IsNot Nothing Then oldImage.Dispose()
        lbl.BringToFront()
        lbl.Show()

        ' Shows the labels hidden above again and clears their flags, so ovlAnimation ends all
        ' False for them.
        If HideOverlap Then
            For Each c In pnlBackground.Controls
                If TypeOf c Is Label Then
                    If ovlAnimation(c.AccessibleName) Then
                        c.Show()
                        ovlAnimation(c.AccessibleName) = False
                    End If
                End If
            Next c
        End If

        pnlBackground.Update()
    End Sub

    ''' <summary>
    ''' Flags in ovlAnimation every label on the panel that intersects the picture being moved
    ''' (pctToMove) or its label (lblToMove). Flags are only set here, never cleared.
    ''' </summary>
    Private Sub SetOverlayToPicture()
        Dim r1, r2 As Rectangle
        Dim c As Control

        If pctToMove Is Nothing Then Exit Sub

        r1 = New Rectangle(pctToMove.Left, pctToMove.Top, pctToMove.Width, pctToMove.Height)
        For Each c In pnlBackground.Controls
            If TypeOf c Is Label Then
                r2 = New Rectangle(c.Left, c.Top, c.Width, c.Height)
                If r1.IntersectsWith(r2) Then
                    ovlAnimation(c.AccessibleName) = True
                End If
            End If
        Next c

        r1 = New Rectangle(lblToMove.Left, lblToMove.Top, lblToMove.Width, lblToMove.Height)
        For Each c In pnlBackground.Controls
            If TypeOf c Is Label Then
                r2 = New Rectangle(c.Left, c.Top, c.Width, c.Height)
                If r1.IntersectsWith(r2) Then
                    ovlAnimation(c.AccessibleName) = True
                End If
            End If
        Next c
    End Sub

    ''' <summary>
    ''' Same as SetOverlayToPicture, but only for labels that intersect the label being moved.
    ''' </summary>
    Private Sub SetOverlayToLabel()
        Dim r1, r2 As Rectangle
        Dim c As Control

        If lblToMove Is Nothing Then Exit Sub

        r1 = New Rectangle(lblToMove.Left, lblToMove.Top, lblToMove.Width, lblToMove.Height)
        For Each c In pnlBackground.Controls
            If TypeOf c Is Label Then
                r2 = New Rectangle(c.Left, c.Top, c.Width, c.Height)
                If r1.IntersectsWith(r2) Then
                    ovlAnimation(c.AccessibleName) = True
                End If
            End If
        Next c
    End Sub

    ''' <summary>
    ''' Default property indexed by (a, t): True when any animation uses address a within address
    ''' class t. The main module ID is checked first, then the auxiliary one. Class 5 matches any
    ''' entry of type 112 whatever a is. For 128, ModuleAdd is divided by 8, so 19\8 = 2 matches a =
    ''' 2. For 176, \ binds tighter than +, so Add 3 and Point 200 give 6 + 1 = 7. An empty list
    ''' gives False.
    ''' </summary>
    Default Public ReadOnly Property ModuleIsPresent(ByVal a As Integer, ByVal t As Integer) As Boolean
        Get
            Dim i As Integer

            For i = 0 To AnimationNum - 1

                Select Case Animation(i).ModuleID
                    Case 16, 48
                        If t = 0 Then
                            If Animation(i).ModuleAdd = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 32, 64, 36, 52, 10, 243, 175
                        If t = 1 Then
                            If Animation(i).ModuleAdd = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 15
                        If t = 3 Then
                            If Animation(i).ModuleAdd = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 95
                        If t = 4 Then
                            If Animation(i).ModuleAdd = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 112    'MB
                        If t = 5 Then   'ADR
                            ModuleIsPresent = True
                            Exit Property
                        End If

                    Case 128    'BIT
                        If t = 6 Then   'ADR
                            If (Animation(i).ModuleAdd \ 8) = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 176    'W
                        If t = 7 Then   'ADR
                            If ((2 * Animation(i).ModuleAdd) + Animation(i).ModulePoint \ 128) = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                End Select

                ' The auxiliary ID is tested only for classes 1, 5, 6 and 7, using the Aux address
                ' fields.
                Select Case Animation(i).ModuleIDAux
                    Case 32, 64, 36, 52, 10, 243, 175
                        If t = 1 Then
                            If Animation(i).ModuleAddAux = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 112    'MB
                        If t = 5 Then   'ADR
                            ModuleIsPresent = True
                            Exit Property
                        End If

                    Case 128    'BIT
                        If t = 6 Then   'ADR
                            If (Animation(i).ModuleAddAux \ 8) = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If

                    Case 176  'W
                        If t = 7 Then   'ADR
                            If ((2 * Animation(i).ModuleAddAux) + Animation(i).ModulePointAux \ 128) = a Then
                                ModuleIsPresent = True
                                Exit Property
                            End If
                        End If
                End Select
            Next
            ModuleIsPresent = False
        End Get
    End Property

    ' This function return the file name opened
    Public ReadOnly Property File() As String
        Get
            ' Returns the FileName field.
            Return FileName
        End Get
    End Property

    ' This function return the file caption name
    Public ReadOnly Property CaptionText() As String
        Get
            ' The form's Text; IsMapOpened and DoBringToFront match windows on it.
            Return Text
        End Get
    End Property

    ' This property set or return the file is modified or not
    Property IsModified() As Boolean
        Get
            ' Wraps the Modified flag that deleting and pasting set to True.
            Return Modified
        End Get
        Set(ByVal value As Boolean)
            Modified = value
        End Set
    End Property
#End Region

End Class

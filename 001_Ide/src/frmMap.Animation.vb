' Builds, rebuilds and tears down the on-screen controls for one animation slot of the map form,
' and keeps the module polling list of mdiGraphics in step with them. AddAnimation and
' LoadAnimation take the record staged in NewAnimation, store it in Animation(i), create a
' PictureBox and a Label for the slot and call SetAnimation. SetAnimation lays them out and, for
' built-in widgets, nests a bar graph, slider, color picker or web frame inside the picture box.
' It also registers the record's main and auxiliary modules for polling. UnloadAnimation reverses
' each step, reading the stored Animation(i) record to unhook events, dispose controls and remove
' the same polling entries. The arrays pctAnimation, lblAnimation and Animation share one index
' per slot.
Option Explicit On

Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.PowerPacks.Vs
Imports System.Drawing.Text

Partial Class frmMap
    Inherits System.Windows.Forms.Form

#Region "Animation"

    ''' <summary>
    ''' Reads its settings from NewAnimation rather than Animation(n), so callers must stage the
    ''' record there first; only the &amp;H60 check touches Animation(n). An exit in the first
    ''' Select leaves the slot's existing controls untouched. The Case Else of the built-in Select
    ''' exits after the picture box was already cleared and resized, and skips the label and polling
    ''' steps.
    ''' </summary>
    Public Sub SetAnimation(ByVal n As Integer)
        Dim aux2 As String, ModuleAdd As Byte, ModulePoint As Byte, ModuleID As Byte
        Dim v As ucVBarGraph, h As ucHBarGraph, hs As ucHSlider, vs As ucVSlider, rp As ucLinearColorPicker, rc As ucCircularColorPicker, fr As ucWebFrame
        Dim fBold As Boolean, fItalic As Boolean
        Dim ffam() As System.Drawing.FontFamily
        Dim fFontFound As Boolean, auxstr As String
        Dim auxn As Single
        Dim allfonts As InstalledFontCollection
        Dim fontfamy As FontFamily
        Dim i As Integer
        Dim regularfont, boldfont, italicfont, regularitalicfont As System.Drawing.Font

        ModuleAdd = NewAnimation.ModuleAdd
        ModulePoint = NewAnimation.ModulePoint
        ModuleID = NewAnimation.ModuleID

        'Only allow 'Command configuration' on configured modules
        Select Case ModuleID
            ' A module ID of 0 or &HFF passes only for built-in ID 13, the web frame. Neither ID
            ' has a case in the polling Selects below.
            Case 0, &HFF
                If NewAnimation.BuiltInID <> 13 Then Exit Sub
            ' These IDs pass with no extra check. &H50, &H90 and &HA0 pass but have no polling
            ' case below.
            Case &H10, &H30, &H20, &H40, &H24, &H34, &HA, &HF3, &HAF, &HF, &H5F, &H70, &H80, &HB0, &H50, &H90, &HA0
            Case &H60
                ' &H60 is refused when flag bit &H40 is set and either the form caption or the
                ' record description, compared in lower case, names the index page. The bit is
                ' then cleared on the stored Animation(n), not on NewAnimation, before leaving.
                If (Animation(n).Flag And &H40) <> 0 AndAlso (LCase(Me.Text) = "index.bdm" Or LCase(GetDescription(NewAnimation)) = "index") Then
                    MsgBox(LMsg(128), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BDGraph")
                    Animation(n).Flag = Animation(n).Flag And Not &H40
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select

        ' Resets the picture box before rebuilding, so a second call for the same slot replaces
        ' the widget or image instead of stacking another.
        pctAnimation(n).Controls.Clear()
        pctAnimation(n).Image = Nothing

        ' Three layouts are possible: a built-in widget when BuiltInID is nonzero, otherwise a
        ' picture when Flag bit &H1 is set, otherwise a hidden picture box. Size is the difference
        ' of the corners, so ImageX0 = 10 and ImageX1 = 110 give a width of 100.
        If NewAnimation.BuiltInID <> 0 Then
            pctAnimation(n).Top = NewAnimation.ImageY0
            pctAnimation(n).Left = NewAnimation.ImageX0
            pctAnimation(n).Width = NewAnimation.ImageX1 - NewAnimation.ImageX0
            pctAnimation(n).Height = NewAnimation.ImageY1 - NewAnimation.ImageY0
            pctAnimation(n).ContextMenuStrip = mnuAnimationPopup
            pctAnimation(n).BackColor = Color.Transparent
            ' The hand cursor marks an animation that has a command. Unlike the picture branch, it
            ' is not set back to Default here.
            If NewAnimation.Command <> 0 Then pctAnimation(n).Cursor = Cursors.Hand

            Select Case NewAnimation.BuiltInID
                Case 1
                    v = New ucVBarGraph
                    pctAnimation(n).Controls.Add(v)
                    v.Top = 0
                    v.Left = 0
                    v.Width = pctAnimation(n).Width
                    v.Height = pctAnimation(n).Height
                    v.Color = Color.FromArgb(NewAnimation.BuiltinColor1)
                    v.BarColor = Color.FromArgb(NewAnimation.BuiltinColor2)
                    v.BorderColor = Color.FromArgb(NewAnimation.BuiltinColor3)
                    v.GradientBarColor = Color.FromArgb(NewAnimation.BuiltinColor4)
                    ' Bar graphs are shown at a fixed value of 50, with no event handlers
                    ' attached.
                    v.Value = 50
                    v.Visible = True

                Case 2
                    h = New ucHBarGraph
                    pctAnimation(n).Controls.Add(h)
                    h.Top = 0
                    h.Left = 0
                    h.Width = pctAnimation(n).Width
                    h.Height = pctAnimation(n).Height
                    h.Color = Color.FromArgb(NewAnimation.BuiltinColor1)
                    h.BarColor = Color.FromArgb(NewAnimation.BuiltinColor2)
                    h.BorderColor = Color.FromArgb(NewAnimation.BuiltinColor3)
                    h.GradientBarColor = Color.FromArgb(NewAnimation.BuiltinColor4)
                    h.Value = 50
                    h.Visible = True

                Case 3, 6, 7, 16
                    hs = New ucHSlider
                    ' ScaleFactor by ID: 6 gives 0.5, 3 gives 1, 16 gives 1.5 and 7 falls through
                    ' to 2. Only the horizontal slider receives ProjectTarget through SetImage.
                    If NewAnimation.BuiltInID = 6 Then hs.ScaleFactor = 0.5 Else If NewAnimation.BuiltInID = 3 Then hs.ScaleFactor = 1 Else If NewAnimation.BuiltInID = 16 Then hs.ScaleFactor = 1.5 Else hs.ScaleFactor = 2
                    hs.SetImage = ProjectTarget
                    pctAnimation(n).Controls.Add(hs)
                    hs.Top = 0
                    hs.Left = 0
                    hs.Width = pctAnimation(n).Width
                    hs.Height = pctAnimation(n).Height
                    hs.SlideColor = Color.FromArgb(NewAnimation.BuiltinColor1)
                    hs.TextColor = Color.FromArgb(NewAnimation.BuiltinColor2)
                    hs.Value = "0"
                    hs.MoveTo = 0
                    hs.Visible = True
                    ' UnloadAnimation detaches these four handlers under IDs &H3, &H6, &H7 and
                    ' &H10, so a new slider ID added here needs the matching case there.
                    AddHandler hs.MouseDown, AddressOf HSlider_MouseDown
                    AddHandler hs.MouseMove, AddressOf HSlider_MouseMove
                    AddHandler hs.MouseUp, AddressOf HSlider_MouseUp
                    AddHandler hs.KnobPosition, AddressOf HSlider_KnobPosition

                Case 10, 11, 12, 17
                    vs = New ucVSlider
                    ' ID 11 gives 0.5, 10 gives 1, 17 gives 1.5 and 12 falls through to 2.
                    If NewAnimation.BuiltInID = 11 Then vs.ScaleFactor = 0.5 Else If NewAnimation.BuiltInID = 10 Then vs.ScaleFactor = 1 Else If NewAnimation.BuiltInID = 17 Then vs.ScaleFactor = 1.5 Else vs.ScaleFactor = 2
                    pctAnimation(n).Controls.Add(vs)
                    vs.Top = 0
                    vs.Left = 0
                    vs.Width = pctAnimation(n).Width
                    vs.Height = pctAnimation(n).Height
                    vs.SlideColor = Color.FromArgb(NewAnimation.BuiltinColor1)
                    vs.TextColor = Color.FromArgb(NewAnimation.BuiltinColor2)
                    vs.Value = "0"
                    vs.MoveTo = 0
                    vs.Visible = True
                    AddHandler vs.MouseDown, AddressOf VSlider_MouseDown
                    AddHandler vs.MouseMove, AddressOf VSlider_MouseMove
                    AddHandler vs.MouseUp, AddressOf VSlider_MouseUp
                    AddHandler vs.KnobPosition, AddressOf VSlider_KnobPosition

                Case &H4, &H8
                    rp = New ucLinearColorPicker
                    ' ID 4 scales by 1 and ID 8 by 2. The cross cursor set below replaces any hand
                    ' cursor set above.
                    If NewAnimation.BuiltInID = 4 Then rp.ScaleFactor = 1 Else rp.ScaleFactor = 2
                    pctAnimation(n).Controls.Add(rp)
                    rp.Top = 0
                    rp.Left = 0
                    rp.Width = pctAnimation(n).Width
                    rp.Height = pctAnimation(n).Height
                    rp.Visible = True
                    AddHandler rp.MouseDown, AddressOf LinearColorPicker_MouseDown
                    AddHandler rp.MouseMove, AddressOf LinearColorPicker_MouseMove
                    AddHandler rp.MouseUp, AddressOf LinearColorPicker_MouseUp
                    pctAnimation(n).Cursor = Cursors.Cross

                Case &H5, &H9
                    rc = New ucCircularColorPicker
                    ' ID 5 scales by 1 and ID 9 by 2. As with the linear picker, the cursor
                    ' becomes a cross whatever the command.
                    If NewAnimation.BuiltInID = 5 Then rc.ScaleFactor = 1 Else rc.ScaleFactor = 2
                    pctAnimation(n).Controls.Add(rc)
                    rc.Top = 0
                    rc.Left = 0
                    rc.Width = pctAnimation(n).Width
                    rc.Height = pctAnimation(n).Height
                    rc.Visible = True
                    AddHandler rc.MouseDown, AddressOf CircularColorPicker_MouseDown
                    AddHandler rc.MouseMove, AddressOf CircularColorPicker_MouseMove
                    AddHandler rc.MouseUp, AddressOf CircularColorPicker_MouseUp
                    pctAnimation(n).Cursor = Cursors.Cross

                Case &HD
                    fr = New ucWebFrame
                    pctAnimation(n).Controls.Add(fr)
                    fr.Top = 0
                    fr.Left = 0
                    fr.Width = pctAnimation(n).Width
                    fr.Height = pctAnimation(n).Height
                    fr.FrameColor = Color.FromArgb(NewAnimation.BuiltinColor1)
                    ' BuiltInFlag bit &H4 hides the border. The frame's address is the record's
                    ' description text.
                    If (NewAnimation.BuiltInFlag And &H4) = 0 Then fr.ShowBorder = True Else fr.ShowBorder = False
                    fr.Visible = True
                    fr.WebAddress = GetDescription(NewAnimation)
                    AddHandler fr.MouseDown, AddressOf Frame_MouseDown
                    AddHandler fr.MouseMove, AddressOf Frame_MouseMove
                    AddHandler fr.MouseUp, AddressOf Frame_MouseUp

                ' An unknown built-in ID leaves the cleared, resized picture box in its earlier
                ' visibility. It also skips the AccessibleName, the label and the polling
                ' registration.
                Case Else
                    Exit Sub
            End Select

            ' AccessibleName holds the slot index as text. It is written on both the picture box
            ' and the label, so both lead back to the same slot.
            pctAnimation(n).AccessibleName = n
            pctAnimation(n).BringToFront()
            pctAnimation(n).Visible = True

        ElseIf (NewAnimation.Flag And &H1) <> 0 Then
            pctAnimation(n).Top = NewAnimation.ImageY0
            pctAnimation(n).Left = NewAnimation.ImageX0
            pctAnimation(n).Width = NewAnimation.ImageX1 - NewAnimation.ImageX0
            pctAnimation(n).Height = NewAnimation.ImageY1 - NewAnimation.ImageY0
            ' AutoSize lets the loaded image override the width and height just set.
            pctAnimation(n).SizeMode = PictureBoxSizeMode.AutoSize
            pctAnimation(n).ContextMenuStrip = mnuAnimationPopup
            pctAnimation(n).BackColor = Color.Transparent
            If NewAnimation.Command <> 0 Then pctAnimation(n).Cursor = Cursors.Hand Else pctAnimation(n).Cursor = Cursors.Default

            Try
                ' If SetPicture throws, the user sees message 39 with the IconOffName text. The
                ' box then falls back to its ErrorImage and still becomes visible.
                SetPicture(n, 0)
            Catch
                aux2 = ByteArrayToString(NewAnimation.IconOffName)
                MsgBox(LMsg(39) & aux2, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BDGraph")
                pctAnimation(n).Image = pctAnimation(n).ErrorImage
            End Try

            pctAnimation(n).AccessibleName = n
            pctAnimation(n).BringToFront()
            pctAnimation(n).Visible = True
            ' Clears BuiltInFlag on the staged record for every animation that is not built-in.
            NewAnimation.BuiltInFlag = 0

        Else
            pctAnimation(n).Visible = False
            NewAnimation.BuiltInFlag = 0
        End If

        ' Flag bit &H2 turns on the text label. TextFontFlag bit &H1 means bold and bit &H2
        ' italic, so a value of 3 gives bold italic.
        If (NewAnimation.Flag And &H2) <> 0 Then
            fBold = False
            fItalic = False
            auxn = NewAnimation.TextFontSize
            auxstr = ByteArrayToString(NewAnimation.TextFontName)
            If (NewAnimation.TextFontFlag And &H1) <> 0 Then fBold = True
            If (NewAnimation.TextFontFlag And &H2) <> 0 Then fItalic = True

            allfonts = New System.Drawing.Text.InstalledFontCollection
            ffam = allfonts.Families
            fFontFound = False
            ' The stored font name is kept only if an installed family has exactly that name,
            ' compared case-sensitively. Otherwise the first installed family is used.
            For i = 0 To ffam.Length - 1
                If ffam(i).Name = auxstr Then
                    fFontFound = True
                    Exit For
                End If
            Next i
            If Not fFontFound Then auxstr = ffam(0).Name
            ' The families are used here only for their names. They and the collection are
            ' disposed before a new FontFamily is built from the chosen name.
            For i = 0 To ffam.Length - 1
                ffam(i).Dispose()
            Next i
            allfonts.Dispose()

            fontfamy = New System.Drawing.FontFamily(auxstr)
            ' Each style branch swallows Font construction errors, such as a style the family does
            ' not support or a size that is not positive. In that case the label keeps its
            ' previous font.
            If fBold Then
                If fItalic Then
                    Try
                        regularitalicfont = New System.Drawing.Font(fontfamy, auxn, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point)
                        lblAnimation(n).Font = regularitalicfont
                    Catch
                    End Try
                Else
                    Try
                        boldfont = New System.Drawing.Font(fontfamy, auxn, Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                        lblAnimation(n).Font = boldfont
                    Catch
                    End Try
                End If
            Else
                If fItalic Then
                    Try
                        italicfont = New System.Drawing.Font(fontfamy, auxn, Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point)
                        lblAnimation(n).Font = italicfont
                    Catch
                    End Try
                Else
                    Try
                        regularfont = New System.Drawing.Font(fontfamy, auxn, Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                        lblAnimation(n).Font = regularfont
                    Catch
                    End Try
                End If
            End If
            fontfamy.Dispose()
            lblAnimation(n).TextAlign = ContentAlignment.TopLeft

            lblAnimation(n).ForeColor = Color.FromArgb(NewAnimation.TextColor)
            ' The label is placed by its own TextX0 and TextY0 and sizes itself to its text,
            ' independent of the picture box.
            lblAnimation(n).Top = NewAnimation.TextY0
            lblAnimation(n).Left = NewAnimation.TextX0
            lblAnimation(n).AutoSize = True
            lblAnimation(n).ContextMenuStrip = mnuAnimationPopup
            If NewAnimation.Command <> 0 Then lblAnimation(n).Cursor = Cursors.Hand Else lblAnimation(n).Cursor = Cursors.Default
            lblAnimation(n).AccessibleName = n
            lblAnimation(n).Text = ByteArrayToString(NewAnimation.IconOffText)
            lblAnimation(n).BringToFront()
            lblAnimation(n).Visible = True
        Else
            lblAnimation(n).Visible = False
        End If

        ' Registers the main module with mdiGraphics polling. The second argument selects a group
        ' (0, 1, 3, 4, 5, 6 or 7 here) and must match the group UnloadAnimation removes for the
        ' same ID.
        Select Case ModuleID
            Case &H10, &H30
                mdiGraphics.AddModuleToPolling(ModuleAdd, 0, ModuleID)
                ' Pushes an initial status of 65535 for the slot.
                UpdateStatus(n, 65535, 0, 0)

            Case &H20, &H40, &H24, &H34, &HA, &HF3, &HAF
                mdiGraphics.AddModuleToPolling(ModuleAdd, 1, ModuleID)
                UpdateStatus(n, 65535, 0, 0)

            Case &HF
                mdiGraphics.AddModuleToPolling(ModuleAdd, 3, ModuleID)
                ' For &HF the slot is seeded from the DFCK record at this address instead:
                ' MinuteOfTheWeek under code 234 and DayOfTheCentury under code 232.
                UpdateStatus(n, DFCK(ModuleAdd).MinuteOfTheWeek, 234, 0)
                UpdateStatus(n, DFCK(ModuleAdd).DayOfTheCentury, 232, 0)

            Case &H5F
                mdiGraphics.AddModuleToPolling(ModuleAdd, 4, ModuleID)
                ' For &H5F, seven DFCC values for this address are pushed under codes 0 to 6.
                UpdateStatus(n, DFCC(ModuleAdd).Loads, 0, 0)
                UpdateStatus(n, DFCC(ModuleAdd).PPower, 1, 0)
                UpdateStatus(n, DFCC(ModuleAdd).QPower, 2, 0)
                UpdateStatus(n, DFCC(ModuleAdd).APower, 3, 0)
                UpdateStatus(n, DFCC(ModuleAdd).CosFI, 4, 0)
                UpdateStatus(n, DFCC(ModuleAdd).MeanPPower, 5, 0)
                UpdateStatus(n, DFCC(ModuleAdd).MeanQPower, 6, 0)

            Case &H70
                mdiGraphics.AddModuleToPolling(ModuleAdd, 5, ModuleID)
                UpdateStatus(n, 65535, 0, 0)

            Case &H80
                ' Integer division puts eight &H80 addresses into one polling entry: addresses 16
                ' to 23 all register as 2.
                mdiGraphics.AddModuleToPolling(ModuleAdd \ 8, 6, ModuleID)
                UpdateStatus(n, 65535, 0, 0)

            Case &HB0
                ' \ binds tighter than +, so this is 2 * ModuleAdd, plus 1 when ModulePoint is
                ' &H80 or higher and plus 0 otherwise. ModuleAdd 5 with point &H85 gives 11; with
                ' point &H05 it gives 10.
                mdiGraphics.AddModuleToPolling(2 * ModuleAdd + ModulePoint \ &H80, 7, ModuleID)
                UpdateStatus(n, 65535, 0, 0)

        End Select

        ' The auxiliary module uses the same address rules but only for groups 1, 5, 6 and 7, and
        ' no initial status is pushed for it.
        ModuleID = NewAnimation.ModuleIDAux
        ModuleAdd = NewAnimation.ModuleAddAux
        ModulePoint = NewAnimation.ModulePointAux

        Select Case ModuleID
            Case &H20, &H40, &H24, &H34, &HA, &HF3, &HAF
                mdiGraphics.AddModuleToPolling(ModuleAdd, 1, ModuleID)

            Case &H70
                mdiGraphics.AddModuleToPolling(ModuleAdd, 5, ModuleID)

            Case &H80
                mdiGraphics.AddModuleToPolling(ModuleAdd \ 8, 6, ModuleID)

            Case &HB0
                mdiGraphics.AddModuleToPolling(2 * ModuleAdd + ModulePoint \ &H80, 7, ModuleID)

        End Select

    End Sub

    ''' <summary>
    ''' The new controls are created before SetAnimation configures them. Animation(i) is set first
    ''' because the &amp;H60 check in SetAnimation reads Animation(i).Flag. The controls join
    ''' pnlBackground and get their mouse handlers whether or not SetAnimation returned early.
    ''' </summary>
    Public Sub LoadAnimation(ByVal i As Integer)

        pctAnimation(i) = New PictureBox
        lblAnimation(i) = New Label

        Animation(i) = NewAnimation
        SetAnimation(i)

        pnlBackground.Controls.Add(pctAnimation(i))
        pctAnimation(i).BringToFront()

        AddHandler pctAnimation(i).MouseDown, AddressOf pct_MouseDown
        AddHandler pctAnimation(i).MouseMove, AddressOf pct_MouseMove
        AddHandler pctAnimation(i).MouseUp, AddressOf pct_MouseUp
        AddHandler pctAnimation(i).MouseEnter, AddressOf pct_MouseEnter
        ' Only the picture box gets a MouseLeave handler. UnloadAnimation removes exactly these
        ' five handlers and the four label handlers below.
        AddHandler pctAnimation(i).MouseLeave, AddressOf pct_MouseLeave

        pnlBackground.Controls.Add(lblAnimation(i))
        lblAnimation(i).BringToFront()

        AddHandler lblAnimation(i).MouseDown, AddressOf lbl_MouseDown
        AddHandler lblAnimation(i).MouseMove, AddressOf lbl_MouseMove
        AddHandler lblAnimation(i).MouseUp, AddressOf lbl_MouseUp
        AddHandler lblAnimation(i).MouseEnter, AddressOf lbl_MouseEnter

    End Sub

    ''' <summary>
    ''' Copies the module fields out of Animation(i) before the record is cleared, because the
    ''' polling removal at the end needs them. A built-in child is unhooked and disposed only when
    ''' one exists. Bar graphs (IDs 1 and 2) have no case here, matching SetAnimation, which
    ''' attaches no handlers to them.
    ''' </summary>
    Public Sub UnloadAnimation(ByVal i As Integer)
        Dim s As ucHSlider, vs As ucVSlider, rp As ucLinearColorPicker, rc As ucCircularColorPicker, fr As ucWebFrame
        Dim ModuleAdd As Byte, ModulePoint As Byte, ModuleID As Byte
        Dim AuxAdd As Byte, AuxPoint As Byte, AuxID As Byte

        ModuleAdd = Animation(i).ModuleAdd
        ModulePoint = Animation(i).ModulePoint
        ModuleID = Animation(i).ModuleID
        AuxAdd = Animation(i).ModuleAddAux
        AuxPoint = Animation(i).ModulePointAux
        AuxID = Animation(i).ModuleIDAux

        If Animation(i).BuiltInID <> 0 AndAlso pctAnimation(i).Controls.Count > 0 Then

            Select Case Animation(i).BuiltInID
                Case &H3, &H6, &H7, &H10
                    ' When SetAnimation made a control, it is the only child of the picture
                    ' box, because its children are cleared before it is added. The cases here use
                    ' hex for the same IDs, so &H10 is 16 and &HA to &HC are 10 to 12.
                    s = DirectCast(pctAnimation(i).Controls(0), ucHSlider)
                    RemoveHandler s.MouseDown, AddressOf HSlider_MouseDown
                    RemoveHandler s.MouseMove, AddressOf HSlider_MouseMove
                    RemoveHandler s.MouseUp, AddressOf HSlider_MouseUp
                    RemoveHandler s.KnobPosition, AddressOf HSlider_KnobPosition
                    s.Dispose()
                    s = Nothing

                Case &HA, &HB, &HC, &H11
                    vs = DirectCast(pctAnimation(i).Controls(0), ucVSlider)
                    RemoveHandler vs.MouseDown, AddressOf VSlider_MouseDown
                    RemoveHandler vs.MouseMove, AddressOf VSlider_MouseMove
                    RemoveHandler vs.MouseUp, AddressOf VSlider_MouseUp
                    RemoveHandler vs.KnobPosition, AddressOf VSlider_KnobPosition
                    vs.Dispose()
                    vs = Nothing

                Case &H4, &H8
                    rp = DirectCast(pctAnimation(i).Controls(0), ucLinearColorPicker)
                    RemoveHandler rp.MouseDown, AddressOf LinearColorPicker_MouseDown
                    RemoveHandler rp.MouseMove, AddressOf LinearColorPicker_MouseMove
                    RemoveHandler rp.MouseUp, AddressOf LinearColorPicker_MouseUp
                    rp.Dispose()
                    rp = Nothing

                Case &H5, &H9
                    rc = DirectCast(pctAnimation(i).Controls(0), ucCircularColorPicker)
                    RemoveHandler rc.MouseDown, AddressOf CircularColorPicker_MouseDown
                    RemoveHandler rc.MouseMove, AddressOf CircularColorPicker_MouseMove
                    RemoveHandler rc.MouseUp, AddressOf CircularColorPicker_MouseUp
                    rc.Dispose()
                    rc = Nothing

                Case &HD
                    fr = DirectCast(pctAnimation(i).Controls(0), ucWebFrame)
                    RemoveHandler fr.MouseDown, AddressOf Frame_MouseDown
                    RemoveHandler fr.MouseMove, AddressOf Frame_MouseMove
                    RemoveHandler fr.MouseUp, AddressOf Frame_MouseUp
                    fr.Dispose()
                    fr = Nothing

            End Select

        End If

        ' The steps after this mirror LoadAnimation: detach the controls from the panel, remove
        ' their handlers, then drop the polling entries. The entries are found with the same group
        ' and address rules SetAnimation used to add them.
        Animation(i) = Nothing
        pnlBackground.Controls.Remove(pctAnimation(i))

        RemoveHandler pctAnimation(i).MouseDown, AddressOf pct_MouseDown
        RemoveHandler pctAnimation(i).MouseMove, AddressOf pct_MouseMove
        RemoveHandler pctAnimation(i).MouseUp, AddressOf pct_MouseUp
        RemoveHandler pctAnimation(i).MouseEnter, AddressOf pct_MouseEnter
        RemoveHandler pctAnimation(i).MouseLeave, AddressOf pct_MouseLeave

        pnlBackground.Controls.Remove(lblAnimation(i))

        RemoveHandler lblAnimation(i).MouseDown, AddressOf lbl_MouseDown
        RemoveHandler lblAnimation(i).MouseMove, AddressOf lbl_MouseMove
        RemoveHandler lblAnimation(i).MouseUp, AddressOf lbl_MouseUp
        RemoveHandler lblAnimation(i).MouseEnter, AddressOf lbl_MouseEnter

        Select Case ModuleID
            Case &H10, &H30
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd, 0)

            Case &H20, &H40, &H24, &H34, &HA, &HF3, &HAF
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd, 1)

            Case &HF
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd, 3)

            Case &H5F
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd, 4)

            Case &H70
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd, 5)

            Case &H80
                mdiGraphics.RemoveModuleFromPolling(ModuleAdd \ 8, 6)

            Case &HB0
                ' Uses the same formula as SetAnimation, so ModuleAdd 5 with point &H85 removes
                ' entry 11.
                mdiGraphics.RemoveModuleFromPolling(2 * ModuleAdd + ModulePoint \ &H80, 7)

        End Select

        ' The auxiliary module's entries are removed for the same four groups it was added to.
        Select Case AuxID
            Case &H20, &H40, &H24, &H34, &HA, &HF3, &HAF
                mdiGraphics.RemoveModuleFromPolling(AuxAdd, 1)

            Case &H70
                mdiGraphics.RemoveModuleFromPolling(AuxAdd, 5)

            Case &H80
                mdiGraphics.RemoveModuleFromPolling(AuxAdd \ 8, 6)

            Case &HB0
                mdiGraphics.RemoveModuleFromPolling(2 * AuxAdd + AuxPoint \ &H80, 7)

        End Select

        ' The controls are disposed only after every handler is removed and every needed field has
        ' been read. All three arrays are then left empty for this slot.
        pctAnimation(i).Dispose()
        lblAnimation(i).Dispose()

        pctAnimation(i).Image = Nothing
        pctAnimation(i) = Nothing
        lblAnimation(i) = Nothing

    End Sub

    ''' <summary>
    ''' Appends one slot at index AnimationNum from the record staged in NewAnimation, then advances
    ''' the count. The guard compares against UBound: with UBound(Animation) = 100, slots 0 to 99
    ''' can be filled, and the call does nothing once AnimationNum reaches 100.
    ''' </summary>
    Public Sub AddAnimation()

        If AnimationNum >= UBound(Animation) Then Exit Sub

        LoadAnimation(AnimationNum)
        AnimationNum = AnimationNum + 1

    End Sub

#End Region

End Class

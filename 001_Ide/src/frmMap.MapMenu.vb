' Implements the map window's popup-menu actions and the helpers behind them. Background-image and
' rotation-map files are chosen through the shared dlgOpen, visibility and command-enable bit
' groups are set per animation, and the animation list grid and property grid are filled from the
' animation records. State is shared through fields such as Animation, AnimationNum, Info,
' selAnimation, ClipAnimation and EditIndex, and most edits set Modified. Copy fills the 99-slot
' ClipAnimation buffer and records ClipX/ClipY, which the paste handlers use as the offset anchor.
' UpdateList must first run with bInit True to create the rows it later refreshes in place.
Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when an existing file was picked; cancel or a missing file leaves the
    ''' default False, so the caller does not set Modified.
    ''' </summary>
    Public Function SetBackground() As Boolean
        Dim fi As System.IO.FileInfo
        Dim pnlDeltaX As Integer, pnlDeltaY As Integer
        Dim i As Integer

        If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = UserMAPDir & "\img"
        dlgOpen.Filter = LMsg(3)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""

        'se l'utente ha premuto cancel esce
        If dlgOpen.ShowDialog <> DialogResult.OK Then
            dlgOpen.Dispose()
            Exit Function
        End If
        ' The path is normalised to backslashes because every split below searches for the last
        ' "\".
        dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\") ' Mono's dialog gives "/"

        fi = New System.IO.FileInfo(dlgOpen.FileName)
        ' This early exit skips the Dispose call that the cancel branch makes.
        If fi.Exists = False Then
            Exit Function
        End If

        dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
        ' Splits the path at its last backslash. For "C:\maps\img\bg.png" the last "\" is at 12,
        ' so the path becomes "C:\maps\img" after the trailing backslash is trimmed, and the
        ' picture becomes the 18-12=6 chars "bg.png".
        BackGroundPicturePath = LeftStr(fi.ToString, InStrRev(fi.ToString, "\"))
        BackGroundPicturePath = LeftStr(BackGroundPicturePath, Len(BackGroundPicturePath) - 1)
        BackGroundPicture = RightStr(fi.ToString, Len(fi.ToString) - InStrRev(fi.ToString, "\"))
        FilePathName = GetProjectDir(BackGroundPicturePath)

        ' The clamping loop below reads pnlBackground's Width and Height after this reload call.
        Call ReloadBackground()

        ' Pulls back any image or label whose right or bottom edge lies past the panel, keeping
        ' its size. Stored corners are rewritten from the control's new position. Left or top
        ' overflow is not handled.
        For i = 0 To AnimationNum - 1
            'leggi la prossima animazione
            With pctAnimation(i)
                'Se img è troppo a destra correggi la posizione
                If Animation(i).ImageX1 > pnlBackground.Width Then
                    ' Example: panel width 800, ImageX1 850, Left 700, Width 150 gives a delta of
                    ' 50, so Left becomes 650, X0 650 and X1 800. CShort throws OverflowException
                    ' outside -32768..32767.
                    pnlDeltaX = Animation(i).ImageX1 - pnlBackground.Width
                    .Left = .Left - pnlDeltaX
                    Animation(i).ImageX0 = CShort(.Left)
                    Animation(i).ImageX1 = CShort(.Left + .Width)
                End If
                'Se img è troppo in basso correggi la posizione
                If Animation(i).ImageY1 > pnlBackground.Height Then
                    pnlDeltaY = Animation(i).ImageY1 - pnlBackground.Height
                    .Top = .Top - pnlDeltaY
                    Animation(i).ImageY0 = CShort(.Top)
                    Animation(i).ImageY1 = CShort(.Top + .Height)
                End If
            End With
            With lblAnimation(i)
                'Se txt è troppo a destra correggi la posizione
                If Animation(i).TextX1 > pnlBackground.Width Then
                    pnlDeltaX = Animation(i).TextX1 - pnlBackground.Width
                    .Left = .Left - pnlDeltaX
                    Animation(i).TextX0 = CShort(.Left)
                    Animation(i).TextX1 = CShort(.Left + .Width)
                End If
                'Se txt è troppo in basso correggi la posizione
                If Animation(i).TextY1 > pnlBackground.Height Then
                    pnlDeltaY = Animation(i).TextY1 - pnlBackground.Height
                    .Top = .Top - pnlDeltaY
                    Animation(i).TextY0 = CShort(.Top)
                    Animation(i).TextY1 = CShort(.Top + .Height)
                End If
            End With
        Next

        dlgOpen.Dispose()

        Return True

    End Function

    Public Function SetRotationMap() As Boolean
        Dim s As String
        Dim fi As System.IO.FileInfo

        dlgOpen.Filter = LMsg(2)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""

        'se l'utente ha premuto cancel esce
        If dlgOpen.ShowDialog <> DialogResult.OK Then
            dlgOpen.Dispose()
            Exit Function
        End If
        dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\") ' Mono's dialog gives "/"

        fi = New System.IO.FileInfo(dlgOpen.FileName)
        If fi.Exists = False Then
            Exit Function
        End If

        ' Only the file name, without its folder, is stored in Info.RotationMap.
        s = RightStr(fi.ToString, Len(fi.ToString) - InStrRev(fi.ToString, "\"))
        Call StringToByteArray(s, Info.RotationMap)

        dlgOpen.Dispose()

        Return True

    End Function

    Public Function SetMapLanguage() As Boolean
        Dim s As String

        ' The caption is saved and restored so that the language pass over the form cannot replace
        ' the window title.
        s = Me.Text
        Call SetLanguage("JaldaTro", Me, Nothing, Nothing, Me.mnuAnimationPopup, Nothing, Nothing)
        Call SetLanguage("JaldaTro", Me, Nothing, Nothing, Me.mnuMapPopup, Nothing, Nothing)
        Me.Text = s
    End Function

    ''' <summary>
    ''' Removes the 3D frame from every animation picture and label.
    ''' </summary>
    Public Sub DeHiLight()
        Dim i As Integer

        'Togli il prospetto
        For i = 0 To AnimationNum - 1
            pctAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.None
            lblAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.None
        Next
    End Sub

    Public Sub HiLight(ByVal i As Integer, ByVal m As Boolean)

        ' Indexes at or beyond AnimationNum are ignored.
        If i >= AnimationNum Then Exit Sub

        If m = True Then
            pctAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            lblAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Else
            pctAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.None
            lblAnimation(i).BorderStyle = System.Windows.Forms.BorderStyle.None
        End If
        ' Brings the label to the front so it stays drawn above its picture.
        lblAnimation(i).BringToFront()
    End Sub

    ''' <summary>
    ''' Replaces visibility bits 16..20 (&amp;H1F0000) with flag. Flag is ORed in unmasked, so the
    ''' caller must pass only bits inside that group. Example: Flag &amp;H1F0008 with flag
    ''' &amp;H30000 gives &amp;H30008.
    ''' </summary>
    Public Sub SetVisible(ByVal i As Integer, ByVal flag As Integer)
        If i >= AnimationNum Then Exit Sub
        Animation(i).Flag = (Animation(i).Flag And Not &H1F0000) Or flag
        Modified = True
    End Sub

    ''' <summary>
    ''' Same as SetVisible, but for the command-enable group, bits 24..28 (&amp;H1F000000).
    ''' </summary>
    Public Sub SetEnable(ByVal i As Integer, ByVal flag As Integer)
        If i >= AnimationNum Then Exit Sub
        Animation(i).Flag = (Animation(i).Flag And Not &H1F000000) Or flag
        Modified = True
    End Sub

    ''' <summary>
    ''' With bInit True, one grid row is added per entry. With False, the existing rows are
    ''' overwritten by index, so the grid must already hold the same row layout. Columns are number,
    ''' description, type, address, command, aux, visibility and enable.
    ''' </summary>
    Public Sub UpdateList(ByVal dlg As frmList, ByVal bInit As Boolean)
        Dim i As Integer
        Dim s As String

        With dlg.dgvProperties
            ' Rows are addressed by index i, so user sorting would stop them from lining up with
            ' Animation(i).
            For i = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Aggiorna la lista
            For i = 0 To AnimationNum - 1
                'Leggi le informazioni dell'animazione corrente
                'Crea una nuova riga
                If bInit = True Then .Rows.Add()
                'Numero Animazione
                s = Format(i + 1, "")
                ' Padding width follows the last row number, AnimationNum+1, which is the
                ' background row. With AnimationNum 12 and i=4, "5" becomes "05". With 9
                ' animations, the background row is 10, so two digits are used.
                If AnimationNum >= 99 Then
                    s = RightStr("000" & s, 3)
                ElseIf AnimationNum >= 9 Then
                    s = RightStr("00" & s, 2)
                End If
                .Item(0, i).Value = s
                'descrizione
                s = GetDescription(Animation(i))
                If s = "" Then s = "-"
                .Item(1, i).Value = s
                'ModuleID
                s = GetIconType(Animation(i).ModuleID)
                ' Flag bit 3 (value 8) marks a second module. Its type is the high byte of
                ' Command; for Command &H2A05 that is &H2A. The address column then shows that
                ' module's address instead of the primary one.
                If Animation(i).Flag And 8 Then s = s & " + " & GetIconType(CByte(Animation(i).Command \ 256 And &HFF))
                .Item(2, i).Value = s
                'indirizzo
                s = GetIconAddress(i, Animation(i).ModuleID)
                If Animation(i).Flag And 8 Then s = GetIconAddress(i, CByte(Animation(i).Command \ 256 And &HFF))
                .Item(3, i).Value = s
                'comando
                If Animation(i).Command = 15 Then
                    .Item(4, i).Value = GetIconCommand(CByte(Animation(i).CommandAux And &HFF), i)
                    If Animation(i).ModuleIDAux = 96 Then
                        .Item(5, i).Value = GetIconType(Animation(i).ModuleIDAux)
                    Else
                        .Item(5, i).Value = GetIconAddressAux(i, Animation(i).ModuleIDAux)
                    End If
                Else
                    .Item(4, i).Value = GetIconCommand(CByte(Animation(i).Command And &HFF), i)
                    .Item(5, i).Value = ""
                End If
                'Visibility Flags
                s = ""
                ' Letters A,1,2,3,4 map to bits 16..20, matching the mask in SetVisible.
                If Animation(i).Flag And &H10000 Then s = s & "A"
                If Animation(i).Flag And &H20000 Then s = s & "1"
                If Animation(i).Flag And &H40000 Then s = s & "2"
                If Animation(i).Flag And &H80000 Then s = s & "3"
                If Animation(i).Flag And &H100000 Then s = s & "4"
                .Item(6, i).Value = s
                'Command Enable Flags
                s = ""
                ' Letters A,1,2,3,4 map to bits 24..28, matching the mask in SetEnable.
                If Animation(i).Flag And &H1000000 Then s = s & "A"
                If Animation(i).Flag And &H2000000 Then s = s & "1"
                If Animation(i).Flag And &H4000000 Then s = s & "2"
                If Animation(i).Flag And &H8000000 Then s = s & "3"
                If Animation(i).Flag And &H10000000 Then s = s & "4"
                .Item(7, i).Value = s
            Next
            'Aggiungi eventuali menu e pulsanti di background
            i = AnimationNum
            s = ByteArrayToString(Info.RotationMap)
            If s <> "" Then
                If bInit = True Then .Rows.Add()
                .Item(1, i).Value = s
                If (Info.MapFlag And 1) <> 0 Then
                    s = "Lanscape"
                Else
                    s = "Portrait"
                End If
                .Item(2, i).Value = s
                i = i + 1
            End If
            'Aggiungi il Background (cambia anche la descrizione)
            If bInit = True Then .Rows.Add()
            If AnimationNum >= 99 Then
                s = RightStr("000" & CStr(AnimationNum + 1), 3)
            ElseIf AnimationNum >= 9 Then
                s = RightStr("00" & CStr(AnimationNum + 1), 2)
            Else
                ' Reached only for AnimationNum below 9, so AnimationNum+1 is a single digit and
                ' one character suffices.
                s = RightStr("0" & CStr(AnimationNum + 1), 1)
            End If
            .Item(0, i).Value = s
            .Item(1, i).Value = BackGroundPicture
            .Item(2, i).Value = LMsg(152)
        End With

    End Sub

    Public Sub EnableAllAnimations(ByVal dlg As frmList)
        Dim i As Integer

        With dlg.dgvProperties
            For i = 0 To AnimationNum - 1
                ' Sets all five command-enable bits on every animation without touching other Flag
                ' bits.
                Animation(i).Flag = Animation(i).Flag Or &H1F000000
            Next
        End With

        Modified = True
    End Sub

    Public Sub VisibleAllAnimations(ByVal dlg As frmList)
        Dim i As Integer

        With dlg.dgvProperties
            For i = 0 To AnimationNum - 1
                ' Sets all five visibility bits on every animation without touching other Flag
                ' bits.
                Animation(i).Flag = Animation(i).Flag Or &H1F0000
            Next
        End With

        Modified = True
    End Sub

    ''' <summary>
    ''' Appends one Database record for each animation whose ModuleID is in the listed set. Other
    ''' animations are skipped.
    ''' </summary>
    Public Sub UpdateDatabase()
        Dim i As Integer, j As Integer

        For i = 0 To AnimationNum - 1
            If Animation(i).ModuleID = 16 Or Animation(i).ModuleID = 48 Or Animation(i).ModuleID = 32 Or Animation(i).ModuleID = 64 Or _
               Animation(i).ModuleID = 36 Or Animation(i).ModuleID = 52 Or Animation(i).ModuleID = 10 Or Animation(i).ModuleID = 243 Or _
               Animation(i).ModuleID = 175 Or Animation(i).ModuleID = 112 Or Animation(i).ModuleID = 128 Or Animation(i).ModuleID = 176 Then
                ' The record is written into the old last slot j after the array grows by one.
                ' Each append therefore leaves an unfilled trailing element, and Database must
                ' already be allocated for UBound to work.
                j = UBound(Database)
                ReDim Preserve Database(j + 1)
                'FrameAnimation=i, modalità caratteristica di quelle uscite in busy su DB&
                Database(j).AnimationNum = i
                Database(j).ModuleID = Animation(i).ModuleID
                Database(j).ModuleAdd = Animation(i).ModuleAdd
                Database(j).ModuleChannel = Animation(i).ModuleChannel
                Database(j).ModulePoint = Animation(i).ModulePoint
                Database(j).Description = GetDescription(Animation(i))
                Database(j).BuiltInID = Animation(i).BuiltInID
                Database(j).ModuleIDAux = Animation(i).ModuleIDAux
                Database(j).ModuleAddAux = Animation(i).ModuleAddAux
                Database(j).ModuleChannelAux = Animation(i).ModuleChannelAux
                Database(j).ModulePointAux = Animation(i).ModulePointAux
                ' Every record added here is tagged with the current map's FileName.
                Database(j).FileName = FileName
            End If
        Next
    End Sub

    Public Sub HiLiRow(ByVal dlg As Ide.frmList, ByVal r As Integer, ByVal sel As Boolean)
        ' Only the description cell (column 1) of row r is selected or cleared.
        dlg.dgvProperties.Item(1, r).Selected = sel
    End Sub

    ''' <summary>
    ''' Copies PropertyAnimation into AnimationProperty, converting stored byte arrays to strings
    ''' and stored ARGB integers to Color. It then hands the object to the property grid.
    ''' </summary>
    Public Sub UpdateProperties(ByVal dlg As Ide.frmProperties)

        'Aggiorna le proprietà
        With AnimationProperty
            .Description = GetDescription(PropertyAnimation)
            .ModuleID = PropertyAnimation.ModuleID
            .ModuleAdd = PropertyAnimation.ModuleAdd
            .ModuleChannel = PropertyAnimation.ModuleChannel
            .ModulePoint = PropertyAnimation.ModulePoint
            .Command = PropertyAnimation.Command
            .Flag = PropertyAnimation.Flag
            .ImageX0 = PropertyAnimation.ImageX0
            .ImageX1 = PropertyAnimation.ImageX1
            .ImageY0 = PropertyAnimation.ImageY0
            .ImageY1 = PropertyAnimation.ImageY1
            .TextX0 = PropertyAnimation.TextX0
            .TextX1 = PropertyAnimation.TextX1
            .TextY0 = PropertyAnimation.TextY0
            .TextY1 = PropertyAnimation.TextY1
            .IconOffPtr = PropertyAnimation.IconOffPtr
            .IconOnPtr = PropertyAnimation.IconOnPtr
            .IconAltPtr = PropertyAnimation.IconAltPtr
            .IconOffName = ByteArrayToString(PropertyAnimation.IconOffName)
            .IconOnName = ByteArrayToString(PropertyAnimation.IconOnName)
            .IconAltName = ByteArrayToString(PropertyAnimation.IconAltName)
            .Value = PropertyAnimation.Value
            .ZeroValue = PropertyAnimation.ZeroValue
            .FullScaleValue = PropertyAnimation.FullScaleValue
            .FieldZeroValue = PropertyAnimation.FieldZeroValue
            .FieldFullScaleValue = PropertyAnimation.FieldFullScaleValue
            .Mask = PropertyAnimation.Mask
            .Decimals = PropertyAnimation.Decimals
            Dim style As System.Drawing.FontStyle
            style = FontStyle.Regular
            ' TextFontFlag bit 0 adds Bold and bit 1 adds Italic; the Font is built from the
            ' stored name and size with that style.
            If (PropertyAnimation.TextFontFlag And 1) Then style = style Or FontStyle.Bold
            If (PropertyAnimation.TextFontFlag And 2) Then style = style Or FontStyle.Italic
            .TextFontName = New Font(ByteArrayToString(PropertyAnimation.TextFontName), PropertyAnimation.TextFontSize, style)
            .TextFontSize = PropertyAnimation.TextFontSize
            .TextFontFlag = PropertyAnimation.TextFontFlag
            .TextColor = Color.FromArgb(PropertyAnimation.TextColor)
            .IconOffText = ByteArrayToString(PropertyAnimation.IconOffText)
            .IconOnText = ByteArrayToString(PropertyAnimation.IconOnText)
            .IconAltText = ByteArrayToString(PropertyAnimation.IconAltText)
            .BuiltInID = PropertyAnimation.BuiltInID
            .BuiltInFlag = PropertyAnimation.BuiltInFlag
            .BuiltinColor1 = Color.FromArgb(PropertyAnimation.BuiltinColor1)
            .BuiltinColor2 = Color.FromArgb(PropertyAnimation.BuiltinColor2)
            .BuiltinColor3 = Color.FromArgb(PropertyAnimation.BuiltinColor3)
            .BuiltinColor4 = Color.FromArgb(PropertyAnimation.BuiltinColor4)
            .ModuleIDAux = PropertyAnimation.ModuleIDAux
            .ModuleAddAux = PropertyAnimation.ModuleAddAux
            .ModuleChannelAux = PropertyAnimation.ModuleChannelAux
            .ModulePointAux = PropertyAnimation.ModulePointAux
            .CommandAux = PropertyAnimation.CommandAux
            .ValueAux = PropertyAnimation.ValueAux
            .ZeroValueAux = PropertyAnimation.ZeroValueAux
            .FullScaleValueAux = PropertyAnimation.FullScaleValueAux
            .FieldZeroValueAux = PropertyAnimation.FieldZeroValueAux
            .FieldFullScaleValueAux = PropertyAnimation.FieldFullScaleValueAux
            .MaskAux = PropertyAnimation.MaskAux
            .DecimalsAux = PropertyAnimation.DecimalsAux
            .Digits = PropertyAnimation.Digits
            ' The groups stay at their bit positions, unshifted. For Flag &H1F030008, Visibility
            ' is &H30000 and CommandEnable is &H1F000000.
            .Visibility = PropertyAnimation.Flag And &H1F0000
            .CommandEnable = PropertyAnimation.Flag And &H1F000000

            ' Assigned last so that the grid first displays the fully populated object.
            dlg.prpProperty.SelectedObject = AnimationProperty
        End With

    End Sub

    Private Sub smnuMapPopupSetBackgroundImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupSetBackgroundImage.Click

        If SetBackground() Then Modified = True

    End Sub

    Private Sub smnuMapPopupSetBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupSetBackgroundColor.Click

        ' The colour dialog opens on the current colour, and any result other than Cancel is
        ' accepted.
        mdiGraphics.dlgColor.Color = System.Drawing.Color.FromArgb(Info.Backcolor)
        If mdiGraphics.dlgColor.ShowDialog() <> DialogResult.Cancel Then
            Info.Backcolor = CInt(mdiGraphics.dlgColor.Color.ToArgb)
            Me.smnuMapPopupSetBackgroundColor.BackColor = System.Drawing.Color.FromArgb(Info.Backcolor)
            ' Xor &HFFFFFF inverts the RGB bits and keeps alpha, giving contrasting text. Black
            ' &HFF000000 becomes white &HFFFFFFFF.
            Me.smnuMapPopupSetBackgroundColor.ForeColor = System.Drawing.Color.FromArgb(Info.Backcolor Xor &HFFFFFF)
            Modified = True
        End If

    End Sub

    Private Sub smnuMapPopupCenterImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupCenterImage.Click
        ' Toggles MapFlag bit 1 and keeps the menu check mark in step with it.
        Info.MapFlag = CShort(Info.MapFlag Xor 2)
        smnuMapPopupCenterImage.Checked = ((Info.MapFlag And 2) <> 0)
        Modified = True
    End Sub

    Private Sub smnuMapPopupSetLandscape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupSetLandscape.Click

        ' Orientation bit 0 is set only after a rotation-map file was actually chosen.
        If SetRotationMap() Then
            Info.MapFlag = CShort(Info.MapFlag Or 1) ' Landscape
            Modified = True
        End If

    End Sub

    Private Sub smnuMapPopupSetPortrait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupSetPortrait.Click

        If SetRotationMap() Then
            Info.MapFlag = CShort(Info.MapFlag And Not 1) ' Portrait
            Modified = True
        End If

    End Sub

    Private Sub smnuMapPopupResetMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupResetMap.Click
        Dim i As Integer

        ' Clears the landscape bit and zeroes every byte of the stored rotation-map name.
        Info.MapFlag = CShort(Info.MapFlag And Not 1)
        For i = 0 To UBound(Info.RotationMap)
            Info.RotationMap(i) = 0
        Next
        Modified = True
    End Sub

    Private Sub smnuMapPopupAddAnimation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupAddAnimation.Click
        'se l'utente ha premuto cancel, esce
        Dim result As System.Windows.Forms.DialogResult
        frmIconCfg.EditMode = False
        ' New animations start with all visibility and command-enable bits set before the
        ' configuration dialog opens.
        NewAnimation.Flag = NewAnimation.Flag Or &H1F0000 Or &H1F000000
        result = ShowDialogForm(frmIconCfg, "")
        If result <> DialogResult.OK Then Exit Sub

        ' After OK, the image origin is reset to 0,0 before AddAnimation runs.
        NewAnimation.ImageX0 = 0
        NewAnimation.ImageY0 = 0
        AddAnimation()
        Modified = True
    End Sub

    Private Sub smnuMapPopupPasteAnimation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupPasteAnimation.Click
        Dim i As Integer

        ' Scans all 99 clipboard slots. Each selected entry is offset so that the copied anchor
        ' lands on pctInsertX/Y and the others keep their distance from it. With ClipX 100, an
        ' entry at 160 and an insert point of 300, the entry lands at 360.
        For i = 0 To 98
            If ClipAnimation(i).Selected = True Then
                NewAnimation = ClipAnimation(i).Animation
                PasteAnimation(pctInsertX + NewAnimation.ImageX0 - ClipX, pctInsertY + NewAnimation.ImageY0 - ClipY)
            End If
        Next

    End Sub

    Private Sub smnuMapPopupPasteAnimationSamePosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupPasteAnimationSamePosition.Click
        Dim i As Integer

        For i = 0 To 98
            If ClipAnimation(i).Selected = True Then
                NewAnimation = ClipAnimation(i).Animation
                ' Pastes each selected entry without offset arguments.
                PasteAnimationSamePosition()
            End If
        Next

    End Sub

    Private Sub smnuMapPopupAnimationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupAnimationList.Click
        Dim dlg As New Ide.frmList

        'aggiorna il puntatore alla finestra caller
        frmDialogOpener = Me
        'Compila la lista
        Call UpdateList(dlg, True)
        'Crea una nuova finestra dialog per editare item
        ShowDialogForm(dlg, "JaldaTro")

    End Sub

    Private Sub smnuMapPopupEditAid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuMapPopupDrawingAid.Click
        Dim dlg As New Ide.frmSnap
        ShowDialogForm(dlg, "")
    End Sub

    Private Sub mnuAnimationPopup_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuAnimationPopup.Opening

        'togli il menu se è premuto qualche tasto (es CONTRL) 
        If Control.ModifierKeys <> Keys.None Then
            ' Any modifier, including Shift or Alt, suppresses the menu.
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub smnuAnimationPopupCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCopy.Click
        Dim i As Integer

        ' With no animations, the clipboard keeps its previous contents.
        If AnimationNum = 0 Then Exit Sub

        'Libera la clipboard
        For i = 0 To 98
            ClipAnimation(i).Selected = False
        Next
        'Aggiorna solo quelle selezionate
        For i = 0 To AnimationNum - 1
            ClipAnimation(i).Selected = selAnimation(i)
            ClipAnimation(i).Animation = Animation(i)
        Next
        'Aggiorna sempre quella corrente
        ClipAnimation(EditIndex).Selected = True
        ClipAnimation(EditIndex).Animation = Animation(EditIndex)
        'Ricorda come variabili globali la posizione dell'ultimo copy
        ClipX = ClipAnimation(EditIndex).Animation.ImageX0
        ClipY = ClipAnimation(EditIndex).Animation.ImageY0

    End Sub

    Private Sub smnuAnimationPopupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupDelete.Click
        Dim i As Integer
        Dim flag As Boolean

        flag = False
        ' Walks from the highest index down. If DeleteAnimation shifts later entries, the lower
        ' indices still to be visited stay valid.
        For i = AnimationNum - 1 To 0 Step -1
            If selAnimation(i) = True Then
                DeleteAnimation(i)
                flag = True
            End If
        Next

        ' With no selection, only the right-clicked animation is deleted.
        If flag = False Then DeleteAnimation(EditIndex)

        ' The selection is cleared afterwards across all 99 slots.
        For i = 0 To 98
            selAnimation(i) = False
        Next

    End Sub

    Private Sub smnuAnimationPopupCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupCut.Click

        ' Copy must run first, because delete removes the entries and clears selAnimation, which
        ' copy reads.
        Call smnuAnimationPopupCopy_Click(Nothing, e)
        Call smnuAnimationPopupDelete_Click(Nothing, e)

    End Sub

    Private Sub smnuAnimationPopupEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuAnimationPopupEdit.Click

        ' Opens the editor for the animation the popup was raised on.
        Call EditAnimation(EditIndex)

    End Sub

End Class

' Edits a fixed table of 64 event entries held in EventItem, with one grid row per entry. Each
' entry ties a trigger point (ModuleID &H10 shown as DI, or &H70 shown as VP) and an edge to an
' action, either opening a map or a scene, with destination and audio text. CellEnter and
' CellMouseDown keep EditIndex current, so the double-click dialog and the popup menu items act on
' that row, and each change calls RefreshRow and sets Modified. ProjectTarget chooses the file
' format: targets 0 and 3 write Events.xml plus status_Events.xml, and other targets write
' sysevent.mnu. Closing with unsaved changes either saves and snapshots EventItem into EventCopy,
' or restores EventItem from EventCopy.
Imports System.IO
Public Class frmEventCfg
    ''' <summary>
    ''' Row index that every row operation acts on; it stays at its default of 0 until a cell is
    ''' entered or clicked.
    ''' </summary>
    Dim EditIndex As Integer
    ''' <summary>
    ''' Set by each edit, cleared after a save, an open or a close; btnClose reads it to decide
    ''' whether to ask about saving.
    ''' </summary>
    Dim Modified As Boolean = False

#Region "grid"

    ''' <summary>
    ''' Builds the address text of entry i in the format chosen by id. Most known IDs give
    ''' add:channel.point, e.g. 3:1.4; VP flattens address and point into one number; unknown IDs
    ''' give "-".
    ''' </summary>
    Private Function GetIconAddress(ByVal i As Integer, ByVal id As Byte) As String
        Dim addStr As String = "-"
        Select Case id
            Case &H10, &H20
                addStr = Format(EventItem(i).ModuleAdd) & ":" & Format(EventItem(i).ModuleChannel) & "." & Format(EventItem(i).ModulePoint)
            Case &H30, &H40
                addStr = Format(EventItem(i).ModuleAdd) & ":" & Format(EventItem(i).ModuleChannel)
            Case &H24, &H34, &HF3, &HAF
                addStr = Format(EventItem(i).ModuleAdd) & ":" & Format(EventItem(i).ModuleChannel) & "." & Format(EventItem(i).ModulePoint)
            Case &HF
                addStr = Format(EventItem(i).ModuleAdd) & ":" & Format(EventItem(i).ModuleChannel) & "." & Format(EventItem(i).ModulePoint)
            Case &H5F
                addStr = Format(EventItem(i).ModuleAdd) & ":" & Format(EventItem(i).ModuleChannel) & "." & Format(EventItem(i).ModulePoint)
            Case &H70
                ' VP numbers run 16 points per address starting from 1, e.g. ModuleAdd 2 and
                ' ModulePoint 5 give (2-1)*16+5 = 21; the double-click handler splits this number
                ' back the same way.
                addStr = Format(((EventItem(i).ModuleAdd - 1) * 16) + EventItem(i).ModulePoint)
            Case &H80
                addStr = Format((EventItem(i).ModuleAdd * 16) + EventItem(i).ModulePoint)
            Case &HB0
                addStr = Format((EventItem(i).ModuleAdd * 256) + EventItem(i).ModulePoint)
            Case &H60
                addStr = "-"
            Case &H50
                addStr = "-"
            Case Else
                addStr = "-"
        End Select

        GetIconAddress = addStr
    End Function

    ''' <summary>
    ''' Writes entry i into grid row i, columns 0 to 5; only DI and VP entries are rendered,
    ''' anything else blanks all six cells and returns before the address is computed.
    ''' </summary>
    Private Sub RefreshRow(ByVal i As Integer)

        With dgvItems
            Select Case EventItem(i).ModuleID
                Case &H10 : .Item(0, i).Value = "DI"
                Case &H70 : .Item(0, i).Value = "VP"
                Case Else
                    .Item(0, i).Value = ""
                    .Item(1, i).Value = ""
                    .Item(2, i).Value = ""
                    .Item(3, i).Value = ""
                    .Item(4, i).Value = ""
                    .Item(5, i).Value = ""
                    Exit Sub
            End Select

            .Item(1, i).Value = GetIconAddress(i, EventItem(i).ModuleID)

            ' Edge codes are shared with SaveEvents and the dialog: 1 rising, 2 falling, 3 both,
            ' anything else none.
            Select Case EventItem(i).Edge
                Case 1 : .Item(2, i).Value = "0->1"
                Case 2 : .Item(2, i).Value = "1->0"
                Case 3 : .Item(2, i).Value = "0<->1"
                Case Else : .Item(2, i).Value = "-"
            End Select

            Select Case EventItem(i).Action
                Case 1 : .Item(3, i).Value = LMsg(36)
                Case 2 : .Item(3, i).Value = LMsg(73)
                Case Else : .Item(3, i).Value = "-"
            End Select

            ' Destination and Audio are byte buffers, converted to text for display.
            .Item(4, i).Value = ByteArrayToString(EventItem(i).Destination)
            .Item(5, i).Value = ByteArrayToString(EventItem(i).Audio)
        End With

    End Sub

#End Region

#Region "file IO"

    ''' <summary>
    ''' Builds the whole file content in one string and writes it at the end. For targets 0 and 3
    ''' each DI or VP entry becomes one XML element, e.g. DI at address 2, channel 1, point 3 with
    ''' rising edge and map action gives &lt;DIa2c1p3&gt;Rising,Map,dest,audio&lt;/DIa2c1p3&gt;.
    ''' Other targets get one line of LOAD and CALC statements per DI entry.
    ''' </summary>
    Private Sub SaveEvents(ByVal fName As String)
        Dim out As String = ""

        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            Dim i As Integer

            out = "<response>" & ControlChars.CrLf

            ' Only target 0 gets the ZIP element; target 3 starts directly with the entries.
            If ProjectTarget = 0 Then
                out = out & "<ZIP>~No~</ZIP>" & ControlChars.CrLf
            End If

            For i = 0 To 63
                Select Case EventItem(i).ModuleID
                    Case &H10 : out = out & "<DIa"
                    Case &H70 : out = out & "<VPa"
                    ' Entries that are neither DI nor VP jump past both the opening and the
                    ' closing tag, so empty rows leave nothing in the file.
                    Case Else : GoTo avanti
                End Select

                out = out & Format(EventItem(i).ModuleAdd) & "c" & Format(EventItem(i).ModuleChannel) & "p" & Format(EventItem(i).ModulePoint) & ">"

                'edge
                Select Case EventItem(i).Edge
                    Case 1 : out = out & "Rising,"
                    Case 2 : out = out & "Falling,"
                    Case 3 : out = out & "Both,"
                    Case Else : out = out & "None,"
                End Select
                'action
                Select Case EventItem(i).Action
                    Case 1 : out = out & "Map,"
                    Case 2 : out = out & "Scene,"
                    Case Else : out = out & "None,"
                End Select

                'dest
                out = out & ByteArrayToString(EventItem(i).Destination) & ","

                'audio
                out = out & ByteArrayToString(EventItem(i).Audio)
                ' The closing tag repeats the kind and the same address text so it matches the
                ' opening tag.
                Select Case EventItem(i).ModuleID
                    Case &H10 : out = out & "</DIa"
                    Case &H70 : out = out & "</VPa"
                End Select
                out = out & Format(EventItem(i).ModuleAdd) & "c" & Format(EventItem(i).ModuleChannel) & "p" & Format(EventItem(i).ModulePoint) & ">"
                out = out & ControlChars.CrLf
avanti:
            Next
            out = out & "</response>" & ControlChars.CrLf
        Else
            ' Only DI entries produce output here, so VP entries are left out of this format;
            ' statements are indexed by the table position i, not by the address.
            Dim i As Integer
            Dim s As String
            Dim n As Byte

            For i = 0 To 63
                Select Case EventItem(i).ModuleID
                    'trig=loaded only for input event
                    Case &H10
                        out = out & "LOAD(EventAddress." & Format(i) & "," & Format(EventItem(i).ModuleAdd) & "); "
                        out = out & "LOAD(EventPoint." & Format(i) & "," & Format(EventItem(i).ModulePoint) & "); "

                        'edge
                        Select Case EventItem(i).Edge
                            ' n carries the edge code in its low bits; the action then adds &H10
                            ' for map or &H20 for scene, e.g. both edges with map gives &H13,
                            ' written as 19.
                            Case 1 : n = &H1
                            Case 2 : n = &H2
                            Case 3 : n = &H3
                            Case Else : n = &H0
                        End Select

                        s = ByteArrayToString(EventItem(i).Destination)

                        'action
                        Select Case EventItem(i).Action
                            ' With an action other than 1 or 2, no EventMode or EventPage
                            ' statement is written, but the CALC statement still is.
                            Case 1
                                'open map
                                n = n Or &H10
                                out = out & "LOAD(EventMode." & Format(i) & "," & Format(n) & "); "
                                s = ByteArrayToString(EventItem(i).Destination)
                                ' For the map action only the part of the destination before the
                                ' first dot is used as the page, e.g. "main.3" becomes "main";
                                ' without a dot the whole text is used.
                                If InStr(s, ".") = 0 Then
                                    'no page
                                    out = out & "LOAD(EventPage" & Format(i) & ",""" & s & """); "
                                Else
                                    out = out & "LOAD(EventPage" & Format(i) & ",""" & LeftStr(s, InStr(s, ".") - 1) & """); "
                                End If
                            Case 2
                                'scenery
                                n = n Or &H20
                                out = out & "LOAD(EventMode." & Format(i) & "," & Format(n) & "); "
                                out = out & "LOAD(EventPage" & Format(i) & ",""" & s & """); "
                        End Select

                        ' ORs into EventMap for this address a 16-bit mask holding the bit of
                        ' ModulePoint, as four hex digits: point 1 gives 0001, point 3 gives 2^2 =
                        ' 4 padded to 0004, point 16 gives 8000.
                        out = out & "CALC(EventMap." & Format(EventItem(i).ModuleAdd) & ",EventMap." & Format(EventItem(i).ModuleAdd) & ",\\" & RightStr("0000" & Hex(2 ^ (EventItem(i).ModulePoint - 1)), 4) & ",""|"");"
                        out = out & ControlChars.CrLf
                End Select
            Next

        End If

        ' StreamWriter on a path overwrites any existing file and writes UTF-8 text.
        Dim outfile As New IO.StreamWriter(fName)
        outfile.Write(out)
        outfile.Close()
    End Sub

    ''' <summary>
    ''' Writes the status file: one element per DI or VP entry whose action is open map, named after
    ''' the 1-based row, e.g. index 4 gives &lt;EVa5c1p1&gt;~EV(5,1,1)~&lt;/EVa5c1p1&gt;. Scene
    ''' entries and empty rows are omitted.
    ''' </summary>
    Private Sub SaveEventsXML(ByVal fName As String)
        Dim out As String = ""

        out = "<response>" & ControlChars.CrLf

        For i As Integer = 0 To 63
            Select Case EventItem(i).ModuleID
                Case &H10, &H70
                    If EventItem(i).Action = 1 Then
                        'apri la mappa
                        Dim s As String = "EVa" & Format(i + 1) & "c1p1"
                        out = out & "<" & s & ">~EV(" & Format(i + 1) & ",1,1)~</" & s & ">" & ControlChars.CrLf
                    End If
            End Select
        Next

        out = out & "</response>" & ControlChars.CrLf
        Dim outfile As New StreamWriter(fName)
        outfile.Write(out)
        outfile.Close()
    End Sub

#End Region

#Region "save"

    ''' <summary>
    ''' Runs only for targets 0 and 3; any other target returns False without showing a dialog. The
    ''' default folder is the project folder with \Maps replaced by \Webs, plus \xml\. Returns True
    ''' only after both files are written.
    ''' </summary>
    Private Function SaveXML() As Boolean
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            If dlgSave.InitialDirectory = "" Then dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\xml\"
            dlgSave.Filter = LMsg(72)
            dlgSave.FilterIndex = 1
            dlgSave.FileName = "Events.xml"
            dlgSave.DefaultExt = ".xml"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Backslashes are needed because the folder and file name are split at the last
                ' "\" below.
                dlgSave.FileName = dlgSave.FileName.Replace("/", "\")

                ' Remembers the chosen folder so the next dialog opens there.
                dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)

                Dim FullFile As String = dlgSave.FileName

                ' The name comparison is case-sensitive, so a file named events.xml is refused as
                ' well.
                If RightStr(FullFile, Len(FullFile) - InStrRev(FullFile, "\")) <> "Events.xml" Then
                    MsgBox(LMsg(96), MsgBoxStyle.Critical, "BDGraph")
                    Return False
                End If

                'punti di alterazione nel codice file.xml..this is very bad
                If InStr(FullFile, "\xml\Events.xml") = 0 Then
                    MsgBox(LMsg(87), MsgBoxStyle.Critical, "BDGraph")
                    Return False
                End If

                SaveEvents(FullFile)

                ' Drops the file name so the status file lands in the same folder as Events.xml.
                FullFile = LeftStr(FullFile, InStrRev(FullFile, "\") - 1)
                FullFile = FullFile & "\status_Events.xml"
                SaveEventsXML(FullFile)

                Modified = False
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same flow as SaveXML for the .mnu format, with no target test and no folder test; only the
    ''' file name must be exactly sysevent.mnu.
    ''' </summary>
    Private Function SaveMNU() As Boolean
        If dlgSave.InitialDirectory = "" Then dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2") & "\"
        dlgSave.Filter = LMsg(111)
        dlgSave.FileName = "sysevent.mnu"
        dlgSave.DefaultExt = ".mnu"
        dlgSave.FilterIndex = 1
        If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            dlgSave.FileName = dlgSave.FileName.Replace("/", "\")

            dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)

            Dim FullFile As String = dlgSave.FileName

            If RightStr(FullFile, Len(FullFile) - InStrRev(FullFile, "\")) <> "sysevent.mnu" Then
                MsgBox(LMsg(115), MsgBoxStyle.Critical, "BDGraph")
                Return False
            End If

            SaveEvents(FullFile)

            Modified = False
            Return True
        End If

        Return False
    End Function

#End Region

#Region "form"

    ''' <summary>
    ''' Sizes the grid to the 64 entries of EventItem and numbers the row headers 1 to 64; no cell
    ''' is filled here.
    ''' </summary>
    Private Sub frmEventCfg_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, mnuPopup, Nothing, Nothing)

        With dgvItems
            .RowCount = 64
            .RowHeadersDefaultCellStyle.Padding = New Padding(0, 3, 0, 3)
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            For i As Integer = 0 To dgvItems.RowCount - 1
                .Rows(i).HeaderCell.Value = Format(i + 1)
            Next
        End With
    End Sub

    Private Sub dgvItems_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvItems.CellEnter
        ' Header cells report row -1; ignoring them keeps EditIndex a valid table index.
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvItems.CellMouseDown
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    ''' <summary>
    ''' Fills frmEvent from the entry at EditIndex, and on OK rebuilds that entry from the dialog
    ''' fields. The virtual option is enabled only for targets 0 and 3, the ones whose save format
    ''' writes VP entries.
    ''' </summary>
    Private Sub dgvItems_DoubleClick(sender As Object, e As EventArgs) Handles dgvItems.DoubleClick
        Dim formcfg As New frmEvent

        If EditIndex < 0 Then Exit Sub

        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            formcfg.optVirtual.Enabled = True
        Else
            formcfg.optVirtual.Enabled = False
        End If

        Select Case EventItem(EditIndex).ModuleID
            Case &H70
                'VP
                formcfg.optVirtual.Checked = True
                ' A VP address is shown as one number, with channel and point fixed to 1.
                formcfg.txtAddress.Text = CStr(((EventItem(EditIndex).ModuleAdd - 1) * 16) + EventItem(EditIndex).ModulePoint)
                formcfg.txtChannel.Text = "1"
                formcfg.txtPoint.Text = "1"
            Case &H10
                'DI
                formcfg.optDI.Checked = True
                formcfg.txtAddress.Text = Format(EventItem(EditIndex).ModuleAdd)
                formcfg.txtChannel.Text = Format(EventItem(EditIndex).ModuleChannel)
                formcfg.txtPoint.Text = Format(EventItem(EditIndex).ModulePoint)
            ' An empty entry opens as DI 1:1.1.
            Case Else
                'nulla
                formcfg.optDI.Checked = True
                formcfg.txtAddress.Text = "1"
                formcfg.txtChannel.Text = "1"
                formcfg.txtPoint.Text = "1"
        End Select

        Select Case EventItem(EditIndex).Edge
            Case 1 : formcfg.chkRisingEdge.Checked = True
            Case 2 : formcfg.chkFallingEdge.Checked = True
            Case 3
                formcfg.chkRisingEdge.Checked = True
                formcfg.chkFallingEdge.Checked = True
        End Select

        Select Case EventItem(EditIndex).Action
            Case 2 : formcfg.optScenery.Checked = True
            Case Else : formcfg.optOpenMap.Checked = True
        End Select

        formcfg.txtDestination.Text = ByteArrayToString(EventItem(EditIndex).Destination)
        formcfg.txtAudio.Text = ByteArrayToString(EventItem(EditIndex).Audio)

        If ShowDialogForm(CType(formcfg, Form), "BDGraph") = DialogResult.OK Then
            Dim n As Integer

            ' The entry gets fresh zeroed buffers of 64 and 32 bytes before the new text is
            ' written into them.
            EventItem(EditIndex).Destination = New Byte(64 - 1) {}
            EventItem(EditIndex).Audio = New Byte(32 - 1) {}

            If formcfg.optDI.Checked Then
                EventItem(EditIndex).ModuleID = &H10
                ' CByte raises an exception for text that is not a number from 0 to 255.
                EventItem(EditIndex).ModuleAdd = CByte(formcfg.txtAddress.Text)
                EventItem(EditIndex).ModuleChannel = CByte(formcfg.txtChannel.Text)
                EventItem(EditIndex).ModulePoint = CByte(formcfg.txtPoint.Text)
            ElseIf formcfg.optVirtual.Checked Then
                EventItem(EditIndex).ModuleID = &H70
                ' Splits the VP number back into address and point, e.g. 21 gives ModuleAdd
                ' (20\16)+1 = 2 and ModulePoint (20 Mod 16)+1 = 5.
                n = CInt(formcfg.txtAddress.Text)
                EventItem(EditIndex).ModuleAdd = ((n - 1) \ 16) + 1
                EventItem(EditIndex).ModuleChannel = 1
                EventItem(EditIndex).ModulePoint = ((n - 1) Mod 16) + 1
            Else
                ' Neither option makes the entry empty; RefreshRow then blanks the row and both
                ' save formats skip it.
                EventItem(EditIndex).ModuleID = &H0
            End If

            If formcfg.chkRisingEdge.Checked Then
                If formcfg.chkFallingEdge.Checked Then
                    EventItem(EditIndex).Edge = 3
                Else
                    EventItem(EditIndex).Edge = 1
                End If
            Else
                If formcfg.chkFallingEdge.Checked Then
                    EventItem(EditIndex).Edge = 2
                Else
                    EventItem(EditIndex).Edge = 0
                End If
            End If

            If formcfg.optOpenMap.Checked Then
                EventItem(EditIndex).Action = 1
            Else
                If formcfg.optScenery.Checked Then
                    EventItem(EditIndex).Action = 2
                Else
                    EventItem(EditIndex).Action = 0
                End If
            End If

            StringToByteArray(formcfg.txtDestination.Text, EventItem(EditIndex).Destination)
            StringToByteArray(formcfg.txtAudio.Text, EventItem(EditIndex).Audio)

            RefreshRow(EditIndex)

            Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Shifts each entry after EditIndex up by one and redraws its row, then clears the last slot
    ''' so the table keeps exactly 64 entries.
    ''' </summary>
    Private Sub smnuPopupDeleteRow_Click(sender As Object, e As EventArgs) Handles smnuPopupDeleteRow.Click
        With dgvItems
            For i As Integer = EditIndex To .RowCount - 2
                EventItem(i) = EventItem(i + 1)
                RefreshRow(i)
            Next
        End With

        ' The freed slot gets ModuleID 0, which makes it empty for display and saving; its address
        ' fields are 0 here, whereas btnNew sets them to 1.
        With EventItem(63)
            .ModuleID = 0
            .ModuleAdd = 0
            .ModuleChannel = 0
            .ModulePoint = 0
            .Edge = 0
            .Action = 0
            .Destination = New Byte(64 - 1) {}
            .Audio = New Byte(32 - 1) {}
        End With
        RefreshRow(63)
        Modified = True
    End Sub

    ''' <summary>
    ''' Swaps the entry with the one above through a backup copy and moves the selection with it;
    ''' row 0 has nothing above and is ignored.
    ''' </summary>
    Private Sub smnuPopupMoveRowUp_Click(sender As Object, e As EventArgs) Handles smnuPopupMoveRowUp.Click
        If EditIndex = 0 Then Exit Sub

        Dim backup As t_EVENT = EventItem(EditIndex)

        EventItem(EditIndex) = EventItem(EditIndex - 1)
        RefreshRow(EditIndex)
        EventItem(EditIndex - 1) = backup
        RefreshRow(EditIndex - 1)

        dgvItems.Item(0, EditIndex - 1).Selected = True
        Modified = True
    End Sub

    ''' <summary>
    ''' Same swap toward the row below; the last grid row is ignored.
    ''' </summary>
    Private Sub smnuPopupMoveRowDown_Click(sender As Object, e As EventArgs) Handles smnuPopupMoveRowDown.Click
        If EditIndex = dgvItems.RowCount - 1 Then Exit Sub

        Dim backup As t_EVENT = EventItem(EditIndex)

        EventItem(EditIndex) = EventItem(EditIndex + 1)
        RefreshRow(EditIndex)
        EventItem(EditIndex + 1) = backup
        RefreshRow(EditIndex + 1)

        dgvItems.Item(0, EditIndex + 1).Selected = True
        Modified = True
    End Sub

    ''' <summary>
    ''' With unsaved changes, asks whether to save. Cancel keeps the form open. No restores all 64
    ''' entries from EventCopy and closes. Yes saves in the format of the target, stays open if that
    ''' save is refused or cancelled, and otherwise copies EventItem into EventCopy so the saved
    ''' state becomes the restore point. The form is hidden with DialogResult OK rather than closed.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If Modified Then
            Dim ret As MsgBoxResult
            If ProjectTarget = 0 Or ProjectTarget = 3 Then
                ret = MsgBox(LMsg(6) & "Events.xml?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore)
            Else
                ret = MsgBox(LMsg(6) & "sysevent.mnu?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore)
            End If
            ' Any other answer falls through to hide the form, with no restore and no snapshot.
            Select Case ret
                Case MsgBoxResult.Cancel : Exit Sub

                Case MsgBoxResult.No
                    For i As Integer = 0 To 63
                        EventItem(i) = EventCopy(i)
                        RefreshRow(i)
                    Next
                    GoTo avanti
                Case MsgBoxResult.Yes
                    If ProjectTarget = 0 Or ProjectTarget = 3 Then
                        If SaveXML() = False Then Exit Sub
                    Else
                        If SaveMNU() = False Then Exit Sub
                    End If

                    For i As Integer = 0 To 63
                        EventCopy(i) = EventItem(i)
                    Next
            End Select
        End If

avanti:
        DialogResult = Windows.Forms.DialogResult.OK
        Modified = False
        Me.Hide()
    End Sub

#End Region

#Region "file menu"

    ''' <summary>
    ''' Resets all 64 entries to empty (ModuleID 0, address 1:1.1, no edge, no action, blank texts)
    ''' and redraws every row. btnOpen calls this before loading, so entries a file does not define
    ''' stay empty.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        For i As Integer = 0 To 63
            EventItem(i).Destination = New Byte(64 - 1) {}
            EventItem(i).Audio = New Byte(32 - 1) {}

            EventItem(i).ModuleID = 0
            EventItem(i).ModuleAdd = 1
            EventItem(i).ModuleChannel = 1
            EventItem(i).ModulePoint = 1
            EventItem(i).Edge = 0
            EventItem(i).Action = 0
            EventItem(i).Destination(0) = 0
            EventItem(i).Audio(0) = 0

            RefreshRow(i)
            Modified = True
        Next
    End Sub

    ''' <summary>
    ''' Picks the dialog defaults of the target format, requires the exact file name, clears the
    ''' table and lets mdiGraphics.LoadEvents fill EventItem from the file. Every row is then
    ''' redrawn and Modified is cleared, since the table matches the file.
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        'apre il file mnu eventuale
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\xml\"
            dlgOpen.Filter = LMsg(72)
            dlgOpen.FileName = "Events.xml"
            dlgOpen.DefaultExt = ".xml"
        Else
            If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2") & "\"
            dlgOpen.Filter = LMsg(111)
            dlgOpen.FileName = "sysevent.mnu"
            dlgOpen.DefaultExt = ".mnu"
        End If
        dlgOpen.FilterIndex = 1

        If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim i As Integer
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\")
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            Dim FullFile As String = dlgOpen.FileName

            If ProjectTarget = 0 Or ProjectTarget = 3 Then
                If RightStr(FullFile, Len(FullFile) - InStrRev(FullFile, "\")) <> "Events.xml" Then
                    MsgBox(LMsg(96), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If

                btnNew_Click(sender, e)
                mdiGraphics.LoadEvents(FullFile)
            Else
                If RightStr(FullFile, Len(FullFile) - InStrRev(FullFile, "\")) <> "sysevent.mnu" Then
                    MsgBox(LMsg(115), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If

                btnNew_Click(sender, e)
                mdiGraphics.LoadEvents(FullFile)
            End If

            For i = 0 To 63
                RefreshRow(i)
            Next
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' The result of the save is not used here; a refused save just leaves Modified set.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            SaveXML()
        Else
            SaveMNU()
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page that matches the target's file format.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ShowHelp("ConfigurazioneEventi.html")
        Else
            ShowHelp("ConfigurazioneEventiDFTouch2.html")
        End If
    End Sub

#End Region

End Class

' Opens, saves and exports map child windows of this MDI parent, and loads a 64-entry event table
' from a file. LoadMap reuses an open child with the same title and folder, or builds a new
' frmMap, opens the file and attaches it here. SaveMap, SaveHTML and SaveMNU share the dlgSave
' dialog: each sets its folder, filter and default name, shows it, and disposes it before
' returning. LoadEvents resets EventItem, parses either a tagged or a keyed text format depending
' on ProjectTarget, then copies the result into EventCopy.
#Region "Imports directives"
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.io
Imports System.IO.Stream
#End Region

Partial Public Class mdiGraphics
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the map form that was found or opened, or Nothing if the file is missing, fails to
    ''' open or raises an error.
    ''' </summary>
    Public Function LoadMap(ByVal fName As String, Optional ByVal CheckExt As Boolean = True, Optional ByVal ShowMap As Boolean = True) As Form
' Each pass replaces the first "/" with "\" and jumps back, so "a/b/c.bdm" takes two passes and
' the loop ends once no slash is left.
FixFilename:    'fix forward slash
        If InStr(fName, "/") Then
            Mid(fName, InStr(fName, "/"), 1) = "\"
            GoTo FixFilename
        End If

        Dim MapTitle As String
        ' MapTitle is everything after the last backslash, so "C:\P\plan.bdm" gives "plan.bdm".
        MapTitle = RightStr(fName, Len(fName) - InStrRev(fName, "\"))
        Dim frm As frmMap
        For Each frm In Me.MdiChildren
            ' A child counts as the same map only if both its title and its folder match; the
            ' folder is the path up to, but not including, the last backslash.
            If frm.Text = MapTitle And frm.FilePathName = LeftStr(fName, InStrRev(fName, "\") - 1) Then
                frm.Activate()
                frm.BringToFront()
                frm.Focus()
                Return frm
            End If
        Next
        Dim MapFile As System.IO.FileInfo
        Dim map As frmMap
        ' From here on, any runtime error jumps to Notfound, which disposes a partly built map and
        ' returns Nothing.
        On Error GoTo Notfound
        MapFile = New System.IO.FileInfo(fName)
        If MapFile.Exists = False Then
            VB.MsgBox(LMsg(25) & fName, MsgBoxStyle.Critical, "BDGraph")
        Else
            map = New frmMap
            ' If OpenMAPFile returns False, control falls through to Notfound as well. MdiParent
            ' is set before ReloadMap and Show so the form opens inside this window.
            If map.OpenMAPFile(fName, CheckExt) = True Then
                map.MdiParent = Me
                map.ReloadMap()
                If ShowMap Then map.Show()
                map.SetLabelBackground()
                Return map
            End If
        End If
Notfound:
        ' A map that failed to open is disposed, or its blink timer would go on with its records.
        If map IsNot Nothing Then map.Dispose()
        Return Nothing
    End Function


    ''' <summary>
    ''' A map whose title is LMsg(1), or any map when SaveAs is set, goes through the dialog; any
    ''' other map is written straight back to map.File.
    ''' </summary>
    Public Sub SaveMap(ByRef map As frmMap, Optional ByVal SaveAs As Boolean = False)
        ' The dialog's starting folder is changed only if one is already set.
        If dlgSave.InitialDirectory <> "" Then dlgSave.InitialDirectory = GetProjectDir(map.FilePathName)
        If map.Text = LMsg(1) Or SaveAs = True Then
            dlgSave.Filter = LMsg(2)
            dlgSave.FileName = map.Text
            dlgSave.FilterIndex = 1
            dlgSave.DefaultExt = ".bdm"
            If dlgSave.ShowDialog = DialogResult.OK Then
                ' The slashes are normalised first because the folder and UserMAPDir below are
                ' found by searching for "\".
                dlgSave.FileName = dlgSave.FileName.Replace("/", "\") ' Mono's dialog gives "/"
                dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)
                map.SaveMAPFile(dlgSave.FileName)
                If InStr(dlgSave.FileName, "\usera\") = 0 And
                  InStr(dlgSave.FileName, "\user1\") = 0 And
                  InStr(dlgSave.FileName, "\user2\") = 0 And
                  InStr(dlgSave.FileName, "\user3\") = 0 And
                  InStr(dlgSave.FileName, "\user4\") = 0 Then
                    UserMAPDir = LeftStr(GetProjectDir(dlgSave.FileName), InStrRev(dlgSave.FileName, "\") - 1)
                Else
                    UserMAPDir = LeftStr(GetProjectDir(dlgSave.FileName), InStrRev(dlgSave.FileName, "\user") - 1)
                End If
                ' The library is rebuilt only after a confirmed save, so a cancelled dialog leaves
                ' it as it was.
                frmLibrary.RebuildLibrary()
            End If
        Else
            map.SaveMAPFile(map.File)
            frmLibrary.RebuildLibrary()
        End If
        ' The dialog is disposed on every path, including cancel.
        dlgSave.Dispose()
    End Sub


    ''' <summary>
    ''' Returns True only when the user confirms the dialog and the HTML file is written.
    ''' </summary>
    Public Function SaveHTML(ByRef map As frmMap) As Boolean
        Dim ProjectDir As String = ""
        ' The \Maps part of the map's folder is swapped for \Webs; that folder is offered only if
        ' it exists.
        ProjectDir = ChangeDir(map.FilePathName, "\Maps", "\Webs")
        If FileIO.FileSystem.DirectoryExists(ProjectDir) Then dlgSave.InitialDirectory = ProjectDir
        dlgSave.Filter = LMsg(4)
        ' The suggested name keeps the title up to and including its first dot, so "plan.bdm"
        ' becomes "plan.htm".
        dlgSave.FileName = LeftStr(map.Text, InStr(map.Text, ".")) & "htm"
        dlgSave.FilterIndex = 1
        dlgSave.DefaultExt = ".htm"
        If dlgSave.ShowDialog() = DialogResult.OK Then
            ' The chosen folder is kept as the starting folder for the next use of the dialog.
            dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)
            map.SaveHTMFile(dlgSave.FileName)
            dlgSave.Dispose()
            Return True
        End If
        dlgSave.Dispose()
        Return False
    End Function


    ''' <summary>
    ''' Works like SaveHTML, but offers the \DFTouch2 folder and suggests a .mnu name, so "plan.bdm"
    ''' becomes "plan.mnu".
    ''' </summary>
    Public Function SaveMNU(ByRef map As frmMap) As Boolean
        Dim ProjectDir As String = ""
        ProjectDir = ChangeDir(map.FilePathName, "\Maps", "\DFTouch2")
        If FileIO.FileSystem.DirectoryExists(ProjectDir) Then dlgSave.InitialDirectory = ProjectDir
        dlgSave.Filter = LMsg(111)
        dlgSave.FileName = LeftStr(map.Text, InStr(map.Text, ".")) & "mnu"
        dlgSave.FilterIndex = 1
        dlgSave.DefaultExt = ".mnu"
        If dlgSave.ShowDialog() = DialogResult.OK Then
            dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)
            map.SaveMNUFile(dlgSave.FileName)
            dlgSave.Dispose()
            Return True
        End If
        dlgSave.Dispose()
        Return False
    End Function


    ''' <summary>
    ''' If the file is missing, the sub returns before the reset, so EventItem keeps its previous
    ''' contents.
    ''' </summary>
    Public Sub LoadEvents(ByVal fName As String)
        Dim sr As StreamReader
        Dim MapData As String
        Dim ConfigCount As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim Count As Integer
        Dim sData As String
        Dim reason As String
        Dim action As String
        Dim Dst As String

        If FileIO.FileSystem.FileExists(fName) = False Then Exit Sub

        sr = New StreamReader(fName)
        MapData = sr.ReadToEnd
        sr.Close()

        ' Every one of the 64 entries is reset, with a 64-slot Destination and a 32-slot Audio, so
        ' entries the file does not fill stay at these defaults.
        For Count = 0 To 63
            ReDim EventItem(Count).Destination(63)
            ReDim EventItem(Count).Audio(31)
            EventItem(Count).ModuleID = 0
            EventItem(Count).ModuleAdd = 1
            EventItem(Count).ModuleChannel = 1
            EventItem(Count).ModulePoint = 1
            EventItem(Count).Edge = 0
            EventItem(Count).Action = 0
            EventItem(Count).Destination(0) = 0
            EventItem(Count).Audio(0) = 0
        Next Count

        Count = 0
        ' Targets 0 and 3 use the tagged format; any other value uses the keyed format further
        ' down.
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            p1 = 1
            Do
                p1 = VB.InStr(p1 + 1, MapData, "<")
                If p1 = 0 Then Exit Do
                sData = Mid(MapData, p1 + 1, 2)

                ' The two letters after "<" choose the module: DI gives 16 and VP gives 112. A ZI
                ' tag is skipped up to the next "</", and any other tag is ignored without using
                ' up an entry.
                Select Case sData
                    Case "DI"
                        EventItem(Count).ModuleID = 16
                    Case "VP"
                        EventItem(Count).ModuleID = 112
                    Case "ZI"
                        p1 = VB.InStr(p1 + 1, MapData, "</")
                        If p1 = 0 Then Exit Do
                        GoTo NextItem
                    Case Else
                        GoTo NextItem
                End Select
                ' Val reads only the leading digits, so "a12c" gives address 12 even though three
                ' characters are taken. Channel is one digit after "c", and point is two digits
                ' after "p".
                p1 = VB.InStr(p1 + 1, MapData, "a")
                EventItem(Count).ModuleAdd = Val(Mid(MapData, p1 + 1, 3))
                p1 = VB.InStr(p1 + 1, MapData, "c")
                EventItem(Count).ModuleChannel = Val(Mid(MapData, p1 + 1, 1))
                p1 = VB.InStr(p1 + 1, MapData, "p")
                EventItem(Count).ModulePoint = Val(Mid(MapData, p1 + 1, 2))

                p1 = VB.InStr(p1 + 1, MapData, ">")
                ' Only the first four letters after ">" are compared, in any case: RISI gives 1,
                ' FALL 2, BOTH 3, and anything else 0.
                reason = UCase(Mid(MapData, p1 + 1, 4))
                Select Case reason
                    Case "RISI"
                        EventItem(Count).Edge = 1
                    Case "FALL"
                        EventItem(Count).Edge = 2
                    Case ("BOTH")
                        EventItem(Count).Edge = 3
                    Case Else
                        EventItem(Count).Edge = 0
                End Select

                p1 = VB.InStr(p1 + 1, MapData, ",")
                action = UCase(Mid(MapData, p1 + 1, 3))
                Select Case action
                    Case "MAP"
                        EventItem(Count).Action = 1
                    Case "SCE"
                        EventItem(Count).Action = 2
                    Case Else
                        EventItem(Count).Action = 0
                End Select

                ' The destination is the text between the next two commas, and the audio is the
                ' text from that comma up to the next "<". Each is converted into its byte array.
                p1 = VB.InStr(p1 + 1, MapData, ",")
                p2 = VB.InStr(p1 + 1, MapData, ",")
                Dst = Mid(MapData, p1 + 1, p2 - p1 - 1)
                StringToByteArray(Dst, EventItem(Count).Destination)
                p1 = p2
                p2 = VB.InStr(p1 + 1, MapData, "<")
                Dst = Mid(MapData, p1 + 1, p2 - p1 - 1)
                StringToByteArray(Dst, EventItem(Count).Audio)
                ' p1 is left on the "<" that ends the audio text, so the next search starts past
                ' it.
                p1 = p2

                Count += 1
                If Count >= 64 Then Exit Do
NextItem:
            Loop
        Else
            Do
                ' Binary compare makes the key names case-sensitive, and the comma after the number
                ' keeps EventPage1 from matching EventPage10. A number with no EventPage (an empty
                ' row) is skipped; parsing stops at another missing key or after 64 entries.
                p1 = VB.InStr(MapData, "EventPage" & Format(Count) & ",", CompareMethod.Binary)
                If p1 = 0 Then GoTo NextEvent
                ' The destination is the quoted text that follows the EventPage key.
                p1 = VB.InStr(p1, MapData, """", CompareMethod.Binary)
                p2 = VB.InStr(p1 + 1, MapData, """", CompareMethod.Binary)
                If p1 = 0 Or p2 = 0 Then Exit Do
                Dst = Mid(MapData, p1 + 1, p2 - p1 - 1)
                StringToByteArray(Dst, EventItem(Count).Destination)
                p1 = VB.InStr(MapData, "EventMode." & Format(Count) & ",", CompareMethod.Binary)
                p2 = VB.InStr(p1 + 1, MapData, ",", CompareMethod.Binary)
                If p1 = 0 Or p2 = 0 Then Exit Do
                ' Up to three digits after the EventMode key form a bit field. Bits 1 and 2 give
                ' the edge, and bits 16 and 32 give the action. For example, 17 gives edge 1,
                ' because 17 And 3 = 1, and action 1, because 17 And 48 = 16.
                ConfigCount = Val(Mid(MapData, p2 + 1, 3))
                Select Case ConfigCount And (1 + 2)
                    Case 1
                        EventItem(Count).Edge = 1
                    Case 2
                        EventItem(Count).Edge = 2
                    Case 3
                        EventItem(Count).Edge = 3
                    Case Else
                        EventItem(Count).Edge = 0
                End Select
                ' In VB, + binds tighter than And, so this masks with 48.
                Select Case ConfigCount And 16 + 32
                    Case 16
                        EventItem(Count).Action = 1
                    Case 32
                        EventItem(Count).Action = 2
                    Case Else
                        EventItem(Count).Action = 0
                End Select
                p1 = VB.InStr(MapData, "EventAddress." & Format(Count) & ",", CompareMethod.Binary)
                p2 = VB.InStr(p1 + 1, MapData, ",", CompareMethod.Binary)
                If p1 = 0 Or p2 = 0 Then Exit Do
                EventItem(Count).ModuleAdd = Val(Mid(MapData, p2 + 1, 3))
                p1 = VB.InStr(MapData, "EventPoint." & Format(Count) & ",", CompareMethod.Binary)
                p2 = VB.InStr(p1 + 1, MapData, ",", CompareMethod.Binary)
                If p1 = 0 Or p2 = 0 Then Exit Do
                ' This format has no channel or module field, so the channel is fixed at 1 and the
                ' module at 16.
                EventItem(Count).ModuleChannel = 1
                EventItem(Count).ModulePoint = Val(Mid(MapData, p2 + 1, 3))
                EventItem(Count).ModuleID = 16
                p1 = p2
NextEvent:
                Count += 1
            Loop Until Count >= 64
        End If

        ' Every entry, whichever format filled it, is copied into EventCopy after parsing.
        For Count = 0 To 63
            ReDim EventCopy(Count).Destination(63)
            ReDim EventCopy(Count).Audio(31)
            EventCopy(Count) = EventItem(Count)
        Next Count
    End Sub

End Class

' Builds a tree of the map files that can be reached from the index map in a chosen project
' folder, by reading each map's binary header and animation records for links to other maps. Two
' lists run alongside the tree: lstFileOut is filled first with every map file in the folder and
' its subfolders, then BuildTree and AddNode move each file they reach into lstFileIn. Node colour
' carries state. Black nodes are scanned, opened and exported, blue ones mark index or repeated
' maps, and red ones mark missing files. Each node's Tag holds its subfolder prefix, so a node's
' file is RootDir & Tag & Text & ext, and SetSubDir must run before any list, tree or path work.
Option Explicit On 
Option Strict Off

Imports System.IO

Public Class frmTree
    ''' <summary>
    ''' Folder picked in btnBrowse, kept up to and including its last backslash, so every path is
    ''' built by plain concatenation.
    ''' </summary>
    Dim RootDir As String = ""
    ''' <summary>
    ''' Index into SubDir for the folder being scanned. BuildTree resets it, ScanProject sets it
    ''' from each resolved path, and AddNode reads it to tag and locate new children.
    ''' </summary>
    Dim RootSubDir As Integer
    ''' <summary>
    ''' Declared Short, so FileGet reads two bytes for the count of animation records.
    ''' </summary>
    Dim AnimationNum As Short = 0
    ''' <summary>
    ''' Buffers that ScanMAPFile reuses for every file and every record; their arrays are re-sized
    ''' before each read.
    ''' </summary>
    Dim Info As t_INFO
    Dim Animation As t_ANIMATION
    ''' <summary>
    ''' Ticks of the last mouse-down on the tree. It is set to zero after an expand or collapse is
    ''' allowed, so the next click is not paired with an older one.
    ''' </summary>
    Dim FirstMouseDownTime As Long
    Dim IsDoubleClick As Boolean = False
    ''' <summary>
    ''' Extension of map files. It becomes ".mdm" only when an index.mdm is picked while Testing is
    ''' set.
    ''' </summary>
    Dim ext As String = ".bdm"

    Private Const ENDLIST As Integer = 255
    Dim FolderListFile(255) As String
    Dim FolderListFileNum As Integer = 0
    ''' <summary>
    ''' Subfolder prefixes, each with a trailing backslash. Index 0 is the empty root prefix.
    ''' </summary>
    Dim SubDir(5) As String

    Dim Tabs As Integer

    Private Sub SetSubDir()
        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
            ReDim SubDir(5)
            SubDir(0) = ""
            SubDir(1) = "usera\"
            SubDir(2) = "user1\"
            SubDir(3) = "user2\"
            SubDir(4) = "user3\"
            SubDir(5) = "user4\"
        Else
            ReDim SubDir(0)
            SubDir(0) = ""
        End If
    End Sub

    ''' <summary>
    ''' Address text for Database entry i, chosen by module id. For example, add 2, channel 3 and
    ''' point 4 give "2:3.4" for &amp;H10. For &amp;H70, add 2 and point 5 give 16*(2-1)+5 = "21".
    ''' For &amp;H80 the same values give "37", and for &amp;HB0 they give 256*2+5 = "517". Ids
    ''' without a case give "-".
    ''' </summary>
    Private Function GetIconAddress(ByVal i As Integer, ByVal id As Byte) As String
        Select Case id
            Case &H10, &H20 ' Digital Input
                GetIconAddress = Format(Database(i).ModuleAdd) & ":" & Format(Database(i).ModuleChannel) & "." & Format(Database(i).ModulePoint)
            Case &H30, &H40 ' Analogic Input
                GetIconAddress = Format(Database(i).ModuleAdd) & ":" & Format(Database(i).ModuleChannel)
            Case &H24, &H34, &HF3, &HAF ' PULSE COUNTER VALUE
                GetIconAddress = Format(Database(i).ModuleAdd) & ":" & Format(Database(i).ModuleChannel) & "." & Format(Database(i).ModulePoint)
                ' KPI
            Case &HF
                GetIconAddress = Format(Database(i).ModuleAdd) & ":" & Format(Database(i).ModuleChannel) & "." & Format(Database(i).ModulePoint)
            Case &H5F
                GetIconAddress = Format(Database(i).ModuleAdd) & ":" & Format(Database(i).ModuleChannel) & "." & Format(Database(i).ModulePoint)
            Case &H70
                GetIconAddress = Format(16 * (Database(i).ModuleAdd - 1) + Database(i).ModulePoint)

            Case &H80
                GetIconAddress = Format(16 * (Database(i).ModuleAdd) + Database(i).ModulePoint)

            Case &HB0
                GetIconAddress = Format(256 * Database(i).ModuleAdd + Database(i).ModulePoint)
            Case &H60, &H50
                GetIconAddress = "-"
            Case &H90
                GetIconAddress = Format$(Database(i).ModuleAdd)
            Case Else
                GetIconAddress = "-"
        End Select
    End Function

    ''' <summary>
    ''' Label text for a module id, mostly taken from the LMsg table. Ids not listed give an empty
    ''' string rather than the "-" used by GetIconAddress.
    ''' </summary>
    Function GetIconType(ByVal id As Byte) As String
        Select Case id
            Case &H10
                GetIconType = LMsg(29)
            Case &H30
                GetIconType = LMsg(30)
            Case &H20
                GetIconType = LMsg(31)
            Case &H40
                GetIconType = LMsg(32)
            Case &H24
                GetIconType = "DFTP" '"TOTPULSE"
            Case &H34
                GetIconType = "DFTR" '"TOTPULSE_RES"
            Case &HF3
                GetIconType = "DFDV" '"PULSE_COUNTER_VALUE"
            Case &HAF
                GetIconType = LMsg(33)
            Case &HF
                GetIconType = "DFCK" '"KPI"
            Case &H5F
                GetIconType = "DFCC" '"COMPLEX KPI"
            Case &H70
                GetIconType = LMsg(34)
            Case &H80
                GetIconType = LMsg(35)
            Case &HB0
                GetIconType = LMsg(168)
            Case &H60
                GetIconType = LMsg(36)
            Case &H50
                GetIconType = LMsg(37)
            Case &H90
                GetIconType = LMsg(73) '"Alarm/Event", 
            Case &HA0
                GetIconType = LMsg(103) '"Beep", 
            Case &H0
                GetIconType = LMsg(98) '"None",
            Case Else
                GetIconType = ""
        End Select
    End Function

    ''' <summary>
    ''' Returns True only when at least one child node was added, which tells ScanProject whether to
    ''' recurse. Reads must follow the file layout in order: a 32-byte common header, a two-byte
    ''' record count, the info block, then per record ModuleID, 95 bytes, a 32-byte Description1,
    ''' 210 bytes, ModuleIDAux and 173 bytes. The unused byte blocks are read only to move the file
    ''' position forward.
    ''' </summary>
    Function ScanMAPFile(ByVal fName As String, ByVal FatherNode As TreeNode) As Boolean
        Dim HeaderComune(31) As Byte
        Dim HeaderAnimation(94), HeaderText2(209), UtilizzatoDaDigifarm(172) As Byte
        Dim i, j As Integer
        Dim FindNewMap As Boolean
        Dim MapName As String
        Dim file As Integer = FreeFile()

        FindNewMap = False

        Try
            FileOpen(file, fName, OpenMode.Binary, OpenAccess.Read)
            For i = 0 To UBound(HeaderComune)
                FileGet(file, HeaderComune(i))
            Next i
            FileGet(file, AnimationNum)

            ' The sizes set here decide how many bytes the next reads take: 32 bytes for
            ' RotationMap and 180 bytes for RFU.
            ReDim Info.RotationMap(31) : ReDim Info.RFU(179)
            FileGet(file, Info.SoftwareID)
            FileGet(file, Info.Version)
            FileGet(file, Info.MajorRelease)
            FileGet(file, Info.MinorRelease)
            FileGet(file, Info.MapFlag)
            For i = 0 To UBound(Info.RotationMap)
                FileGet(file, Info.RotationMap(i))
            Next i
            FileGet(file, Info.Backcolor)
            FileGet(file, Info.RFU)
            ' A file that CheckMAP turns down is closed and adds no children.
            If Not CheckMAP(Info, False) Then
                FileClose(file)
                Return False
            End If
            ' RotationMap names the map to rotate to, cut at its first dot, so "next.bdm" gives
            ' "next". A node that is itself a ROTATE node adds no rotation child, which stops
            ' chains of rotation nodes.
            MapName = ByteArrayToString(Info.RotationMap)
            If InStr(MapName, ".") <> 0 Then MapName = LeftStr(MapName, InStr(MapName, ".") - 1)
            If MapName <> "" AndAlso FatherNode.ImageKey <> "ROTATE" Then
                FindNewMap = True
                AddNode(fName, MapName, FatherNode, "ROTATE")
            End If

            For i = 0 To AnimationNum - 1
                ' Re-sized for each record so every Description1 read takes exactly 32 bytes.
                ReDim Animation.Description1(31)
                ReDim Animation.Description2(31)

                FileGet(file, Animation.ModuleID)
                For j = 0 To UBound(HeaderAnimation)
                    FileGet(file, HeaderAnimation(j))
                Next j
                For j = 0 To UBound(Animation.Description1)
                    FileGet(file, Animation.Description1(j))
                Next j
                For j = 0 To UBound(HeaderText2)
                    FileGet(file, HeaderText2(j))
                Next j
                FileGet(file, Animation.ModuleIDAux)
                For j = 0 To UBound(UtilizzatoDaDigifarm)
                    FileGet(file, UtilizzatoDaDigifarm(j))
                Next j
                ' A record whose main or auxiliary id is &H60 names another map through
                ' GetDescription.
                If Animation.ModuleID = &H60 Or Animation.ModuleIDAux = &H60 Then
                    MapName = GetDescription(Animation)
                    ' A link back to this map or to its parent is skipped. For example, map "b"
                    ' opened from "a" adds no child for a link to "a".
                    If MapName <> FatherNode.Text Then
                        If Not FatherNode.Parent Is Nothing Then
                            If MapName <> FatherNode.Parent.Text Then
                                FindNewMap = True
                                AddNode(fName, MapName, FatherNode, "PLAY")
                            End If
                        Else
                            FindNewMap = True
                            AddNode(fName, MapName, FatherNode, "PLAY")
                        End If

                    End If
                End If
            Next i

            FileClose(file)
        Catch ex As Exception
            FileClose(file)
            Return False
        End Try
        If FindNewMap Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Adds one child under FatherNode, or several for WEBS "uindex", and tags each with its
    ''' subfolder. Then, if the file exists and is not listed yet, it moves the name from lstFileOut
    ''' to lstFileIn. Children whose file is missing still get a node, which ScanProject later marks
    ''' red.
    ''' </summary>
    Sub AddNode(ByVal fName As String, ByVal NodeName As String, ByVal FatherNode As TreeNode, ByVal img As String)
        Dim j As Integer
        'Change / in \
        Do While InStr(NodeName, "/") <> 0
            NodeName = NodeName.Replace("/", "\")
        Loop
        If NodeName = "uindex" And ProjectTarget = Target.WEBS Then
            For i As Integer = 1 To UBound(SubDir)
                If InStr(fName, "\" & SubDir(i)) <> 0 Or FatherNode.Text = "index" Then
                    ' ADD NEW CHILD
                    FatherNode.Nodes.Add(SubDir(i) & NodeName)
                    FatherNode.Nodes(FatherNode.Nodes.Count - 1).ForeColor = Color.Black
                    ' ADD ICON
                    FatherNode.Nodes(FatherNode.Nodes.Count - 1).ImageKey = img
                    FatherNode.Nodes(FatherNode.Nodes.Count - 1).SelectedImageKey = img
                    ' The node text already holds the subfolder, so the Tag is the empty root
                    ' prefix, and RootDir & Tag & Text still gives the right path.
                    FatherNode.Nodes(FatherNode.Nodes.Count - 1).Tag = SubDir(0)

                    ' SEARCH NAME IN LIST FILE IN
                    For j = 0 To lstFileIn.Items.Count - 1
                        If UCase$(lstFileIn.Items(j).ToString()) = UCase$(SubDir(i) & NodeName) Then
                            Exit For
                        End If
                    Next j
                    If j = lstFileIn.Items.Count Then
                        fName = RootDir & SubDir(i) & NodeName & ext
                        ' VERIFY EXIST
                        If FileIO.FileSystem.FileExists(fName) Then
                            lstFileIn.Items.Add(SubDir(i) & NodeName)
                            lblNumIn.Text = Format$(lstFileIn.Items.Count) & " File(s)"
                            lstFileOut.Items.Remove(SubDir(i) & NodeName)
                            lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"
                            ' Lets the list labels repaint during a long scan. It is also why
                            ' btnBuildTree disables the buttons while building.
                            Application.DoEvents()
                        End If
                    End If


                End If
            Next i
        Else

            FatherNode.Nodes.Add(NodeName)
            FatherNode.Nodes(FatherNode.Nodes.Count - 1).ForeColor = Color.Black
            FatherNode.Nodes(FatherNode.Nodes.Count - 1).ImageKey = img
            FatherNode.Nodes(FatherNode.Nodes.Count - 1).SelectedImageKey = img
            ' "index" always lives in the root folder, so it gets slot 0 whatever folder the
            ' current scan is in.
            If NodeName <> "index" Then
                FatherNode.Nodes(FatherNode.Nodes.Count - 1).Tag = SubDir(RootSubDir)
            Else
                FatherNode.Nodes(FatherNode.Nodes.Count - 1).Tag = SubDir(0)
            End If
            ' SEARCH NAME IN LIST FILE IN
            For j = 0 To lstFileIn.Items.Count - 1
                If UCase$(lstFileIn.Items(j).ToString()) = UCase$(SubDir(RootSubDir) & NodeName) Then
                    Exit For
                End If
            Next j
            If j = lstFileIn.Items.Count Then
                ' Add to LIST FILE IN
                If InStrRev(NodeName, "/") <> 0 Then
                    fName = RootDir & RightStr(NodeName, Len(NodeName) - InStrRev(NodeName, "/")) & ext
                Else
                    fName = RootDir & SubDir(RootSubDir) & NodeName & ext
                End If
                ' Only files that exist are moved into lstFileIn, so lstFileIn lists reached files
                ' that are on disk.
                If FileIO.FileSystem.FileExists(fName) Then
                    lstFileIn.Items.Add(SubDir(RootSubDir) & NodeName)
                    lblNumIn.Text = Format$(lstFileIn.Items.Count) & " File(s)"
                    lstFileOut.Items.Remove(SubDir(RootSubDir) & NodeName)
                    lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"
                    Application.DoEvents()
                End If
            End If
            ' .. ADD TO LIST
        End If
    End Sub

    Private Function FindNode(ByVal Node As TreeNode, ByVal fname As String, ByVal ThisNode As TreeNode) As Boolean
        Dim i As Integer, tmp As String
        For i = 0 To Node.Nodes.Count - 1
            tmp = Node.Nodes(i).Text
            tmp = RightStr(tmp, Len(tmp) - InStrRev(tmp, "\"))
            If UCase$(tmp) = UCase$(fname) And Node.Nodes(i).ForeColor = Color.Black AndAlso Node.Nodes(i) IsNot ThisNode Then
                FindNode = True
                Exit Function
            End If
            If FindNode(Node.Nodes(i), fname, ThisNode) Then
                FindNode = True
                Exit Function
            End If
        Next i
        FindNode = False
    End Function

    ''' <summary>
    ''' Depth-first search of Node's descendants for the first black node whose whole text matches
    ''' fname without regard to case. It returns Nothing when no node matches.
    ''' </summary>
    Private Function SearchMainNode(ByVal Node As TreeNode, ByVal fname As String, ByVal ThisNode As TreeNode) As TreeNode
        Dim i As Integer, tmp As TreeNode
        For i = 0 To Node.Nodes.Count - 1
            If UCase$(Node.Nodes(i).Text) = UCase$(fname) And Node.Nodes(i).ForeColor = Color.Black Then
                SearchMainNode = Node.Nodes(i)
                Exit Function
            End If
            tmp = SearchMainNode(Node.Nodes(i), fname, ThisNode)
            If Not tmp Is Nothing Then
                SearchMainNode = tmp
                Exit Function
            End If
        Next i
        SearchMainNode = Nothing
    End Function

    ''' <summary>
    ''' Resolves a node's name to a file and updates RootSubDir. It then either marks the node
    ''' (stop, repeat or missing) or reads the map and recurses into the children it added, so the
    ''' tree grows depth-first. Skipindex is False only for the root call, so the root index is
    ''' scanned while later links back to "index" are marked as stops.
    ''' </summary>
    Private Sub ScanProject(ByVal fName As String, ByVal ThisNode As TreeNode, Optional ByVal Skipindex As Boolean = True)
        Dim found As Boolean, i As Integer, StartName As String, RootName As String
        'Change / in \
        Do While InStr(fName, "/") <> 0
            fName = fName.Replace("/", "\")
        Loop
        StartName = fName

        ' CALCULATE FOR FILE
        If RightStr(fName, 7) = "\uindex" And ProjectTarget = Target.WEBS Then
            ' CALCULATE FOR WEBS user?/uindex
            RootName = fName
            fName = RootDir & fName & ext
        Else
            ' A map linked straight from index lives in the root folder, so the subfolder slot
            ' goes back to 0 before the path is built. The root call has StartName "index", so
            ' this branch never reads the root's missing Parent.
            If StartName <> "index" Then
                If ThisNode.Parent.Text = "index" Then
                    RootSubDir = 0
                End If
            End If

            RootName = SubDir(RootSubDir) & fName
            ' A name that already contains the extension does not get it a second time.
            If InStr(fName, ext) = 0 Then
                fName = RootDir & SubDir(RootSubDir) & fName & ext
            Else
                fName = RootDir & SubDir(RootSubDir) & fName
            End If

        End If
        ' Runs after the path is resolved and before ScanMAPFile, so children added from this file
        ' are tagged with this file's folder. The first match wins; with no match the slot keeps
        ' its value.
        If InStr(fName, "\usera\") <> 0 Then
            RootSubDir = 1
        ElseIf InStr(fName, "\user1\") <> 0 Then
            RootSubDir = 2
        ElseIf InStr(fName, "\user2\") <> 0 Then
            RootSubDir = 3
        ElseIf InStr(fName, "\user3\") <> 0 Then
            RootSubDir = 4
        ElseIf InStr(fName, "\user4\") <> 0 Then
            RootSubDir = 5
        End If

        If FileIO.FileSystem.FileExists(fName) Then
            If StartName = "index" And Skipindex = True Then    ' INDEX
                ThisNode.ForeColor = Color.Blue '" INDEX"
                If ThisNode.ImageKey <> "ROTATE" Then
                    ThisNode.ImageKey = "STOP"
                    ThisNode.SelectedImageKey = "STOP"
                End If
            ElseIf InStr(fName, "\uindex" & ext) <> 0 And ProjectTarget = Target.WEBS AndAlso ThisNode.Parent.Text <> "index" Then    ' USERARR DIGIFARM
                ThisNode.ForeColor = Color.Blue '" INDEX"
                If ThisNode.ImageKey <> "ROTATE" Then
                    ThisNode.ImageKey = "STOP"
                    ThisNode.SelectedImageKey = "STOP"
                End If
            Else
                ' A map already shown by another black node is marked as a repeat (blue, STOP) and
                ' not scanned again. This keeps each map expanded once and stops cycles. A ROTATE
                ' icon is kept so rotation links stay recognisable. A direct child of the root counts
                ' when it comes before the one that holds this node, or is that one: those are scanned.
                Dim tmp As String
                For i = 0 To treProject.Nodes(0).Nodes.Count - 1
                    tmp = treProject.Nodes(0).Nodes(i).Text
                    If FindNode(treProject.Nodes(0).Nodes(i), StartName, ThisNode) Or (UCase$(RightStr(tmp, Len(tmp) - InStrRev(tmp, "\"))) = UCase$(StartName) And treProject.Nodes(0).Nodes(i).ForeColor = Color.Black AndAlso treProject.Nodes(0).Nodes(i) IsNot ThisNode) Then
                        ThisNode.ForeColor = Color.Blue
                        If ThisNode.ImageKey <> "ROTATE" Then
                            ThisNode.ImageKey = "STOP"
                            ThisNode.SelectedImageKey = "STOP"
                        End If
                        Exit Sub
                    End If
                    If (ThisNode.FullPath & "\").StartsWith(treProject.Nodes(0).Nodes(i).FullPath & "\") Then Exit For
                Next i
                ' IF THE NODE NOT EXIST!
                found = ScanMAPFile(fName, ThisNode)
                If found Then
                    For i = 0 To ThisNode.Nodes.Count - 1
                        If i >= ThisNode.Nodes.Count Then Exit For
                        ScanProject(ThisNode.Nodes(i).Text, ThisNode.Nodes(i), True)
                    Next i
                End If
            End If
        Else    ' NOTEXIST
            ' A missing file is marked red, and double-click and export skip it. A missing "index"
            ' is shown as a stop instead.
            If ThisNode.Text <> "index" Then
                ThisNode.ForeColor = Color.Red '" NOT EXIST"
                ThisNode.ImageKey = "NOTEXIST"
                ThisNode.SelectedImageKey = "NOTEXIST"
            Else
                ThisNode.ForeColor = Color.Blue '" INDEX"
                If ThisNode.ImageKey <> "ROTATE" Then
                    ThisNode.ImageKey = "STOP"
                    ThisNode.SelectedImageKey = "STOP"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the tree and rebuilds it from RootDir's index map. It expects lstFileOut to be filled
    ''' already, so reached files can be moved out of it. With no folder or no index file the tree
    ''' stays empty. BeginUpdate and EndUpdate hold back redraws while the scan adds nodes.
    ''' </summary>
    Private Sub BuildTree()
        Cursor.Current = Cursors.WaitCursor
        treProject.BeginUpdate()
        treProject.Nodes.Clear()
        RootSubDir = &H0
        If FileIO.FileSystem.DirectoryExists(RootDir) Then
            If FileIO.FileSystem.FileExists(RootDir & "index" & ext) Then
                treProject.Nodes.Add("index")
                treProject.Nodes(0).ForeColor = Color.Black
                treProject.Nodes(0).ImageKey = "HOME"
                treProject.Nodes(0).SelectedImageKey = "HOME"
                treProject.Nodes(0).Tag = SubDir(0)
                ' The root index is moved by hand because it is not added through AddNode.
                lstFileIn.Items.Add("index")
                lblNumIn.Text = Format$(lstFileIn.Items.Count) & " File(s)"
                lstFileOut.Items.Remove("index")
                lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"

                ScanProject(treProject.Nodes(0).Text, treProject.Nodes(0), False)
            End If
        End If
        treProject.EndUpdate()
        ' Expanded after EndUpdate so the whole tree shows once, fully open.
        If treProject.Nodes.Count > 0 Then treProject.Nodes(0).ExpandAll()
        lblNumIn.Text = Format$(lstFileIn.Items.Count) & " File(s)"
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists every file in the root folder and in each SubDir folder whose name contains ext, as
    ''' the subfolder prefix plus the name cut at ext. For example, "home.bdm" in "user1\" gives
    ''' "user1\home". Duplicates are skipped. A subfolder that cannot be listed throws, which is
    ''' caught, and the loop goes on to the next folder.
    ''' </summary>
    Private Sub BuildFileOutList()
        Dim fCompleteList() As String, tmp As String, i, j As Integer
        Dim lInternalSearching As Boolean = False

        If RootDir Is Nothing Then Exit Sub
        If RootDir = "" Then Exit Sub

        lstFileOut.Items.Clear()

        ' SCANS UNUSED FILES
        For k As Integer = 0 To UBound(SubDir)
            Try
                fCompleteList = IO.Directory.GetFiles(RootDir & SubDir(k))
                For i = 0 To fCompleteList.Length - 1
                    tmp = fCompleteList(i).Replace("/", "\")
                    If InStr(tmp, ext) <> 0 Then
                        If InStrRev(tmp, "\") <> 0 Then
                            tmp = RightStr(tmp, Len(tmp) - InStrRev(tmp, "\"))
                        End If
                        tmp = SubDir(k) & LeftStr(tmp, InStr(tmp, ext) - 1)
                        For j = 0 To lstFileOut.Items.Count - 1
                            If lstFileOut.Items(j).ToString() = tmp Then Exit For
                        Next
                        If j = lstFileOut.Items.Count Then
                            lstFileOut.Items.Add(tmp)
                            lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"
                        End If
                    End If
                Next i
            Catch
                Exit Try
            End Try
        Next k
    End Sub


    ' OPEN ALL FILE
    Private Sub OpenNode(ByVal Node As TreeNode)
        Dim i As Integer, tmp As String
        For i = 0 To Node.Nodes.Count - 1
            ' FATHER?
            tmp = Node.Nodes(i).Text
            If InStrRev(tmp, "/") <> 0 Then tmp = RightStr(tmp, Len(tmp) - InStrRev(tmp, "/"))
            ' Text after the last "/" is kept, and the path is rebuilt as RootDir & Tag & name &
            ' ext.
            If Node.Nodes(i).ForeColor = Color.Black AndAlso FileIO.FileSystem.FileExists(RootDir & Node.Nodes(i).Tag.ToString & tmp & ext) Then
                mdiGraphics.LoadMap(RootDir & Node.Nodes(i).Tag.ToString & tmp & ext, False, True)
                OpenNode(Node.Nodes(i))
            End If
        Next i
    End Sub

    ' EXPORT PROCEDURE
    Private Function ExportNode(ByVal Node As TreeNode, ByVal Confirmation As Boolean) As Boolean
        Dim i As Integer
        Dim frm As frmMap
        For i = 0 To Node.Nodes.Count - 1
            If Node.Nodes(i).ForeColor = Color.Black Then
                frm = mdiGraphics.LoadMap(RootDir & Node.Nodes(i).Tag.ToString & Node.Nodes(i).Text & ext, False, False)
                If Not frm Is Nothing Then
                    If Confirmation = False Then
                        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                            ' The output folder comes from ChangeDir on RootDir with "\Maps\" and
                            ' the target folder segment; the tag and name are appended to it.
                            frm.SaveHTMFile(ChangeDir(RootDir, "\Maps\", "\Webs\") & Node.Nodes(i).Tag.ToString & Node.Nodes(i).Text & ext)
                        Else
                            frm.SaveMNUFile(ChangeDir(RootDir, "\Maps\", "\DFTouch2\") & Node.Nodes(i).Tag.ToString & Node.Nodes(i).Text & ext)
                        End If
                        ExportNode(Node.Nodes(i), False)
                    Else
                        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                            If Not mdiGraphics.SaveHTML(frm) Then
                                Return False
                            End If
                        Else
                            If Not mdiGraphics.SaveMNU(frm) Then
                                Return False
                            End If
                        End If
                        If ExportNode(Node.Nodes(i), True) = False Then
                            Return False
                        End If
                    End If
                    ' Maps loaded only for export are closed; windows the user already has open
                    ' stay.
                    If Not frm.Visible Then frm.Close()
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Hides instead of closing so the tree and lists survive until the form is shown again;
    ''' FormClosing does the same.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Takes RootDir from the picked file's folder, kept with its trailing backslash. For example,
    ''' "C:\P\Maps\index.bdm" gives "C:\P\Maps\". InitialDirectory keeps the folder without the
    ''' backslash. Any other file name leaves ext unchanged.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If RootDir <> "" Then
            dlgOpen.InitialDirectory = RootDir
        ElseIf dlgOpen.InitialDirectory = "" Then
            dlgOpen.InitialDirectory = GetProjectDir(UserMAPDir)
        End If
        dlgOpen.Filter = LMsg(2)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = "index.bdm"
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\") ' Mono's dialog gives "/"
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            txtDir.Text = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\"))
            RootDir = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\"))
            If dlgOpen.SafeFileName = "index.bdm" Then
                ext = ".bdm"
            ElseIf Testing = True And dlgOpen.SafeFileName = "index.mdm" Then
                ext = ".mdm"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Buttons are disabled while building because AddNode calls DoEvents, which could let a second
    ''' click start again halfway. The out list must be built before the tree, since BuildTree moves
    ''' entries from out to in.
    ''' </summary>
    Private Sub btnBuildTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildTree.Click
        Dim Control As Object
        SetSubDir()

        For Each Control In grpButton.Controls
            If TypeOf Control Is System.Windows.Forms.Button Then
                CType(Control, System.Windows.Forms.Button).Enabled = False
            End If
        Next
        lstFileIn.Items.Clear()
        lstFileOut.Items.Clear()
        BuildFileOutList()
        BuildTree()
        For Each Control In grpButton.Controls
            If TypeOf Control Is System.Windows.Forms.Button Then
                CType(Control, System.Windows.Forms.Button).Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the index map and asks how to export. Yes writes the whole black tree straight to the
    ''' target folder. No exports it through the save calls, stopping at the first one that returns
    ''' False. Any other answer exports nothing.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim frm As frmMap
        Dim MBResult As MsgBoxResult
        Dim fCompleteList() As String
        ' OPEN INDEX AND WORK!
        SetSubDir()
        If FileIO.FileSystem.DirectoryExists(RootDir) Then
            If FileIO.FileSystem.FileExists(RootDir & "index" & ext) And treProject.Nodes.Count > 0 Then
                frm = mdiGraphics.LoadMap(RootDir & treProject.Nodes(0).Text & ext, False, False)
                If Not frm Is Nothing Then
                    MBResult = MsgBox(LMsg(99), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "BDGraph")
                    ' START THE EPIC WORK
                    Cursor.Current = Cursors.WaitCursor
                    If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                        fCompleteList = IO.Directory.GetFiles(ChangeDir(RootDir, "\Maps\", "\Webs\") & "img")
                    Else
                        fCompleteList = IO.Directory.GetFiles(ChangeDir(RootDir, "\Maps\", "\DFTouch2\"))
                    End If
                    If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                        If MBResult = MsgBoxResult.Yes Then
                            frm.SaveHTMFile(ChangeDir(RootDir, "\Maps\", "\Webs\") & treProject.Nodes(0).Text & ext)
                            ExportNode(treProject.Nodes(0), False)
                        ElseIf MBResult = MsgBoxResult.No Then
                            If mdiGraphics.SaveHTML(frm) Then
                                ExportNode(treProject.Nodes(0), True)
                            End If
                        End If
                    Else
                        If MBResult = MsgBoxResult.Yes Then
                            frm.SaveMNUFile(ChangeDir(RootDir, "\Maps\", "\DFTouch2\") & treProject.Nodes(0).Text & ext)
                            ExportNode(treProject.Nodes(0), False)
                        ElseIf MBResult = MsgBoxResult.No Then
                            If mdiGraphics.SaveMNU(frm) Then
                                ExportNode(treProject.Nodes(0), True)
                            End If
                        End If
                    End If
                    If Not frm.Visible Then frm.Close()
                    Cursor.Current = Cursors.Default
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the index map and its black subtree. It then opens each direct child of index whose
    ''' text starts with "uindex" and is longer, e.g. "uindex1" but not "uindex", together with that
    ''' child's subtree.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim i As Integer, tmp As String
        If treProject.Nodes.Count > 0 Then
            If FileIO.FileSystem.DirectoryExists(RootDir) Then
                Cursor.Current = Cursors.WaitCursor
                ' OPEN INDEX FIRST
                If FileIO.FileSystem.FileExists(RootDir & "index" & ext) Then
                    mdiGraphics.LoadMap(RootDir & treProject.Nodes(0).Text & ext, False, True)
                    OpenNode(treProject.Nodes(0))
                End If
                ' OPEN USER DIGIFARM
                For i = 0 To treProject.Nodes(0).Nodes.Count - 1
                    tmp = treProject.Nodes(0).Nodes(i).Text
                    If LCase$(Mid$(tmp, 1, 6)) = "uindex" And Len(tmp) > 6 Then
                        mdiGraphics.LoadMap(RootDir & tmp & ext, False, True)
                        OpenNode(treProject.Nodes(0).Nodes(i))
                    End If
                Next
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    ' CARICA DATABASE
    Private Sub btnDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabase.Click
        Dim frmDb As frmDatabase = New frmDatabase
        Dim i As Integer, tmp As String, pos As Integer
        ReDim Database(0)

        btnOpen_Click(Nothing, e)

        Dim frm As frmMap
        For Each frm In mdiGraphics.MdiChildren
            frm.UpdateDatabase()
        Next

        With frmDb.dgvProperties
            For i = 0 To UBound(Database) - 1
                ' ID
                .Rows.Add()
                ' Row IDs are 1-based and padded to five digits, so slot 0 shows as "00001".
                .Item(0, i).Value = Format(i + 1, "00000")
                ' DESCRIPTION
                tmp = Database(i).Description
                If tmp = "" Then tmp = "-"
                .Item(1, i).Value = tmp
                ' TYPE
                tmp = GetIconType(Database(i).ModuleID)
                .Item(2, i).Value = tmp
                ' ADDRESS
                tmp = GetIconAddress(i, Database(i).ModuleID)
                .Item(3, i).Value = tmp
                ' FILE NAME
                pos = InStrRev(Database(i).FileName, "\")
                tmp = RightStr(Database(i).FileName, Len(Database(i).FileName) - pos)
                .Item(4, i).Value = tmp
            Next
        End With

        ShowDialogForm(frmDb, "BDGraph")
    End Sub

    Private Sub btnExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        If treProject.Nodes.Count > 0 Then
            treProject.Nodes(0).ExpandAll()
        End If
    End Sub

    Private Sub btnCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollapse.Click
        If treProject.Nodes.Count > 0 Then
            treProject.Nodes(0).Collapse()
        End If
    End Sub

    ''' <summary>
    ''' Selects in the tree the node of the file picked in lstFileIn. For WEBS it first strips a
    ''' six-character subfolder prefix, because only the uindex node texts carry one. For example,
    ''' "user1\home" is looked up as "home".
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim i As Integer
        Dim tmp As TreeNode, StartName As String = ""
        SetSubDir()
        If lstFileIn.SelectedIndex <> -1 Then
            StartName = lstFileIn.Items(lstFileIn.SelectedIndex).ToString
        End If

        If StartName <> "" Then
            If Not RightStr(StartName, 7) = "\uindex" And ProjectTarget = Target.WEBS Then
                For i = 0 To UBound(SubDir)
                    If LeftStr(StartName, 6) = SubDir(i) Then
                        StartName = RightStr(StartName, Len(StartName) - Len(SubDir(i)))
                        Exit For
                    End If
                Next
            End If

            tmp = SearchMainNode(treProject.Nodes(0), StartName, treProject.Nodes(0))
            If Not tmp Is Nothing Then
                treProject.SelectedNode = tmp
                treProject.Select()
                treProject.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes from disk every file still in lstFileOut, after the user confirms, using RootDir
    ''' &amp; item &amp; ext.
    ''' </summary>
    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        Dim Fileout As IO.FileInfo, tmp As Object
        If MsgBox(LMsg(92), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
        For Each tmp In lstFileOut.Items
            Fileout = New IO.FileInfo(RootDir & lstFileOut.GetItemText(tmp) & ext)
            Fileout.Delete()
        Next
        lstFileOut.Items.Clear()
        lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"
    End Sub

    ''' <summary>
    ''' Deletes only the selected file from lstFileOut, after the user confirms, then drops it from
    ''' the list.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If lstFileOut.SelectedIndex = -1 Then Exit Sub
        If lstFileOut.SelectedItem Is "" Then Exit Sub
        If MsgBox(LMsg(92), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
        Dim Fileout As IO.FileInfo = New IO.FileInfo(RootDir & lstFileOut.GetItemText(lstFileOut.SelectedItem) & ext)
        Fileout.Delete()
        lstFileOut.Items.RemoveAt(lstFileOut.SelectedIndex)
        lblNumOut.Text = Format$(lstFileOut.Items.Count) & " File(s)"
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("AlberoProgetto.html")
    End Sub

    ''' <summary>
    ''' A mouse-down that counts as the second click of a double click cancels the expand or
    ''' collapse it would cause, so double-clicking a node opens its map without folding it.
    ''' </summary>
    Private Sub treProject_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treProject.BeforeCollapse
        If IsDoubleClick AndAlso e.Action = TreeViewAction.Collapse Then e.Cancel = True Else FirstMouseDownTime = 0
    End Sub

    Private Sub treProject_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treProject.BeforeExpand
        If IsDoubleClick AndAlso e.Action = TreeViewAction.Expand Then e.Cancel = True Else FirstMouseDownTime = 0
    End Sub

    Private Sub treProject_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treProject.MouseDown
        ' Ticks are 100 ns, so the double-click time in ms times 10000 gives ticks; for example,
        ' 500 ms is 5,000,000 ticks.
        If (Now.Ticks - FirstMouseDownTime) <= (SystemInformation.DoubleClickTime * 10000L) Then
            IsDoubleClick = True
        Else : IsDoubleClick = False
        End If
        FirstMouseDownTime = Now.Ticks
    End Sub
    Private Sub treProject_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treProject.NodeMouseDoubleClick
        Dim fname As String = e.Node.Text
        ' Red nodes have no file to open. Slashes become backslashes before the path RootDir & Tag
        ' & name is built.
        If e.Node.ForeColor = Color.Red Then Exit Sub
        Do While InStr(fname, "/") <> 0
            fname = fname.Replace("/", "\")
        Loop
        mdiGraphics.LoadMap(RootDir & e.Node.Tag.ToString & fname & ext, False, True)
    End Sub

    ''' <summary>
    ''' The close is cancelled and the form hidden, so its state is kept as with btnClose.
    ''' </summary>
    Private Sub frmTree_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True : Me.DialogResult = Windows.Forms.DialogResult.OK : Me.Hide()
    End Sub

    Private Sub frmTree_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' SubDir is sized here so paths work before btnBuildTree is first clicked; the form is
        ' pinned to the top-left corner at full working-area height.
        SetSubDir()
        Me.Top = 0
        Me.Left = 0
        Me.Width = 689
        Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
    End Sub

    ' DISABLE RESIZE
    Private Sub frmTree_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Heights follow the form's height, with both lists 114 smaller than the button group,
        ' while the width is forced back to 689.
        grpButton.Height = Me.Height - 70
        treProject.Height = Me.Height - 70
        lstFileIn.Height = grpButton.Height - 114
        Me.Width = 689
        lstFileOut.Height = grpButton.Height - 114
        Me.Width = 689
    End Sub

    ''' <summary>
    ''' Opens the map for the double-clicked name in either list, keeping the text after the last
    ''' "/". It then sets UserMAPDir from that file's folder through GetProjectDir.
    ''' </summary>
    Private Sub lstFile_DoubleClick(sender As Object, e As System.EventArgs) Handles lstFileIn.DoubleClick, lstFileOut.DoubleClick
        Dim tmp As String = ""
        Dim i As Integer = CType(sender, ListBox).SelectedIndex
        If i = -1 Then Exit Sub
        tmp = CType(sender, ListBox).Items(i).ToString
        If InStrRev(tmp, "/") <> 0 Then tmp = RightStr(tmp, Len(tmp) - InStrRev(tmp, "/"))
        mdiGraphics.LoadMap(RootDir & tmp & ext, False, True)
        UserMAPDir = GetProjectDir(FileIO.FileSystem.GetFileInfo(RootDir & tmp & ext).DirectoryName)
    End Sub

End Class

' Writes the map editor's state to disk and edits it in bulk. SaveMAPFile writes the background
' picture name, the Info header and every Animation record to a binary .bdm file, then copies the
' images those records use into the map's image folder. SaveHTMFile and SaveMNUFile pass the same
' shared state (FilePathName, Animation, AnimationNum, Info) to page generators and write what
' they return. SaveHTMFile ends by calling CopyMAPFile, which copies an already saved .bdm from
' the Maps tree into the Webs tree, so a map save has to come first for that copy to find a
' source. CheckIcon and CheckPicture tidy the Animation records, and ChangeAllFonts restyles their
' text.
Imports System.IO

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    'pointed to the current file into PC

    Public Sub SaveMAPFile(ByVal fName As String)
        Dim byte1 As Byte
        Dim byte0 As Byte
        Dim pname(0 To 31) As Byte
        Dim destfile As String
        Dim mapdir As String
        Dim fnum As Int32
        fnum = FreeFile()
        ' Swaps the extension while keeping the dot. For example "C:\P\Maps\a.htm" becomes
        ' "C:\P\Maps\a.bdm".
        fName = LeftStr(fName, InStrRev(fName, ".")) & "bdm"
        ' Binary mode writes over an existing file without shortening it, so an older, longer file
        ' would keep its trailing bytes. Deleting the map file first avoids that.
        If System.IO.File.Exists(fName) Then System.IO.File.Delete(fName)
        FileName = fName
        ' FilePathName is the folder without its trailing backslash. Later steps here and
        ' SetHTMLEnvironment/SetMNUEnvironment use it.
        FilePathName = LeftStr(FileName, InStrRev(FileName, "\") - 1)
        FileOpen(fnum, fName, OpenMode.Binary)
        ' pname has 32 elements (0 To 31), so the background name always takes 32 bytes. Every
        ' field after it therefore starts at a fixed offset.
        StringToByteArray(BackGroundPicture, pname)
        FilePut(fnum, pname)
        ' The record count comes before the header, so a reader knows how many records to read
        ' after it.
        FilePut(fnum, AnimationNum)
        Dim vers As String
        vers = My.Application.Info.Version.ToString
        Info.SoftwareID = 66
        Info.Version = Val(LeftStr(vers, InStr(vers, ".") - 1))
        vers = RightStr(vers, Len(vers) - InStr(vers, "."))
        Info.MajorRelease = Val(LeftStr(vers, InStr(vers, ".") - 1))
        vers = RightStr(vers, Len(vers) - InStr(vers, "."))
        Info.MinorRelease = Val(LeftStr(vers, InStr(vers, ".") - 1))
        ' The header fields are written in a fixed order with no tags, so any reader must read
        ' them in exactly this order and with these types.
        FilePut(fnum, Info.SoftwareID)
        FilePut(fnum, Info.Version)
        FilePut(fnum, Info.MajorRelease)
        FilePut(fnum, Info.MinorRelease)
        FilePut(fnum, Info.MapFlag)
        FilePut(fnum, Info.RotationMap)
        FilePut(fnum, Info.Backcolor)
        FilePut(fnum, Info.RFU)

        Dim i As Int32
        ' Each record is written field by field with no length or marker. Inserting, removing or
        ' retyping any field shifts every later field and every later record for a reader.
        For i = 0 To AnimationNum - 1
            FilePut(fnum, Animation(i).ModuleID)
            FilePut(fnum, Animation(i).ModuleAdd)
            FilePut(fnum, Animation(i).ModuleChannel)
            FilePut(fnum, Animation(i).ModulePoint)
            ' Command is stored as two bytes, low byte first. For example &H1234 gives byte0=&H34
            ' and byte1=&H12. Mask, CommandAux and MaskAux are split the same way further down.
            byte0 = Animation(i).Command And &HFF
            byte1 = Animation(i).Command \ &H100
            FilePut(fnum, byte0)
            FilePut(fnum, byte1)
            FilePut(fnum, Animation(i).Flag)
            FilePut(fnum, Animation(i).ImageX0)
            FilePut(fnum, Animation(i).ImageY0)
            FilePut(fnum, Animation(i).ImageX1)
            FilePut(fnum, Animation(i).ImageY1)
            FilePut(fnum, Animation(i).TextX0)
            FilePut(fnum, Animation(i).TextY0)
            FilePut(fnum, Animation(i).TextX1)
            FilePut(fnum, Animation(i).TextY1)
            FilePut(fnum, Animation(i).IconOffPtr)
            FilePut(fnum, Animation(i).IconOnPtr)
            FilePut(fnum, Animation(i).IconAltPtr)
            FilePut(fnum, Animation(i).Value)
            FilePut(fnum, Animation(i).ZeroValue)
            FilePut(fnum, Animation(i).FullScaleValue)
            FilePut(fnum, Animation(i).FieldZeroValue)
            FilePut(fnum, Animation(i).FieldFullScaleValue)
            byte0 = Animation(i).Mask And &HFF
            byte1 = Animation(i).Mask \ &H100
            FilePut(fnum, byte0)
            FilePut(fnum, byte1)
            FilePut(fnum, Animation(i).Decimals)
            FilePut(fnum, Animation(i).TextFontFlag)
            FilePut(fnum, Animation(i).TextColor)
            FilePut(fnum, Animation(i).TextFontSize)
            ' The name and text fields are byte arrays, so FilePut writes their raw bytes with no
            ' length prefix.
            FilePut(fnum, Animation(i).TextFontName)
            FilePut(fnum, Animation(i).Description1)
            FilePut(fnum, Animation(i).IconOffName)
            FilePut(fnum, Animation(i).IconOnName)
            FilePut(fnum, Animation(i).IconAltName)
            FilePut(fnum, Animation(i).IconOffText)
            FilePut(fnum, Animation(i).IconOnText)
            FilePut(fnum, Animation(i).IconAltText)
            FilePut(fnum, Animation(i).BuiltInID)
            FilePut(fnum, Animation(i).BuiltInFlag)
            FilePut(fnum, Animation(i).BuiltinColor1)
            FilePut(fnum, Animation(i).BuiltinColor2)
            FilePut(fnum, Animation(i).BuiltinColor3)
            FilePut(fnum, Animation(i).BuiltinColor4)
            FilePut(fnum, Animation(i).ModuleIDAux)
            FilePut(fnum, Animation(i).ModuleAddAux)
            FilePut(fnum, Animation(i).ModuleChannelAux)
            FilePut(fnum, Animation(i).ModulePointAux)
            byte0 = Animation(i).CommandAux And &HFF
            byte1 = Animation(i).CommandAux \ &H100
            FilePut(fnum, byte0)
            FilePut(fnum, byte1)
            FilePut(fnum, Animation(i).ValueAux)
            FilePut(fnum, Animation(i).ZeroValueAux)
            FilePut(fnum, Animation(i).FullScaleValueAux)
            FilePut(fnum, Animation(i).FieldZeroValueAux)
            FilePut(fnum, Animation(i).FieldFullScaleValueAux)
            byte0 = Animation(i).MaskAux And &HFF
            byte1 = Animation(i).MaskAux \ &H100
            FilePut(fnum, byte0)
            FilePut(fnum, byte1)
            FilePut(fnum, Animation(i).DecimalsAux)
            FilePut(fnum, Animation(i).Digits)
            FilePut(fnum, Animation(i).Description2)
            FilePut(fnum, Animation(i).RFU)
        Next i
        ' The file is closed before any image copying, so a failed copy cannot leave the map file
        ' open.
        FileClose(fnum)

        ' InStr returns a position, and any nonzero position counts as True. The +4 keeps the
        ' folder up to the "s" of "\Maps". For example "C:\P\Maps\sub" gives "C:\P\Maps". The
        ' match is case-sensitive, so "\maps" falls through to the Else branch.
        If InStr(FilePathName, "\Maps", CompareMethod.Binary) Then
            mapdir = LeftStr(FilePathName, InStr(FilePathName, "\Maps", CompareMethod.Binary) + 4)
        Else
            mapdir = FilePathName
        End If

        ' Paths are built by plain concatenation with no separator inserted. The folder for
        ' ImageLocation(6) is created before any copy into it.
        If Not System.IO.Directory.Exists(mapdir & ImageLocation(6)) Then System.IO.Directory.CreateDirectory(mapdir & ImageLocation(6))
        fName = BackGroundPicturePath & "\" & BackGroundPicture
        destfile = mapdir & ImageLocation(6) & BackGroundPicture
        ' The background image is copied only if the source exists and the target does not, so an
        ' image already in the map folder is never overwritten. Copy errors are ignored and the
        ' save still completes.
        If System.IO.File.Exists(fName) And Not System.IO.File.Exists(destfile) Then
            Try
                System.IO.File.Copy(fName, destfile, True)
            Catch
            End Try
        End If
        For i = 0 To AnimationNum - 1
            ' Each icon's source lies under the application folder, in the subfolder chosen by its
            ' pointer index. All three icons go to the same map image folder, and they follow the
            ' same copy-only-if-missing rule as the background.
            fName = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOffPtr) & ByteArrayToString(Animation(i).IconOffName)
            destfile = mapdir & ImageLocation(6) & ByteArrayToString(Animation(i).IconOffName)
            If System.IO.File.Exists(fName) And Not System.IO.File.Exists(destfile) Then
                Try
                    System.IO.File.Copy(fName, destfile, True)
                Catch
                End Try
            End If
            fName = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOnPtr) & ByteArrayToString(Animation(i).IconOnName)
            destfile = mapdir & ImageLocation(6) & ByteArrayToString(Animation(i).IconOnName)
            If System.IO.File.Exists(fName) And Not System.IO.File.Exists(destfile) Then
                Try
                    System.IO.File.Copy(fName, destfile, True)
                Catch
                End Try
            End If
            fName = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconAltPtr) & ByteArrayToString(Animation(i).IconAltName)
            destfile = mapdir & ImageLocation(6) & ByteArrayToString(Animation(i).IconAltName)
            If System.IO.File.Exists(fName) And Not System.IO.File.Exists(destfile) Then
                Try
                    System.IO.File.Copy(fName, destfile, True)
                Catch
                End Try
            End If
        Next i

        ' The form caption becomes the bare file name, and clearing Modified marks the editor
        ' state as saved.
        Text = RightStr(FileName, Len(FileName) - InStrRev(FileName, "\"))
        Modified = False
    End Sub

    ''' <summary>
    ''' Removes every record whose ModuleID gets an empty string from GetIconType and shifts later
    ''' records down, keeping the array packed.
    ''' </summary>
    Private Sub CheckIcon()
        Dim i As Int32
        Dim j As Int32
        Dim animationcnt As Int16
        animationcnt = AnimationNum
        For i = 0 To AnimationNum - 1
            ' The For bound was fixed at the starting count, so the loop has to stop itself once i
            ' reaches the shrunken count.
            If i = animationcnt Then Exit For
            If GetIconType(Animation(i).ModuleID) = "" Then
                ' With j = animationcnt-1, this reads Animation(animationcnt), one slot past the
                ' last used record. The array therefore has to be longer than AnimationNum. For 3
                ' records with record 1 removed, slots 1 and 2 take slots 2 and 3, and slot 2 is
                ' then cleared.
                For j = i To animationcnt - 1
                    Animation(j) = Animation(j + 1)
                Next j
                animationcnt = animationcnt - 1
                Animation(animationcnt) = Nothing
                ' Stepping i back makes the record that just moved into slot i get checked as
                ' well. Without this, two unusable records in a row would leave the second one in
                ' place.
                i = i - 1
            End If
        Next i
        AnimationNum = animationcnt
    End Sub

    ''' <summary>
    ''' For each non-empty off/on/alt icon name, looks first in the project image folder and then in
    ''' the application folder, trying a .bmp name at each step when ProjectTarget is 1. If only the
    ''' .bmp variant exists, the stored name is changed to .bmp. If nothing is found, a message is
    ''' shown. fName is used only in that message.
    ''' </summary>
    Private Sub CheckPicture(ByVal fName As String)
        Dim i As Int32
        Dim destfile As String
        Dim destdir As String
        Dim mapfile As String

        For i = 0 To AnimationNum - 1
            If ByteArrayToString(Animation(i).IconOffName) <> "" Then
                destdir = GetProjectDir(FilePathName) & ImageLocation(6)
                destfile = destdir & ByteArrayToString(Animation(i).IconOffName)
                If Not System.IO.File.Exists(destfile) Then
                    ' With ProjectTarget other than 1, destfile is unchanged and still missing, so
                    ' the Else branch at 206 can only be reached when ProjectTarget is 1.
                    If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                    If Not System.IO.File.Exists(destfile) Then
                        destfile = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOffPtr) & ByteArrayToString(Animation(i).IconOffName)
                        If Not System.IO.File.Exists(destfile) Then
                            If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                            If Not System.IO.File.Exists(destfile) Then
                                ' The message gives the 1-based record number, the last path tried
                                ' and the file being processed.
                                MsgBox(LMsg(149) & Format(i + 1, "") & ": " & destfile & " -> " & fName, MsgBoxStyle.Critical, "BDGraph")
                            Else
                                mapfile = LeftStr(ByteArrayToString(Animation(i).IconOffName), InStrRev(ByteArrayToString(Animation(i).IconOffName), ".")) & "bmp"
                                StringToByteArray(mapfile, Animation(i).IconOffName)
                            End If
                        End If
                    Else
                        ' Reached when, for example, "a.png" is missing but "a.bmp" is in the
                        ' project folder. The stored name becomes "a.bmp".
                        mapfile = LeftStr(ByteArrayToString(Animation(i).IconOffName), InStrRev(ByteArrayToString(Animation(i).IconOffName), ".")) & "bmp"
                        StringToByteArray(mapfile, Animation(i).IconOffName)
                    End If
                End If
            End If
            If ByteArrayToString(Animation(i).IconOnName) <> "" Then
                destdir = GetProjectDir(FilePathName) & ImageLocation(6)
                destfile = destdir & ByteArrayToString(Animation(i).IconOnName)
                If Not System.IO.File.Exists(destfile) Then
                    If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                    If Not System.IO.File.Exists(destfile) Then
                        destfile = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconOnPtr) & ByteArrayToString(Animation(i).IconOnName)
                        If Not System.IO.File.Exists(destfile) Then
                            If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                            If Not System.IO.File.Exists(destfile) Then
                                MsgBox(LMsg(149) & Format(i + 1, "") & ": " & destfile & " -> " & fName, MsgBoxStyle.Critical, "BDGraph")
                            Else
                                mapfile = LeftStr(ByteArrayToString(Animation(i).IconOnName), InStrRev(ByteArrayToString(Animation(i).IconOnName), ".")) & "bmp"
                                StringToByteArray(mapfile, Animation(i).IconOnName)
                            End If
                        End If
                    Else
                        mapfile = LeftStr(ByteArrayToString(Animation(i).IconOnName), InStrRev(ByteArrayToString(Animation(i).IconOnName), ".")) & "bmp"
                        StringToByteArray(mapfile, Animation(i).IconOnName)
                    End If
                End If
            End If
            If ByteArrayToString(Animation(i).IconAltName) <> "" Then
                destdir = GetProjectDir(FilePathName) & ImageLocation(6)
                destfile = destdir & ByteArrayToString(Animation(i).IconAltName)
                If Not System.IO.File.Exists(destfile) Then
                    If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                    If Not System.IO.File.Exists(destfile) Then
                        destfile = My.Application.Info.DirectoryPath & ImageLocation(Animation(i).IconAltPtr) & ByteArrayToString(Animation(i).IconAltName)
                        If Not System.IO.File.Exists(destfile) Then
                            If ProjectTarget = 1 Then destfile = LeftStr(destfile, InStrRev(destfile, ".")) & "bmp"
                            If Not System.IO.File.Exists(destfile) Then
                                MsgBox(LMsg(149) & Format(i + 1, "") & ": " & destfile & " -> " & fName, MsgBoxStyle.Critical, "BDGraph")
                            Else
                                mapfile = LeftStr(ByteArrayToString(Animation(i).IconAltName), InStrRev(ByteArrayToString(Animation(i).IconAltName), ".")) & "bmp"
                                StringToByteArray(mapfile, Animation(i).IconAltName)
                            End If
                        End If
                    Else
                        mapfile = LeftStr(ByteArrayToString(Animation(i).IconAltName), InStrRev(ByteArrayToString(Animation(i).IconAltName), ".")) & "bmp"
                        StringToByteArray(mapfile, Animation(i).IconAltName)
                    End If
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Mirrors the saved .bdm from the Maps tree into a bdm subfolder of the Webs tree. Only
    ''' ProjectTarget 0 and 3 do this, and every other target returns at once.
    ''' </summary>
    Private Sub CopyMAPFile(ByVal fName As String)
        Dim str1 As String
        Dim destfile As String
        Dim dir As String
        dir = LeftStr(fName, InStrRev(fName, "\") - 1)
        If ProjectTarget = 0 Then
            dir = dir.Replace("\Webs\usera", "\Webs\bdm\usera")
            dir = dir.Replace("\Webs\user1", "\Webs\bdm\user1")
            dir = dir.Replace("\Webs\user2", "\Webs\bdm\user2")
            dir = dir.Replace("\Webs\user3", "\Webs\bdm\user3")
            dir = dir.Replace("\Webs\user4", "\Webs\bdm\user4")
        ElseIf ProjectTarget = 3 Then
            dir = dir.Replace("\Webs", "\Webs\bdm")
        Else
            Exit Sub
        End If
        ' The folder is created if it is missing. If creating it fails, the error is ignored.
        If Not IO.Directory.Exists(dir) Then
            Try
                IO.Directory.CreateDirectory(dir)
            Catch

            End Try
        End If
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            str1 = fName.Replace(".htm", ".bdm")
            str1 = str1.Replace("\Webs\", "\Maps\")
            destfile = str1.Replace("\Maps\", "\Webs\bdm\")
            Try
                IO.File.Copy(str1, destfile, True)
            Catch

            End Try
        End If
    End Sub

    Public Sub SaveHTMFile(ByVal fName As String)
        Dim htmlcode As String = ""
        ' As in HTMLPage and XMLFile: the user-folder tests and CopyMAPFile look for backslashes.
        fName = fName.Replace("/", "\")
        ' The extension is forced to "htm", whatever extension was passed in.
        fName = LeftStr(fName, InStrRev(fName, ".")) & "htm"
        ' Lower-cases only an index page name, so "INDEX.htm" becomes "index.htm". Other names
        ' keep their case.
        If LCase(RightStr(fName, 9)) = "index.htm" Then fName = LeftStr(fName, Len(fName) - 9) & "index.htm"
        ' Pages inside a user folder sit one level deeper, so their links climb one level with
        ' "..". All other pages use ".".
        If InStr(fName, "\usera\", CompareMethod.Binary) Or InStr(fName, "\user1\", CompareMethod.Binary) Or InStr(fName, "\user2\", CompareMethod.Binary) Or InStr(fName, "\user3\", CompareMethod.Binary) Or InStr(fName, "\user4\", CompareMethod.Binary) Then
            RelativePath = ".."
        Else
            RelativePath = "."
        End If
        ' The generator state has to be set before HTMLPage and Scripts run, because they build
        ' from it.
        SetHTMLEnvironment(FilePathName, BackGroundPicturePath, BackGroundPicture, AnimationNum, Info, Animation)
        htmlcode = HTMLPage(fName)
        ' An empty page means nothing is written. The XML/PHP step and both copy steps are then
        ' skipped as well.
        If htmlcode <> "" Then
            htmlcode = htmlcode & Scripts(fName)
            If System.IO.File.Exists(fName) Then System.IO.File.Delete(fName)
            Dim htmlHandle As New StreamWriter(fName)
            htmlHandle.Write(htmlcode)
            htmlHandle.Close()
            ' Targets 0 and 3 get an XML companion file, and every other target gets a PHP file.
            If ProjectTarget = 0 Or ProjectTarget = 3 Then
                XMLFile(fName)
            Else
                PHPFile(fName)
            End If
            CopyHTMLImages(fName)
            ' Runs last, after the page and its images are in place.
            CopyMAPFile(fName)
        End If
    End Sub

    Public Sub SaveMNUFile(ByVal fName As String)
        Dim htmlcode As String = ""
        fName = LeftStr(fName, InStrRev(fName, ".")) & "mnu"
        ' Same index-name case normalisation as SaveHTMFile, for "index.mnu".
        If LCase(RightStr(fName, 9)) = "index.mnu" Then fName = LeftStr(fName, Len(fName) - 9) & "index.mnu"
        SetMNUEnvironment(FilePathName, BackGroundPicturePath, BackGroundPicture, AnimationNum, Info, Animation)
        htmlcode = MNUPage(fName)
        ' As with the HTML page, an empty result leaves any existing menu file untouched.
        If htmlcode <> "" Then
            If System.IO.File.Exists(fName) Then System.IO.File.Delete(fName)
            Dim htmlHandle As New StreamWriter(fName)
            htmlHandle.Write(htmlcode)
            htmlHandle.Close()
        End If
    End Sub

    ''' <summary>
    ''' If at least one record is selected, only the selected records change. With no selection,
    ''' every record changes.
    ''' </summary>
    Public Sub ChangeAllFonts(ByVal fName As String, ByVal fSize As Single, ByVal fBold As Boolean, ByVal fItalic As Boolean, ByVal fColor As Color)
        Dim i As Int32
        Dim GroupFlag As Boolean = False

        For i = 0 To AnimationNum - 1
            If selAnimation(i) Then
                GroupFlag = True
                Exit For
            End If
        Next i

        For i = 0 To AnimationNum - 1
            ' NewAnimation is a shared member used as a scratch copy, so it is fully rewritten for
            ' each record before use.
            NewAnimation = Animation(i)
            StringToByteArray(fName, NewAnimation.TextFontName)
            NewAnimation.TextFontSize = fSize
            ' The flag is reset and rebuilt from the arguments, with bit 0 for bold and bit 1 for
            ' italic. Bold plus italic gives 3, and neither gives 0.
            NewAnimation.TextFontFlag = 0
            ' The colour is stored as a packed ARGB integer.
            NewAnimation.TextColor = fColor.ToArgb
            If fBold Then NewAnimation.TextFontFlag = NewAnimation.TextFontFlag Or &H1
            If fItalic Then NewAnimation.TextFontFlag = NewAnimation.TextFontFlag Or &H2
            If GroupFlag Then
                If selAnimation(i) Then
                    Animation(i) = NewAnimation
                    SetAnimation(i)
                End If
            Else
                Animation(i) = NewAnimation
                SetAnimation(i)
            End If
        Next i
        ' Modified is set even when no record was changed, for example when AnimationNum is 0.
        Modified = True
    End Sub

End Class

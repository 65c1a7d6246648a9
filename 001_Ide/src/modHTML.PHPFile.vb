' Produces two outputs for an exported web page: a PHP status script listing the points the page
' shows, and copies of the background and icon images it uses in the export's img folder. Both
' routines read shared module-level state: the page title, the Animation array with its
' AnimationNum count, and the project and image paths. Both first turn every forward slash in the
' given path into a backslash, because all later folder arithmetic searches for backslashes.
' PHPFile builds two parallel PHP lists, point ids and bit masks, and always appends to both
' together so entry n of one matches entry n of the other.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Module modHTML

    ''' <summary>
    ''' Writes php\status_&lt;title&gt;[suffix].php for the current page, holding an "id" list and a
    ''' "mask" list with one pair per Animation entry that yields a point. Ids are built from the
    ''' module type, address, channel and point, and each is passed to SetPHPLine, which can veto it
    ''' by returning an empty string.
    ''' </summary>
    Public Sub PHPFile(ByVal fName As String)
        Dim PHPLine, address, mask As String
        Dim i As Integer, k As Byte, strModuleMask As String
        Dim strModuleId As String, PHPText As String

        mask = ""
        PHPText = ""
        PHPLine = ""

        ' Replace swaps every slash in one pass, so this body runs at most once.
        Do Until InStr(fName, "/") = 0
            fName = fName.Replace("/", "\")
        Loop

        If LCase(title) <> "index" Then
            fName = LeftStr(fName, InStrRev(fName, "\") - 1)
        End If

        ' The markers are searched anywhere in the path and the first match in this order picks
        ' the suffix; a path with none of them gets no suffix.
        If InStr(fName, "\usera") Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & "_a.php"
        ElseIf InStr(fName, "\user1") Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & "_1.php"
        ElseIf InStr(fName, "\user2") Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & "_2.php"
        ElseIf InStr(fName, "\user3") Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & "_3.php"
        ElseIf InStr(fName, "\user4") Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & "_4.php"
        Else
            fName = LeftStr(fName, InStrRev(fName, "\")) & "php\status_" & title & ".php"
        End If

        ' The StreamWriter constructor fails with DirectoryNotFoundException on a missing folder,
        ' so the php folder is created first.
        If Not FileIO.FileSystem.DirectoryExists(LeftStr(fName, InStrRev(fName, "\") - 1)) Then
            FileIO.FileSystem.CreateDirectory(LeftStr(fName, InStrRev(fName, "\") - 1))
        End If

        ' Any status file from an earlier export is removed so only this run's content remains.
        If FileIO.FileSystem.FileExists(fName) Then
            FileIO.FileSystem.DeleteFile(fName)
        End If

        ' The whole script is built in PHPText and written with one Write at the end, then the
        ' writer is closed.
        With New System.IO.StreamWriter(fName)

            PHPText = "<?php" & vbNewLine
            PHPText = PHPText & "include 'database.php';" & vbNewLine
            PHPText = PHPText & "$array = array(" & vbNewLine
            ' The two list bodies are grown separately in the loop and only joined into PHPText
            ' after it, so their entries stay in the same order.
            strModuleId = "    ""id"" => array(" & vbNewLine
            strModuleMask = "    ""mask"" => array(" & vbNewLine

            For i = 0 To AnimationNum - 1
                ' Built-in items with flag bit &H2 set take their point from the Aux fields; every
                ' other item uses the main ModuleID, ModuleAdd, ModuleChannel and ModulePoint
                ' fields.
                If Animation(i).BuiltInID <> 0 And (Animation(i).BuiltInFlag And &H2) <> 0 Then
                    k = Animation(i).ModuleIDAux
                    Select Case k
                        Case &H80
                            ' Relay ids pack address and point as 16 * address + point: address 2,
                            ' point 3 gives RAa35c1p1.
                            PHPLine = "RAa" + Format(16 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux, "") + "c1p1"
                        Case &HB0
                            ' Here the packing uses 256: address 1, point 4 gives MWa260c1p1.
                            PHPLine = "MWa" & Format(256 * Animation(i).ModuleAddAux + Animation(i).ModulePointAux, "") & "c1p1"
                        Case &H30
                            PHPLine = "AIa" & Format$(Animation(i).ModuleAddAux) & "c" & Format$(Animation(i).ModuleChannelAux) & "p1"
                        Case &H40
                            ' Built-in ids 4, 5, 8 and 9 get no analog output entry in this
                            ' branch.
                            If Animation(i).BuiltInID <> 4 And Animation(i).BuiltInID <> 5 And Animation(i).BuiltInID <> 8 And Animation(i).BuiltInID <> 9 Then
                                PHPLine = "AOa" & Format$(Animation(i).ModuleAddAux) & "c" & Format$(Animation(i).ModuleChannelAux) & "p1"
                            Else
                                Continue For
                            End If
                        Case Else
                            Continue For
                    End Select
                    ' An empty result from SetPHPLine drops the item from both lists, so the id
                    ' and mask lists never get out of step; the mask written is MaskAux as given.
                    mask = SetPHPLine(PHPLine, i, Animation(i).MaskAux)
                    If mask <> "" Then
                        strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                        strModuleMask = strModuleMask + "        " & CStr(Animation(i).MaskAux) & "," + vbNewLine
                    End If
                Else
                    Select Case Animation(i).ModuleID
                        Case &H10 'inputs
                            ' Digital input masks select the single bit of the point: point 3
                            ' gives 2 ^ 2 = 4, passed to SetPHPLine as an Integer and written as
                            ' the formatted number.
                            PHPLine = "DIa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p" & Format$(Animation(i).ModulePoint)
                            mask = SetPHPLine(PHPLine, i, CInt((2 ^ (Animation(i).ModulePoint - 1))))
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & Format$(2 ^ (Animation(i).ModulePoint - 1)) & "," + vbNewLine
                            Continue For
                        Case &H70
                            ' Virtual point ids always use channel 1; the mask is the same single
                            ' bit as for inputs.
                            PHPLine = "VPa" & Format$(Animation(i).ModuleAdd) & "c1p" & Format$(Animation(i).ModulePoint)
                            mask = SetPHPLine(PHPLine, i, CInt((2 ^ (Animation(i).ModulePoint - 1))))
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & Format$(2 ^ (Animation(i).ModulePoint - 1)) & "," + vbNewLine
                            Continue For
                        Case &H80 'Rele's
                            ' Address 1, point 2 gives RAa18c1p1; the item's own Mask is used
                            ' instead of a bit derived from the point.
                            PHPLine = "RAa" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                            mask = SetPHPLine(PHPLine, i, Animation(i).Mask)
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                            ' These built-in ids occupy three consecutive relays, so the next two
                            ' packed addresses are appended with the same mask without a
                            ' SetPHPLine check: address 1, point 2 adds RAa19c1p1 and RAa20c1p1.
                            If Animation(i).BuiltInID = 4 Or Animation(i).BuiltInID = 5 Or Animation(i).BuiltInID = 8 Or Animation(i).BuiltInID = 9 Then 'BOTAO1 ou BOTAO2 ou caixa set
                                PHPLine = "RAa" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint + 1) & "c1p1"
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                                PHPLine = "RAa" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint + 2) & "c1p1"
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                            End If
                            Continue For
                        Case &HB0 'Motoreverse
                            ' Address 1, point 4 gives MWa260c1p1, with the item's Mask.
                            PHPLine = "MWa" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
                            mask = SetPHPLine(PHPLine, i, Animation(i).Mask)
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                            ' As for relays, the two following packed addresses are added with the
                            ' same mask and no SetPHPLine check.
                            If Animation(i).BuiltInID = 4 Or Animation(i).BuiltInID = 5 Or Animation(i).BuiltInID = 8 Or Animation(i).BuiltInID = 9 Then 'BOTAO1 ou BOTAO2 ou caixa set
                                PHPLine = "MWa" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint + 1) & "c1p1"
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                                PHPLine = "MWa" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint + 2) & "c1p1"
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                            End If
                            Continue For
                        Case &H30 'INPUT ANALOGICO
                            PHPLine = "AIa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                            ' Only items whose BuiltInID is not 4, 5, 8 or 9 produce an entry
                            ' here, and that entry is the AO-form id built on the next line.
                            If Animation(i).BuiltInID <> 4 And Animation(i).BuiltInID <> 5 And Animation(i).BuiltInID <> 8 And Animation(i).BuiltInID <> 9 Then
                                PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                                mask = SetPHPLine(PHPLine, i, Animation(i).Mask)
                                If mask <> "" Then
                                    strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                    strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                                End If
                            End If
                            Continue For
                        Case &H20, &HAF 'output, Blink
                            ' Outputs and blink items share the digital output id form and the
                            ' single-bit mask of their point.
                            PHPLine = "DOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p" & Format$(Animation(i).ModulePoint)
                            mask = SetPHPLine(PHPLine, i, CInt((2 ^ (Animation(i).ModulePoint - 1))))
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & Format$(2 ^ (Animation(i).ModulePoint - 1)) & "," + vbNewLine
                            Continue For
                        Case &H40 'Saida analgica
                            ' For built-in ids 4, 5, 8 and 9 there is no Continue For, so control
                            ' leaves the Select and reaches Next with nothing appended.
                            If Animation(i).BuiltInID <> 4 And Animation(i).BuiltInID <> 5 And Animation(i).BuiltInID <> 8 And Animation(i).BuiltInID <> 9 Then
                                PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                                mask = SetPHPLine(PHPLine, i, Animation(i).Mask)
                                If mask <> "" Then
                                    strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                    strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                                End If
                                Continue For
                            End If
                        Case &H24 'Motoreverso 2 pontos
                            PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                            ' The mask covers two neighbouring bits starting at the point: point 2
                            ' gives 3 * 2 = 6, bits 2 and 3.
                            mask = SetPHPLine(PHPLine, i, 3 * CInt(2 ^ (Animation(i).ModulePoint - 1)))
                            If mask = "" Then
                                Continue For
                            End If
                            strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                            strModuleMask = strModuleMask + "        " & Format$(3 * 2 ^ (Animation(i).ModulePoint - 1)) & "," & vbNewLine
                            Continue For
                        Case &H34 'Saida analgica 7 pontos
                            ' Point 1 yields the analog output id with mask 3; any other point
                            ' yields the fixed id DOa<address>c1p3 with mask 4, whatever the point
                            ' number.
                            If Animation(i).ModulePoint = 1 Then
                                PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                                mask = SetPHPLine(PHPLine, i, 3 * CInt(2 ^ (Animation(i).ModulePoint - 1)))
                                If mask = "" Then
                                    Continue For
                                End If
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & Format$(3 * 2 ^ (Animation(i).ModulePoint - 1)) & "," & vbNewLine
                                Continue For
                            Else
                                PHPLine = "DOa" & Format$(Animation(i).ModuleAdd) & "c1p3"
                                mask = SetPHPLine(PHPLine, i, 4)
                                If mask <> "" Then
                                    strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                    strModuleMask = strModuleMask + "        4," & vbNewLine
                                End If
                            End If
                        Case &HA
                            ' Commands 0 to 4 and &HE produce a single-bit digital output;
                            ' commands 5 to 9 go to the analog branch below; any other command
                            ' adds nothing.
                            If Animation(i).Command = &H0 Or Animation(i).Command = &H1 Or Animation(i).Command = &H3 Or Animation(i).Command = &H4 Or Animation(i).Command = &HE Or Animation(i).Command = &H2 Then ' Mensagem email wtsp botao intermitente Set vPc
                                PHPLine = "DOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p" & Format$(Animation(i).ModulePoint)
                                mask = SetPHPLine(PHPLine, i, CInt((2 ^ (Animation(i).ModulePoint - 1))))
                                If mask = "" Then
                                    Continue For
                                End If
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        " & Format$(2 ^ (Animation(i).ModulePoint - 1)) & "," & vbNewLine
                                Continue For
                            ElseIf Animation(i).Command = &H5 Or Animation(i).Command = &H6 Or Animation(i).Command = &H7 Or Animation(i).Command = &H8 Or Animation(i).Command = &H9 Then
                                PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                                ' The bit pair is chosen by point \ 2: point 5 gives 5 \ 2 = 2 and
                                ' mask 3 * 4 = 12, point 4 also gives 12, and point 1 gives 3.
                                mask = SetPHPLine(PHPLine, i, 3 * CInt(2 ^ ((Animation(i).ModulePoint \ 2 + 1) - 1)))
                                If mask <> "" Then
                                    strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                    strModuleMask = strModuleMask + "        " & Format$(3 * 2 ^ ((Animation(i).ModulePoint \ 2 + 1) - 1)) & "," & vbNewLine
                                End If
                            End If
                        Case &HF3 '8 pontos
                            ' Point 1 uses the analog output id with the item's Mask unless
                            ' BuiltInID is 4, 5, 8 or 9; other points use the fixed id
                            ' DOa<address>c1p8 with mask 128, bit 8.
                            If Animation(i).ModulePoint = 1 Then
                                If Animation(i).BuiltInID <> 4 And Animation(i).BuiltInID <> 5 And Animation(i).BuiltInID <> 8 And Animation(i).BuiltInID <> 9 Then
                                    PHPLine = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
                                    mask = SetPHPLine(PHPLine, i, Animation(i).Mask)
                                    If mask <> "" Then
                                        strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                        strModuleMask = strModuleMask + "        " & CStr(Animation(i).Mask) & "," + vbNewLine
                                    End If
                                End If
                            Else
                                PHPLine = "DOa" & Format$(Animation(i).ModuleAdd) & "c1p8"
                                mask = SetPHPLine(PHPLine, i, 128)
                                If mask <> "" Then
                                    strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                    strModuleMask = strModuleMask + "        128," & vbNewLine
                                End If
                            End If
                        Case &HF
                            ' The id number is the point minus one, so point 1 gives SVa0c1p1; the
                            ' mask 65535 covers all 16 bits.
                            PHPLine = "SVa" & Format$(Animation(i).ModulePoint - 1) & "c1p1"
                            mask = SetPHPLine(PHPLine, i, 65535)
                            If mask <> "" Then
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        65535," & vbNewLine
                            End If
                        Case &H5F
                            ' The number is 16 + 8 * (address - 1) + point: address 2, point 3
                            ' gives 16 + 8 + 3 = 27, that is SVa27c1p1; address 1, point 1 gives
                            ' 17.
                            PHPLine = "SVa" & Format$(&H10 + 8 * (Animation(i).ModuleAdd - &H1) + Animation(i).ModulePoint) & "c1p1"
                            mask = SetPHPLine(PHPLine, i, 65535)
                            If mask <> "" Then
                                strModuleId = strModuleId + "        '" + PHPLine + "'," & vbNewLine
                                strModuleMask = strModuleMask + "        65535," & vbNewLine
                            End If
                        Case Else
                            Continue For
                    End Select


                End If
            Next

            ' The "id" list is closed with a comma so the "mask" list follows inside the same
            ' outer array, which the next lines close before the script echoes what DRQ returns
            ' for it.
            PHPText = PHPText + strModuleId
            PHPText = PHPText + "    )," & vbNewLine
            PHPText = PHPText + strModuleMask
            PHPText = PHPText + "    )" & vbNewLine
            PHPText = PHPText + ");" & vbNewLine
            PHPText = PHPText + "echo DRQ($array);" & vbNewLine
            PHPText = PHPText + "?>" & vbNewLine

            ' Nothing reaches the file until this single write, so the loop above only ever
            ' changes strings in memory.
            .Write(PHPText)
            .Close()

        End With

    End Sub

    ''' <summary>
    ''' Copies the page background and the off, on and alt icons of every Animation entry into the
    ''' export's img folder. Each image is looked up first in the project's img folder and then in a
    ''' fallback location; files already in the export folder are left untouched.
    ''' </summary>
    Public Sub CopyHTMLImages(ByVal fName As String)
        Dim index, i, j As Integer, srcFile, dstFile As String
        Dim imgPath As String, bExt As Boolean
        Dim x, y As Short, k As Byte, strModule, gTitle, gModule As String

        Do Until InStr(fName, "/") = 0
            fName = fName.Replace("/", "\")
        Loop

        If LCase(title) <> "index" Then
            imgPath = LeftStr(fName, InStrRev(fName, "\Webs\") - 1)
            imgPath = imgPath + "\Webs\img\"
        Else
            imgPath = LeftStr(fName, InStrRev(fName, "\")) & "img\"
        End If

        ' The img folder is not created here; if it is missing the user sees message 41 and
        ' nothing is copied.
        If Not FileIO.FileSystem.DirectoryExists(imgPath) Then
            MsgBox(LMsg(41), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "JaldaTro")
            Return
        End If

        ' srcFile holds only the file name, while dstFile holds the candidate source path; the
        ' copy target is always imgPath plus the name.
        srcFile = BackGroundPicture
        If srcFile <> "" Then
            dstFile = GetProjectDir(FilePathName) & "\img\" & srcFile
            If FileIO.FileSystem.FileExists(dstFile) Then
                ' A file already present in the export is never overwritten, so only images not
                ' yet copied are added.
                If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
            Else
                ' When the project's img folder lacks the background, the folder in
                ' BackGroundPicturePath is tried; if both lack it, nothing is copied and no
                ' message is shown.
                dstFile = BackGroundPicturePath & "\" & srcFile
                If FileIO.FileSystem.FileExists(dstFile) Then
                    If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                End If
            End If
        End If

        ' Every entry goes through the same two-step lookup for each of its three icon names, and
        ' an empty name skips that icon.
        For index = 0 To AnimationNum - 1

            srcFile = ByteArrayToString(Animation(index).IconOffName)
            If srcFile <> "" Then
                dstFile = GetProjectDir(FilePathName) & "\img\" & srcFile
                If FileIO.FileSystem.FileExists(dstFile) Then
                    If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                Else
                    ' The fallback path is the application folder, then the ImageLocation entry
                    ' chosen by IconOffPtr, then the name; a file missing in both places is
                    ' skipped silently.
                    dstFile = My.Application.Info.DirectoryPath & ImageLocation(Animation(index).IconOffPtr) & srcFile
                    If FileIO.FileSystem.FileExists(dstFile) Then
                        If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                    End If
                End If
            End If

            ' The on icon uses the same lookup, with IconOnPtr choosing the fallback folder.
            srcFile = ByteArrayToString(Animation(index).IconOnName)
            If srcFile <> "" Then
                dstFile = GetProjectDir(FilePathName) & "\img\" & srcFile
                If FileIO.FileSystem.FileExists(dstFile) Then
                    If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                Else
                    dstFile = My.Application.Info.DirectoryPath & ImageLocation(Animation(index).IconOnPtr) & srcFile
                    If FileIO.FileSystem.FileExists(dstFile) Then
                        If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                    End If
                End If
            End If

            ' The alt icon uses the same lookup, with IconAltPtr choosing the fallback folder.
            srcFile = ByteArrayToString(Animation(index).IconAltName)
            If srcFile <> "" Then
                dstFile = GetProjectDir(FilePathName) & "\img\" & srcFile
                If FileIO.FileSystem.FileExists(dstFile) Then
                    If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                Else
                    dstFile = My.Application.Info.DirectoryPath & ImageLocation(Animation(index).IconAltPtr) & srcFile
                    If FileIO.FileSystem.FileExists(dstFile) Then
                        If Not FileIO.FileSystem.FileExists(imgPath & srcFile) Then FileIO.FileSystem.CopyFile(dstFile, imgPath & srcFile)
                    End If
                End If
            End If

        Next

    End Sub

End Module

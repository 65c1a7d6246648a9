' Builds the folder layout for a new project, copies polled device data into shared maps and
' passes each change to every open map window, fills the font toolbar lists, and handles closing
' of the main MDI form. ProjectTarget shapes both CreateEmptyProject's folder tree and GetFont's
' choices. UpdateMaps picks its path by PollAddress: 513 decodes a clock when SerialInterface is
' 127 or 223, 591 fills VirtualMap, 592 to 599 fill RegisterMap, and 600 to 1111 fill MemoryMap.
' Any other address reads a single record from RxData. Each value is stored in a shared array
' before the frmMap children are told through UpdateMap, so a child that reads the arrays sees the
' new state.
#Region "Imports statements"

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports DXPDriver.clsDriver
Imports System.Drawing.Drawing2D

#End Region

Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a folder and builds the project tree under it according to ProjectTarget. An
    ''' existing folder is replaced only after a Yes to the LMsg(20) question. A No exits at once
    ''' and leaves whatever earlier steps already deleted or created. Any file system exception
    ''' jumps to ErrorHandler.
    ''' </summary>
    Private Sub CreateEmptyProject()
        On Error GoTo ErrorHandler

        dlgBrowse.Description = LMsg(19)

        ' Cancelling jumps to CloseDialog, which disposes the dialog without showing a message.
        If dlgBrowse.ShowDialog() <> DialogResult.OK Then GoTo CloseDialog


        If ProjectTarget = 0 Or ProjectTarget = 3 Then

            ' Targets 0 and 3 copy their web content from a Site folder beside the executable, and
            ' without it the routine stops before touching the chosen folder.
            If Not FileIO.FileSystem.DirectoryExists(My.Application.Info.DirectoryPath & "\Site") Then
                MsgBox(LMsg(21), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "BDGraph")
                Exit Sub
            End If

            ' One Yes here covers Webs, Maps and Bin. Maps and Bin are then deleted without
            ' further prompts, so the later Maps and Bin checks find nothing and ask nothing.
            If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs") Then
                If MsgBox(LMsg(20), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
                FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Webs", FileIO.DeleteDirectoryOption.DeleteAllContents)

                If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps") Then
                    ' Elimino eventuale retaggio vecchio
                    FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Maps", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If

                If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Bin") Then
                    ' Elimino eventuale retaggio vecchio
                    FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Bin", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If

            ' Webs is recreated empty just before the copy, so CopyDirectory, which by default
            ' fails on files that already exist, meets no clashes.
            FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs")
            FileIO.FileSystem.CopyDirectory(My.Application.Info.DirectoryPath & "\Site", dlgBrowse.SelectedPath & "\Webs")

            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\img") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\img")

            If ProjectTarget = 0 Or ProjectTarget = 3 Then
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\xml") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\xml")
            Else
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\php") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\php")
            End If

            If ProjectTarget = 0 Then

                ' Target 0 gets usera and user1 to user4 both under Webs and under Webs\bdm.
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\usera") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\usera")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\user1") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\user1")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\user2") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\user2")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\user3") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\user3")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\user4") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\user4")

                ' CreateDirectory also creates missing parent folders, so the first of these calls
                ' makes Webs\bdm as well.
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm\usera") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm\usera")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm\user1") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm\user1")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm\user2") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm\user2")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm\user3") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm\user3")
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm\user4") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm\user4")

            ElseIf ProjectTarget = 3 Then
                If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs")

            End If

            ' Target 3 skips the per-user folders, so for it this is where Webs\bdm gets created.
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Webs\bdm") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Webs\bdm")

        ElseIf ProjectTarget = 1 Then

            ' Target 1 builds DFTouch2 and Skin instead of Webs and Bin. A Yes to replacing
            ' DFTouch2 also deletes Maps and Skin silently.
            If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\DFTouch2") Then
                If MsgBox(LMsg(20), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
                FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\DFTouch2", FileIO.DeleteDirectoryOption.DeleteAllContents)

                If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps") Then
                    ' Elimino eventuale retaggio vecchio
                    FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Maps", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If

                If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Skin") Then
                    ' Elimino eventuale retaggio vecchio
                    FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Skin", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If

            FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\DFTouch2")

            ' Skin is still present here only when DFTouch2 did not exist, so it gets its own
            ' confirmation.
            If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Skin") Then
                If MsgBox(LMsg(20), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
                FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Skin", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Skin")
        End If


        ' Maps is built for every target, and a ProjectTarget other than 0, 1 or 3 gets only this
        ' tree. The prompt appears only when Maps survived the earlier deletions.
        If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps") Then
            If MsgBox(LMsg(20), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
            FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Maps", FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If

        FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps")

        If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\img") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\img")

        ' Per-user Maps folders are made only for target 0.
        If ProjectTarget = 0 Then
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\usera") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\usera")
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\user1") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\user1")
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\user2") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\user2")
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\user3") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\user3")
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\user4") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\user4")
            If Not FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Maps\user4") Then FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Maps\user4")
        End If

        If ProjectTarget = 0 Or ProjectTarget = 3 Then

            ' Bin is made only for targets 0 and 3, and after a confirmed Webs replacement it is
            ' already gone, so no prompt appears.
            If FileIO.FileSystem.DirectoryExists(dlgBrowse.SelectedPath & "\Bin") Then
                If MsgBox(LMsg(20), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "BDGraph") <> MsgBoxResult.Yes Then Exit Sub
                FileIO.FileSystem.DeleteDirectory(dlgBrowse.SelectedPath & "\Bin", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            FileIO.FileSystem.CreateDirectory(dlgBrowse.SelectedPath & "\Bin")

        End If


        dlgBrowse.Dispose()

        Exit Sub

' After showing the error, execution falls into CloseDialog, so the dialog is disposed on both the
' error path and the cancel path.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "BDGraph")
CloseDialog:
        dlgBrowse.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the last poll reply in RxData to the shared maps and notifies each frmMap child. The
    ''' third UpdateMap argument tells children which store changed: 0 inputs, 1 outputs, 3 clocks,
    ''' 4 DFCC, 5 VirtualMap, 6 RegisterMap, 7 MemoryMap. For inputs, outputs and the three word
    ''' maps, the second argument is the XOR of old and new, so its set bits are the changed bits.
    ''' Elsewhere it is the new value.
    ''' </summary>
    Private Sub UpdateMaps()
        Dim Rx As Integer
        Dim RxOld As Integer
        Dim d As Byte
        Dim c As Byte
        Dim Hi As Byte
        Dim Lo As Byte

        ' The map paths run only when this holds. A PollAddress of 513 with any other
        ' SerialInterface falls through to the record path below.
        If (PollAddress >= 591) Or (PollAddress = 513 And ((DXPDriver.clsDriver.SerialInterface = 127) Or (DXPDriver.clsDriver.SerialInterface = 223))) Then

            ' 513 is tested before the 591 branches because the outer condition admits it. Each
            ' clock byte is BCD, so &H45 gives 10*4+5 = 45. Only the odd bytes 1 to 13 are read.
            ' The last UpdateMap argument, 1 to 7, tells children which of hours through year is
            ' meant, and every field is sent whether it changed or not.
            If PollAddress = 513 Then
                ' Aggiorno data e ora
                ' Ore
                Rx = 10 * (RxData(1) \ 16) + (RxData(1) Mod 16)
                DFCK(1).Hours = CByte(Rx)

                ' For Each casts every MDI child to frmMap, so any child of another type would
                ' raise InvalidCastException here and in every loop below.
                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 1)
                Next

                ' Minuti
                Rx = 10 * (RxData(3) \ 16) + (RxData(3) Mod 16)
                DFCK(1).Minutes = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 2)
                Next

                ' Secondi
                Rx = 10 * (RxData(5) \ 16) + (RxData(5) Mod 16)
                DFCK(1).Seconds = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 3)
                Next

                ' Giorno della settimana
                Rx = 10 * (RxData(7) \ 16) + (RxData(7) Mod 16)
                DFCK(1).DayOfWeek = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 4)
                Next

                ' Giorno
                Rx = 10 * (RxData(9) \ 16) + (RxData(9) Mod 16)
                DFCK(1).Day = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 5)
                Next

                ' Mese
                Rx = 10 * (RxData(11) \ 16) + (RxData(11) Mod 16)
                DFCK(1).Month = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 6)
                Next

                ' Anno
                Rx = 10 * (RxData(13) \ 16) + (RxData(13) Mod 16)
                DFCK(1).Year = CByte(Rx)

                For Each ChildForm As frmMap In MdiChildren
                    ChildForm.UpdateMap(1, Rx, 3, &H98, 7)
                Next
                Exit Sub

            ElseIf PollAddress = 591 Then
                ' Vengono aggiornati i bit di stato virtuali
                For c = 0 To 127

                    Hi = RxData(2 * c + 0)
                    Lo = RxData(2 * c + 1)

                    Rx = 256 * Hi + Lo

                    If VirtualMap(c) <> Rx Then
                        RxOld = VirtualMap(c) Xor Rx
                        VirtualMap(c) = CUShort(Rx)

                        For Each ChildForm As frmMap In MdiChildren
                            ChildForm.UpdateMap(c, RxOld, 5, &H0, &H0)
                        Next
                    End If

                Next c
                Exit Sub

            ElseIf PollAddress < 600 Then
                ' Vengono aggiornati i registri
                For c = 0 To 127

                    Hi = RxData(2 * c + 0)
                    Lo = RxData(2 * c + 1)

                    Rx = 256 * Hi + Lo

                    ' Each address from 592 to 599 carries a block of 128 registers, so the flat
                    ' index is 128*(PollAddress-592)+c. PollAddress 594 with c 5 gives 261, sent
                    ' as group 261\16 = 16 and position 261 Mod 16 = 5. The largest index, 1023,
                    ' gives group 63, within Byte range.
                    If RegisterMap(128 * (PollAddress - 592) + c) <> Rx Then
                        RxOld = RegisterMap(128 * (PollAddress - 592) + c) Xor Rx
                        RegisterMap(128 * (PollAddress - 592) + c) = CUShort(Rx)

                        For Each ChildForm As frmMap In MdiChildren
                            ChildForm.UpdateMap(CByte((128 * (PollAddress - 592) + c) \ 16), RxOld, 6, (128 * (PollAddress - 592) + c) Mod 16, &H0)
                        Next
                    End If
                Next c
                Exit Sub

            ElseIf PollAddress < 1112 Then
                ' Vengono aggiornati i registri
                For c = 0 To 127

                    Hi = RxData(2 * c + 0)
                    Lo = RxData(2 * c + 1)

                    Rx = 256 * Hi + Lo

                    ' Addresses 600 to 1111 give 512 blocks of 128 MemoryMap words, and children
                    ' get the index split by 256. PollAddress 601 with c 10 gives 138, sent as 0
                    ' and 138. The top index, 65535, splits into 255 and 255, so CByte cannot
                    ' overflow.
                    If MemoryMap(128 * (PollAddress - 600) + c) <> Rx Then
                        RxOld = MemoryMap(128 * (PollAddress - 600) + c) Xor Rx
                        MemoryMap(128 * (PollAddress - 600) + c) = CUShort(Rx)

                        For Each ChildForm As frmMap In MdiChildren
                            ChildForm.UpdateMap(CByte((128 * (PollAddress - 600) + c) \ 256), RxOld, 7, (128 * (PollAddress - 600) + c) Mod 256, &H0)
                        Next
                    End If
                Next c
            End If
            ' A PollAddress of 1112 or more reaches here without any update.
            Exit Sub

        End If

        d = RxData(0)

        If d = &H0 Then
            Select Case RxData(3)
                Case &HF0

                Case &HFF

            End Select

        Else
            ' In the record path, byte 0 is the record type, byte 1 an index c, and bytes 2 and 3
            ' a high-first 16-bit value.
            c = RxData(1)
            Hi = RxData(2)
            Lo = RxData(3)

            Rx = 256 * Hi + Lo

            Select Case d

                Case &HB0
                    ' Inputs and outputs whose Map entry has ID 0 are ignored. A changed status is
                    ' stored, then its XOR mask goes to children so only flipped bits need
                    ' redrawing.
                    If Map(c).Inp.ID <> 0 Then
                        If Map(c).Inp.Status <> Rx Then
                            RxOld = Map(c).Inp.Status Xor Rx
                            Map(c).Inp.Status = CUShort(Rx)

                            For Each ChildForm As frmMap In MdiChildren
                                ChildForm.UpdateMap(c, RxOld, 0, &H0, &H0)
                            Next
                        End If
                    End If

                Case &HB1
                    If Map(c).Out.ID <> 0 Then
                        If Map(c).Out.Status <> Rx Then
                            RxOld = Map(c).Out.Status Xor Rx
                            Map(c).Out.Status = CUShort(Rx)

                            For Each ChildForm As frmMap In MdiChildren
                                ChildForm.UpdateMap(c, RxOld, 1, &H0, &H0)
                            Next
                        End If
                    End If

                Case &HEA
                    ' Clock records pick a DFCK entry by c\16 - 2: c from 32 to 47 selects entry
                    ' 0, and 48 to 63 selects entry 1. An unchanged value returns at once, and
                    ' children get the new value with the record type as the fourth argument.
                    If DFCK(c \ 16 - 2).MinuteOfTheWeek = Rx Then Exit Sub
                    DFCK(c \ 16 - 2).MinuteOfTheWeek = CUShort(Rx)
                    For Each ChildForm As frmMap In MdiChildren
                        ChildForm.UpdateMap(c \ 16 - 2, Rx, 3, &HEA, &H0)
                    Next

                Case &HE8
                    If DFCK(c \ 16 - 2).DayOfTheCentury = Rx Then Exit Sub
                    DFCK(c \ 16 - 2).DayOfTheCentury = CUShort(Rx)
                    For Each ChildForm As frmMap In MdiChildren
                        ChildForm.UpdateMap(c \ 16 - 2, Rx, 3, &HE8, &H0)
                    Next

                Case &HB3
                    ' For &HB3, the field comes from PollAddress, not from the record.
                    ' (PollAddress - &H210) Mod 7 makes &H210 select Loads and &H212 select
                    ' QPower. DFCC is indexed by c\16 - 4, so c from 64 to 79 is entry 0.
                    Select Case (PollAddress - &H210) Mod 7

                        Case 0
                            RxOld = DFCC(c \ 16 - 4).Loads
                            DFCC(c \ 16 - 4).Loads = CUShort(Rx)

                        Case 1
                            RxOld = DFCC(c \ 16 - 4).PPower
                            DFCC(c \ 16 - 4).PPower = CUShort(Rx)

                        Case 2
                            RxOld = DFCC(c \ 16 - 4).QPower
                            DFCC(c \ 16 - 4).QPower = CUShort(Rx)

                        Case 3
                            RxOld = DFCC(c \ 16 - 4).APower
                            DFCC(c \ 16 - 4).APower = CUShort(Rx)

                        Case 4
                            RxOld = DFCC(c \ 16 - 4).CosFI
                            DFCC(c \ 16 - 4).CosFI = CUShort(Rx)

                        Case 5
                            RxOld = DFCC(c \ 16 - 4).MeanPPower
                            DFCC(c \ 16 - 4).MeanPPower = CUShort(Rx)

                        Case 6
                            RxOld = DFCC(c \ 16 - 4).MeanQPower
                            DFCC(c \ 16 - 4).MeanQPower = CUShort(Rx)

                        ' Visual Basic's Mod keeps the sign of the dividend, so only a PollAddress
                        ' below &H210 gives the negative remainder that lands here.
                        Case Else
                            Exit Sub
                    End Select
                    ' The new value is already stored before this check, so an unchanged reading
                    ' only skips notifying the children.
                    If RxOld = Rx Then Exit Sub
                    For Each ChildForm As frmMap In MdiChildren
                        ChildForm.UpdateMap(c \ 16 - 4, Rx, 4, CByte(PollAddress - &H210), &H0)
                    Next

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Fills the font name and size combo boxes on the toolbar. Targets 0 and 3 get every installed
    ''' family and a wide size list, and other targets get a fixed short list.
    ''' </summary>
    Private Sub GetFont()
        Dim fnt As New Drawing.Text.InstalledFontCollection()
        Dim members() As Drawing.FontFamily = fnt.Families()
        Dim Font As FontFamily
        Dim i As Integer

        tsbFontName.Items.Clear()
        tsbFontSize.Items.Clear()

        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            For Each Font In members
                tsbFontName.Items.Add(Font.Name)
            Next

            ' The first family named Arial or Courier New, whichever appears earlier in the list,
            ' becomes the selection. Without either, the first family stays selected.
            If tsbFontName.Items.Count >= 0 Then
                tsbFontName.SelectedIndex = 0
                For i = 0 To tsbFontName.Items.Count - 1
                    If tsbFontName.Items.Item(i).ToString = "Arial" Then
                        tsbFontName.SelectedIndex = i
                        Exit For
                    ElseIf tsbFontName.Items.Item(i).ToString = "Courier New" Then
                        tsbFontName.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            tsbFontSize.Items.Add("8")
            tsbFontSize.Items.Add("9")
            tsbFontSize.Items.Add("10")
            tsbFontSize.Items.Add("12")
            tsbFontSize.Items.Add("14")
            tsbFontSize.Items.Add("16")
            tsbFontSize.Items.Add("18")
            tsbFontSize.Items.Add("20")
            tsbFontSize.Items.Add("22")
            tsbFontSize.Items.Add("24")
            tsbFontSize.Items.Add("26")
            tsbFontSize.Items.Add("28")
            tsbFontSize.Items.Add("30")
            tsbFontSize.Items.Add("36")
            tsbFontSize.Items.Add("40")
            tsbFontSize.Items.Add("48")
            tsbFontSize.Items.Add("72")
            ' Index 2 selects "10" from the seventeen sizes.
            tsbFontSize.SelectedIndex = 2
        Else
            tsbFontName.Items.Add("Arial")
            tsbFontName.SelectedIndex = 0

            tsbFontSize.Items.Add("12")
            tsbFontSize.Items.Add("16")
            tsbFontSize.Items.Add("24")
            ' Index 1 selects "16" of the three sizes offered to other targets.
            tsbFontSize.SelectedIndex = 1
        End If

        ' The combo box holds only the name strings, so the collection can be disposed once they
        ' are copied.
        fnt.Dispose()

    End Sub

    ''' <summary>
    ''' End terminates the whole application as soon as the main window has closed.
    ''' </summary>
    Private Sub mdiGraphics_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub mdiGraphics_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A nonzero Locked handle blocks closing. Leaving records that a close was asked for, and
        ' the close is cancelled.
        If Locked <> IntPtr.Zero Then
            Leaving = True
            e.Cancel = True
            Exit Sub
        End If
        ' A map whose save prompt was cancelled keeps the program open.
        If e.Cancel Then Exit Sub
        ' Leaving is cleared once closing goes ahead, so a flag left by an earlier blocked attempt
        ' does not persist.
        Leaving = False

        ' Se la finestra principale è minimizzata diviene normale
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

        ' Aggiorno le informazioni sulla posizione dell'utente per memorizzarle poi nel file ini
        UserPosition.Top = Me.Top
        UserPosition.Left = Me.Left
        UserPosition.Width = Me.Width
        UserPosition.Height = Me.Height

        ' The ini file is written only on a close that goes ahead, after the window has been
        ' restored from minimized so the saved bounds are its normal ones.
        SaveINIFile()
    End Sub

End Class

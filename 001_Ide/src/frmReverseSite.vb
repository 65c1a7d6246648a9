Imports System.IO
Imports System.IO.Compression
Imports VB = Microsoft.VisualBasic

Public Class frmReverseSite

    ''' <summary>
    ''' Catalog entries parsed by LoadFile and read by ShowInfo and Reverse. It has EntryNum + 1
    ''' slots, of which indices 0 to EntryNum - 1 are filled.
    ''' </summary>
    Private FATRecord() As t_ENTRY

    ''' <summary>
    ''' Number of catalog slots, derived from the gap between the catalog and the file data.
    ''' </summary>
    Private EntryNum As Integer
    ''' <summary>
    ''' Absolute 0-based byte offset where the catalog begins; directory addresses are relative to
    ''' it.
    ''' </summary>
    Private FATEntry As Integer
    Private EntrySize As Integer
    ''' <summary>
    ''' Absolute 0-based byte offset where the file data begins; file entry addresses are relative
    ''' to it.
    ''' </summary>
    Private FILEEntry As Integer

    ''' <summary>
    ''' Parses the header and catalog into the fields and returns True on success. On a bad
    ''' signature it closes the file, shows a message and returns the Boolean default False, so
    ''' callers skip ShowInfo. The grid is blanked first, so a failed load leaves no stale rows.
    ''' </summary>
    Private Function LoadFile(ByVal fName As String) As Boolean

        Dim record(15) As Byte
        Dim fFile As Integer
        Dim byteTmp(4) As Byte
        Dim I As Integer
        Dim J As Integer

        fFile = FreeFile()

        With dgvFile
            .RowCount = 20
            For I = 0 To .RowCount - 1
                .Rows(I).HeaderCell.Value = Format$(I + 1)
                For J = 0 To .ColumnCount - 1
                    .Item(J, I).Value = ""
                Next J
            Next I
        End With
        lblExtract.Text = ""

        ' FileGet calls without a position read sequentially from the start, so the header fields
        ' below are taken in file order.
        FileOpen(fFile, fName, OpenMode.Binary, OpenAccess.Read)
        '---- 16 BYTE NELLE PRIME POSIZIONI
        For I = 0 To 15
            FileGet(fFile, record(I))
        Next
        '---- INDIRIZZO FAT TABLE
        For I = 0 To 3
            FileGet(fFile, byteTmp(I))
        Next
        ' Little-endian 32-bit value: the bytes 00 18 00 00 give 24 * 256 = 6144.
        FATEntry = byteTmp(3) * 16777216 + byteTmp(2) * 65536 + byteTmp(1) * 256 + byteTmp(0)
        '---- LUNGHEZZA VOCE CATALOGO
        For I = 0 To 1
            FileGet(fFile, byteTmp(I))
        Next
        EntrySize = byteTmp(1) * 256 + byteTmp(0)
        '---- INDIRIZZO DEI FILES
        For I = 0 To 3
            FileGet(fFile, byteTmp(I))
        Next
        FILEEntry = byteTmp(3) * 16777216 + byteTmp(2) * 65536 + byteTmp(1) * 256 + byteTmp(0)
        '---- SPOSTA IL PUNTATORE ALLA FAT
        EntryNum = (FILEEntry - FATEntry) \ EntrySize
        '---- 6 BYTE
        For I = 0 To 5
            FileGet(fFile, byteTmp(0))
        Next
        '---- 47 BYTE RIPORTATI IN TESTA ED IN CODA
        For I = 0 To 47
            FileGet(fFile, byteTmp(0))
        Next
        '---- 96 BYTE
        For I = 0 To 95
            FileGet(fFile, byteTmp(0))
        Next
        '---- 64 BYTE A ZERO CODICE
        For I = 0 To 63
            FileGet(fFile, byteTmp(0))
        Next
        '---- 16 BYTE RIPORTATI DELLA PARTE INIZIALE
        For I = 0 To 15
            FileGet(fFile, record(I))
            ' The 16 bytes must follow (15 - I) * 16 + I, which gives 240 for I = 0, 225 for I = 1
            ' and so on down to 15 for I = 15. Any mismatch rejects the file.
            If record(I) <> (15 - I) * 16 + I Then
                FileClose(fFile)
                MsgBox(LMsg(171), vbCritical, "BDGraph")
                Exit Function
            End If
        Next
        ReDim FATRecord(EntryNum)
        '---- DESCRIZIONI DEI FILES Da 6175
        For I = 0 To EntryNum - 1
            ReDim FATRecord(I).FileName(52)
            ReDim FATRecord(I).FileExt(4)
            ' Entries are read at a fixed 64-byte stride from a 1-based position, so the +1 turns
            ' the 0-based FATEntry into FileGet's numbering, and the first byte of each entry is
            ' skipped. The layout is 1 skipped byte, 3 address bytes, 3 stored-length bytes, 1
            ' flag byte, 52 name bytes and 4 extension bytes, which totals 64.
            FileGet(fFile, byteTmp(0), FATEntry + I * 64 + 1)
            For J = 0 To 2
                FileGet(fFile, byteTmp(J))
            Next
            FATRecord(I).Address = byteTmp(2) * 65536 + byteTmp(1) * 256 + byteTmp(0)
            For J = 0 To 2
                FileGet(fFile, byteTmp(J))
            Next
            FATRecord(I).FileLen = byteTmp(2) * 65536 + byteTmp(1) * 256 + byteTmp(0)
            FileGet(fFile, byteTmp(0))
            FATRecord(I).Flag = byteTmp(0)
            For J = 0 To 51
                FileGet(fFile, FATRecord(I).FileName(J))
            Next
            For J = 0 To 3
                FileGet(fFile, FATRecord(I).FileExt(J))
            Next
            ' Bit 1 marks a directory and 255 marks the end of a listing. Neither has data, so the
            ' unpacked size is 0.
            If (FATRecord(I).Flag And 1) <> 0 Or FATRecord(I).Flag = 255 Then
                FATRecord(I).UnzippedFileLen = 0
            ElseIf FATRecord(I).Flag And 2 Then
                For J = 0 To 3
                    ' The stored data occupies 1-based positions FILEEntry + Address + 1 to
                    ' FILEEntry + Address + FileLen, so J = 0..3 reads its last four bytes. These
                    ' are the gzip trailer field that holds the uncompressed size modulo 2^32.
                    FileGet(fFile, byteTmp(J), FILEEntry + FATRecord(I).Address + FATRecord(I).FileLen - 3 + J)
                Next
                FATRecord(I).UnzippedFileLen = byteTmp(3) * 16777216 + byteTmp(2) * 65536 + byteTmp(1) * 256 + byteTmp(0)
            Else
                FATRecord(I).UnzippedFileLen = FATRecord(I).FileLen
            End If
        Next

        FileClose(fFile)
        Return True

    End Function

    ''' <summary>
    ''' Fills one grid row per catalog slot with the name, stored size, unpacked size, absolute
    ''' offset in decimal and hex, first child index for directories, flag in hex and flag tags. End
    ''' markers (flag 255) become blank gray rows.
    ''' </summary>
    Private Sub ShowInfo()

        Dim fn As String
        Dim I As Integer
        Dim J As Integer

        With dgvFile
            .RowCount = EntryNum
            .RowHeadersDefaultCellStyle.Padding = New Padding(0, 3, 0, 3)
            For I = 0 To EntryNum - 1
                .Rows(I).HeaderCell.Value = Format$(I + 1)
                If FATRecord(I).Flag = 255 Then
                    For J = 0 To .ColumnCount - 1
                        .Item(J, I).Value = ""
                        .Item(J, I).Style.BackColor = Color.LightGray
                    Next J
                Else
                    For J = 0 To .ColumnCount - 1
                        .Item(J, I).Style.BackColor = Color.White
                    Next J
                    fn = ByteArrayToString(FATRecord(I).FileName)
                    If fn <> "" Then
                        If ByteArrayToString(FATRecord(I).FileExt) <> "" Then
                            fn = fn & "." & ByteArrayToString(FATRecord(I).FileExt)
                        End If
                        .Item(0, I).Value = fn
                        If FATRecord(I).Flag And 1 Then
                            .Item(1, I).Value = Format$(FATRecord(I).FileLen)
                        Else
                            .Item(1, I).Value = Format$(FATRecord(I).FileLen)
                        End If
                        If FATRecord(I).Flag And 2 Then
                            .Item(2, I).Value = Format$(FATRecord(I).UnzippedFileLen)
                        Else
                            .Item(2, I).Value = Format$(FATRecord(I).FileLen)
                        End If
                    End If
                    If FATRecord(I).Flag And 1 Then
                        ' Directory addresses point into the catalog and file addresses into the
                        ' data area, hence the different base.
                        .Item(3, I).Value = Format$(FATEntry + FATRecord(I).Address) & " - (" & Hex$(FATEntry + FATRecord(I).Address) & ")"
                    Else
                        .Item(3, I).Value = Format$(FILEEntry + FATRecord(I).Address) & " - (" & Hex$(FILEEntry + FATRecord(I).Address) & ")"
                    End If
                    If FATRecord(I).Flag And 1 Then
                        ' A directory's address divided by 64 is the 0-based index of its first
                        ' child. The +1 matches the 1-based row headers, so address 640 gives row
                        ' 11.
                        .Item(4, I).Value = Format$(FATRecord(I).Address \ 64 + 1)
                    Else
                        .Item(4, I).Value = ""
                    End If
                    .Item(5, I).Value = VB.Right("00" & Hex$(FATRecord(I).Flag), 2)
                    fn = ""
                    ' Directories get only DIR, while for files the ZIP (bit 2) and DYN (bit 4)
                    ' tags can combine.
                    If FATRecord(I).Flag And 1 Then
                        fn = fn & "DIR "
                    Else
                        If FATRecord(I).Flag And 2 Then
                            fn = fn & "ZIP "
                        End If
                        If FATRecord(I).Flag And 4 Then
                            fn = fn & "DYN "
                        End If
                    End If
                    .Item(6, I).Value = fn
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Extracts the catalog tree into Root\Webs, then copies the archive into Root\Bin and the bdm
    ''' and img folders into Root\Maps. LoadFile must have run on the same fName first, because the
    ''' walk uses the fields it sets.
    ''' </summary>
    Private Sub Reverse(ByVal fName As String, ByVal Root As String)

        Dim byteTmp() As Byte
        Dim fFile As Integer
        Dim u As Integer
        Dim iFile As Integer
        Dim I As Integer
        Dim J As Integer
        Dim tot As Integer
        Dim tmpName As String
        Dim tmpPath As String
        Dim tmpTxt As String
        Dim Pos(5) As Integer

        '---- CONTROLLA LA CARTELLA DI DESTINAZIONE
        If Root = LeftStr(fName, Len(Root)) Then
            ' Root is deleted below, so a source file whose path starts with Root would be
            ' destroyed. The extraction is refused instead.
            MsgBox(LMsg(177) & Root, vbCritical, "BDGraph")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor

        ' Root is emptied completely, so anything already there is lost. If the delete fails, the
        ' extraction stops with the cursor restored.
        If FileIO.FileSystem.DirectoryExists(Root) Then
            Try
                FileIO.FileSystem.DeleteDirectory(Root, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message, vbCritical, "BDGraph")
                Exit Sub
            End Try
        End If
        If Not FileIO.FileSystem.DirectoryExists(Root) Then
            FileIO.FileSystem.CreateDirectory(Root)
        End If
        tmpPath = Root & "\Webs"
        fFile = FreeFile()
        FileOpen(fFile, fName, OpenMode.Binary, OpenAccess.Read)
        Try

        tmpName = ""
        Pos(0) = 0
        u = 0
        ' Depth-first walk. A directory entry pushes its own index onto Pos and jumps into its
        ' child listing. A 255 entry ends the listing, drops the last path component and resumes
        ' after the parent, and a 255 at depth 0 ends the walk. Pos has six slots, so at most six
        ' directory levels can be open at once.
        For I = 0 To EntryNum - 1
            ' Keeps the form responsive during long extractions.
            System.Windows.Forms.Application.DoEvents()
            If FATRecord(I).Flag = 255 Then
                tmpName = LeftStr(tmpName, InStrRev(tmpName, "\") - 1)
                If u <= 0 Then Exit For
                u = u - 1
                I = Pos(u)
            Else
                tmpTxt = ByteArrayToString(FATRecord(I).FileName)
                If tmpTxt <> "" AndAlso ByteArrayToString(FATRecord(I).FileExt) <> "" Then
                    tmpTxt = tmpTxt & "." & ByteArrayToString(FATRecord(I).FileExt)
                End If
                If FATRecord(I).Flag And 1 Then
                    tmpName = tmpName & "\" & tmpTxt
                    lblExtract.Text = LMsg(173) & tmpName
                    lblExtract.Refresh()
                    ' IsInsideFolder rejects names that would climb out of Webs, such as a
                    ' directory named "..". Such a directory is not created, but the walk still
                    ' descends into its listing.
                    If IsInsideFolder(tmpPath, tmpPath & tmpName) AndAlso Not FileIO.FileSystem.DirectoryExists(tmpPath & tmpName) Then
                        FileIO.FileSystem.CreateDirectory(tmpPath & tmpName)
                    End If
                    Pos(u) = I
                    ' The minus one offsets the increment from Next I, so address 640 lands on
                    ' entry 10.
                    I = FATRecord(I).Address \ 64 - 1
                    u = u + 1
                Else
                    lblExtract.Text = LMsg(174) & tmpName & "\" & tmpTxt
                    lblExtract.Refresh()

                    ReDim byteTmp(FATRecord(I).FileLen - 1)
                    For J = 0 To FATRecord(I).FileLen - 1
                        ' This is the 1-based position of byte J of the entry's data, the same
                        ' base that LoadFile uses for its trailer read.
                        FileGet(fFile, byteTmp(J), FILEEntry + FATRecord(I).Address + J + 1)
                    Next
                    ' A file whose path resolves outside Webs is skipped after being read, and
                    ' nothing is written for it.
                    If Not IsInsideFolder(tmpPath, tmpPath & tmpName & "\" & tmpTxt) Then
                        Continue For
                    End If
                    iFile = FreeFile()

                    '---- SE FILE ZIPPATO DECOMPRIME
                    FileOpen(iFile, tmpPath & tmpName & "\" & tmpTxt, OpenMode.Binary, OpenAccess.ReadWrite)
                    If FATRecord(I).Flag And 2 Then
                        Dim mStream As New System.IO.MemoryStream(byteTmp)

                        mStream.Write(byteTmp, 0, FATRecord(I).FileLen)
                        mStream.Position = 0
                        Dim compressStream As New GZipStream(mStream, CompressionMode.Decompress)

                        ReDim Preserve byteTmp(FATRecord(I).UnzippedFileLen)
                        tot = 0
                        Dim n As Integer
                        Do
                            ' Read may return fewer bytes than asked for, so the loop continues
                            ' until the stream ends or the size from the gzip trailer is reached.
                            ' The array is then trimmed to the bytes actually produced.
                            n = compressStream.Read(byteTmp, tot, FATRecord(I).UnzippedFileLen - tot)
                            tot = tot + n
                        Loop While n > 0 AndAlso tot < FATRecord(I).UnzippedFileLen
                        ReDim Preserve byteTmp(tot - 1)
                    End If
                    FilePut(iFile, byteTmp)
                    FileClose(iFile)
                End If
            End If
        Next I
        Catch
            ' Any error restores the cursor and is rethrown, and Finally still closes the archive.
            Cursor = Cursors.Default
            Throw
        Finally
            FileClose(fFile)
        End Try

        tmpPath = Root & "\Bin"
        ' The archive keeps its own file name, which is the part after the last backslash.
        FileIO.FileSystem.CopyFile(fName, tmpPath & "\" & RightStr(fName, Len(fName) - InStrRev(fName, "\")))
        FileIO.FileSystem.CreateDirectory(tmpPath)

        tmpPath = Root & "\Maps"
        ' The contents of Webs\bdm become Root\Maps itself, and Webs\img goes to Root\Maps\img.
        If FileIO.FileSystem.DirectoryExists(Root & "\Webs\bdm") Then
            FileIO.FileSystem.CopyDirectory(Root & "\Webs\bdm", tmpPath)
        End If
        If FileIO.FileSystem.DirectoryExists(Root & "\Webs\img") Then
            FileIO.FileSystem.CopyDirectory(Root & "\Webs\img", tmpPath & "\img")
        End If
        lblExtract.Text = LMsg(175)
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Resolves both paths and compares them by prefix, ignoring case. The appended separator stops
    ''' C:\out\WebsX from passing for the base C:\out\Webs. A target of C:\out\Webs\..\x resolves to
    ''' C:\out\x and fails.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(target)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Shows 20 empty numbered rows until a file is loaded.
    ''' </summary>
    Private Sub frmReverseSite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        Dim I As Integer
        Dim J As Integer
        With dgvFile
            .RowCount = 20
            .RowHeadersDefaultCellStyle.Padding = New Padding(0, 3, 0, 3)
            For I = 0 To .RowCount - 1
                .Rows(I).HeaderCell.Value = Format$(I + 1)
                For J = 0 To .ColumnCount - 1
                    .Item(J, I).Value = ""
                Next J
            Next I
        End With

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        dlgOpen.Filter = "File BIN (*.bin)|*.bin|Tutti i File (*.*)|*.*"
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The grid is refreshed only when the signature check passed.
            If LoadFile(dlgOpen.FileName) Then ShowInfo()
        End If

    End Sub

    ''' <summary>
    ''' Loads and shows the archive, then asks for a destination folder and extracts into it.
    ''' Cancelling either dialog stops the chain.
    ''' </summary>
    Private Sub btnExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtract.Click

        dlgOpen.Filter = "File BIN (*.bin)|*.bin|Tutti i File (*.*)|*.*"
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If LoadFile(dlgOpen.FileName) Then
                ShowInfo()
                dlgBrowse.Description = LMsg(176)
                If dlgBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Backslashes matter here because Reverse splits paths with InStrRev on "\"
                    ' and builds them by concatenation.
                    Reverse(dlgOpen.FileName.Replace("/", "\"), dlgBrowse.SelectedPath.Replace("/", "\")) ' Mono's dialogs give "/"
                End If
            End If
        End If

    End Sub

End Class

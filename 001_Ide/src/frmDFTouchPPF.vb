Imports System.IO
Imports System.IO.File
Imports System.IO.FileInfo
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class frmDFTouchPPF

    Private MNUDir As String = ""  'MNU Directory
    ''' <summary>
    ''' Stays Nothing until a folder has been read, which btnWrite checks before doing anything.
    ''' </summary>
    Private FileList() As ProjectFiles    'File List array
    ''' <summary>
    ''' Holds the package image while it is built. It always ends with one spare byte, which the
    ''' next record overwrites and btnWrite trims at the end.
    ''' </summary>
    Private FilePPF() As Byte   'PPF file array

    'Date structure for project files, name, length, date
    Private Structure ProjectFiles
        Dim fName As String    ' File Name
        Dim fLen As Integer    ' File Length
        Dim Dummy As Integer
        Dim Year As Integer
        Dim Month As Integer
        Dim Day As Integer
        Dim Hour As Integer
        Dim Minute As Integer
        Dim Second As Integer
    End Structure
    'updates the FileList array with folder contents
    Private Sub UpdateLists()
        ' Collects the package files into FileList in write order. Other extensions still take a
        ' slot but keep a Nothing name.
        Dim strDirList() As String  ' list of file in directory
        Dim arx As FileInfo        ' mnu file information
        Dim arName As String    ' name of an .mnu,.bin file
        Dim fCount As Integer   ' counter for files added to the list
        Dim arCount As Integer  ' counter for number of .mnu files
        Dim doSort As Boolean   ' switch used in sorting .mnu file names
        Dim tempStr As String   ' temporary variable for sorting filenames
        Dim indxA As Integer    ' counters used when sorting file names
        Dim indxB As Integer
        Dim indxC As Integer
        Dim indxD As Integer
        Dim indxE As Integer
        Dim indxF As Integer
        Dim indxG As Integer

        'make sure that a MNU directory has been defined
        If MNUDir = Nothing Or MNUDir = "" Then Exit Sub

        'Get the list of file in the MNU directory
        strDirList = Array.ConvertAll(IO.Directory.GetFiles(MNUDir), Function(f) f.Replace("/", "\"))

        'sort directory list so that folder.mnu is first alphabetically
        Do
            'initialize sort switch
            doSort = False

            'check the order of the array
            For indxA = 0 To UBound(strDirList) - 1

                'check if files are out of order
                If UCase(strDirList(indxA)) > UCase(strDirList(indxA + 1)) Then

                    'flag for DO loop that sorting is still needed
                    doSort = True

                    'swap order of files
                    tempStr = strDirList(indxA)
                    strDirList(indxA) = strDirList(indxA + 1)
                    strDirList(indxA + 1) = tempStr
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        ' Sort TU480A.mnu to first place
        Do
            'initialize sort switch
            doSort = False

            'check the order of the array
            For indxB = 1 To UBound(strDirList)
                ' Keeps only the text after the last backslash, so the compare ignores the folder.
                arName = RightStr(strDirList(indxB), Len(strDirList(indxB)) - InStrRev(strDirList(indxB), "\"))
                'check if TU480A.mnu first
                If LCase(arName) = "tu480a.mnu" Then

                    'flag for DO loop that sorting is still needed
                    doSort = True

                    'swap order of files
                    tempStr = strDirList(indxB - 1)
                    ' Each swap moves tu480a.mnu up one place. Index 0 is never tested, so the
                    ' loop stops once it is first. The later passes keep relative order, so it
                    ' stays first among the .mnu files.
                    strDirList(indxB - 1) = strDirList(indxB)
                    strDirList(indxB) = tempStr
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        ' Each pass moves files of its type ahead of all others and keeps their relative order, so
        ' the last pass wins. The final order is .bin, .tft, .mnu, .bmp, .fnt, then the rest, each
        ' group still alphabetical.
        Do  ' make sure .fnt files are first
            doSort = False
            For indxC = 1 To UBound(strDirList)
                ' Only the last four characters of the full path are compared, so the folder
                ' name does not affect the match.
                If LCase(RightStr(strDirList(indxC - 1), 4)) <> ".fnt" And LCase(RightStr(strDirList(indxC), 4)) = ".fnt" Then
                    'swap order of files
                    tempStr = strDirList(indxC - 1)
                    strDirList(indxC - 1) = strDirList(indxC)
                    strDirList(indxC) = tempStr
                    doSort = True
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        Do  ' make sure .bmp files are second
            doSort = False
            For indxD = 1 To UBound(strDirList)
                If LCase(RightStr(strDirList(indxD - 1), 4)) <> ".bmp" And LCase(RightStr(strDirList(indxD), 4)) = ".bmp" Then
                    'swap order of files
                    tempStr = strDirList(indxD - 1)
                    strDirList(indxD - 1) = strDirList(indxD)
                    strDirList(indxD) = tempStr
                    doSort = True
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        Do  ' make sure .mnu files are next
            doSort = False
            For indxE = 1 To UBound(strDirList)
                If LCase(RightStr(strDirList(indxE - 1), 4)) <> ".mnu" And LCase(RightStr(strDirList(indxE), 4)) = ".mnu" Then
                    'swap order of files
                    tempStr = strDirList(indxE - 1)
                    strDirList(indxE - 1) = strDirList(indxE)
                    strDirList(indxE) = tempStr
                    doSort = True
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        Do  ' make sure .tft files are next
            doSort = False
            For indxF = 1 To UBound(strDirList)
                If LCase(RightStr(strDirList(indxF - 1), 4)) <> ".tft" And LCase(RightStr(strDirList(indxF), 4)) = ".tft" Then
                    'swap order of files
                    tempStr = strDirList(indxF - 1)
                    strDirList(indxF - 1) = strDirList(indxF)
                    strDirList(indxF) = tempStr
                    doSort = True
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        ' As the final pass, this one puts .bin files at the very start of the list.
        Do  ' make sure .bin files are last
            doSort = False
            For indxG = 1 To UBound(strDirList)
                If LCase(RightStr(strDirList(indxG - 1), 4)) <> ".bin" And LCase(RightStr(strDirList(indxG), 4)) = ".bin" Then
                    'swap order of files
                    tempStr = strDirList(indxG - 1)
                    strDirList(indxG - 1) = strDirList(indxG)
                    strDirList(indxG) = tempStr
                    doSort = True
                End If
            Next
        Loop Until doSort = False  ' do until no more swaps needed

        'save the total count of .mnu files to the array
        ReDim FileList(strDirList.Length - 1)

        'Loop through the entire SET directory and synchronize the lists
        For arCount = 0 To strDirList.Length - 1

            'check if file extension is mnu, fnt, bmp, bin
            If LCase(RightStr(LCase(strDirList(arCount)), 4)) = ".mnu" Or LCase(RightStr(LCase(strDirList(arCount)), 4)) = ".fnt" Or LCase(RightStr(LCase(strDirList(arCount)), 4)) = ".bmp" Or LCase(RightStr(LCase(strDirList(arCount)), 4)) = ".bin" Or LCase(RightStr(LCase(strDirList(arCount)), 4)) = ".tft" Then
                'Grab current mnu from list
                arName = RightStr(strDirList(arCount), Len(strDirList(arCount)) - InStrRev(strDirList(arCount), "\"))
                ' Only the name is used when writing. IncludeFile reads the length and time again
                ' from disk, so the values stored here may be older than what is written.
                arx = FileIO.FileSystem.GetFileInfo(strDirList(arCount))

                'copy values to FileList array for write to file - comes before files in the write order
                FileList(fCount).fName = arName
                FileList(fCount).fLen = arx.Length
                FileList(fCount).Year = arx.LastWriteTime.Year
                FileList(fCount).Month = arx.LastWriteTime.Month
                FileList(fCount).Day = arx.LastWriteTime.Day
                FileList(fCount).Hour = arx.LastWriteTime.Hour
                FileList(fCount).Minute = arx.LastWriteTime.Minute
                FileList(fCount).Second = arx.LastWriteTime.Second
                fCount += 1
            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends one record for the file to FilePPF: a header, the name, then the data, all Xor 255
    ''' except the raw 0xFF markers and the last header byte. A missing file or a name that fails
    ''' the 8.3 check adds nothing.
    ''' </summary>
    Private Sub IncludeFile(fName As String)  ' make a copy of a file and encode into PPF file
        Dim fPath As String  ' file path/name
        Dim FileNum As Integer     ' file number
        Dim arx As FileInfo
        Dim DataBuffer() As Byte    ' byte array for data       
        Dim i As Integer    ' counter
        Dim n As Integer
        Dim start_len, blockdata_len As Integer
        Dim RecordHeaderLength As Integer
        Dim FileLength As Integer
        Dim fn As String


        FileNum = FreeFile()  ' get free file number

        fPath = MNUDir & "\" & fName  ' get file path to original file(input)

        'make sure file exists
        If Not FileIO.FileSystem.FileExists(fPath) Then Exit Sub

        ' Any index other than 0, including -1 when nothing is selected, takes the 29-byte header.
        If cmbDest.SelectedIndex = 0 Then
            RecordHeaderLength = 32   'NANDMNU only charge header name if loaded to a folder
        Else
            RecordHeaderLength = 29
        End If

        arx = FileIO.FileSystem.GetFileInfo(fPath)

        fn = arx.Name

        'Check FN length -- DFTouch2 only supports SFN names at the moment 8.3 --NNNNNNNN.EEE
        If InStr(fn, ".") <> 0 Then
            ' Together the checks need a dot, at most 12 characters, and the first dot within the
            ' first 9. For example "SCREEN01.MNU" passes and "SCREEN001.MNU" fails.
            If Len(fn) > 12 Then
                MsgBox(LMsg(129) & fn, MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If

            If InStr(fn, ".") > 9 Then
                MsgBox(LMsg(129) & fn, MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        Else
            ' A name with no dot is rejected too.
            MsgBox(LMsg(129) & fn, MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor ' busy
        FileOpen(FileNum, fPath, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)  ' open the original file for read

        lblStatus.Text = LMsg(138) & " ( " & fName & " )"  ' show file being copied
        lblStatus.Refresh()
        ' A zero-length file gives an empty buffer, and the copy loop is skipped, leaving only the
        ' header and name.
        ReDim DataBuffer(arx.Length - 1) ' size byte array to hold data
        ' The record starts on the spare byte at the end of the image, so records follow with no
        ' gap.
        start_len = UBound(FilePPF)
        ' The length covers the whole record, including its own four bytes. For example, a
        ' 1000-byte file A.MNU with the 32-byte header gives 1000 + 32 + 5 + 1 = 1038, where the 1
        ' is the 0xFF after the name.
        FileLength = arx.Length + RecordHeaderLength + Len(fName) + 1   'Need to fill in offset to next file so this is the calculation. The number
        blockdata_len = arx.Length + RecordHeaderLength + Len(fName) + 1         'of files * data length + The length of the file list table
        ' Grows by exactly one record. The old spare byte becomes the first byte, and a new spare
        ' is added at the end.
        ReDim Preserve FilePPF(UBound(FilePPF) + blockdata_len)

        'Record Delimiter
        FilePPF(start_len) = (FileLength \ 16777216) And 255 Xor 255
        ' Length is stored big-endian and inverted.
        FilePPF(start_len + 1) = ((FileLength \ 65536) And 255) Xor 255
        FilePPF(start_len + 2) = ((FileLength \ 256) And 255) Xor 255
        FilePPF(start_len + 3) = ((FileLength \ 1) And 255) Xor 255
        'Year
        FilePPF(start_len + 4) = (((arx.LastWriteTime.Year \ 1000) Mod 10) And 255) + 48 Xor 255
        ' Bytes 4 to 22 hold "YYYY:MM:DD:HH:MM:SS" in ASCII. Addition binds tighter than Xor, so
        ' the character is inverted, not the digit. For example, hour 9 gives 0x30,0x39, stored as
        ' 0xCF,0xC6.
        FilePPF(start_len + 5) = (((arx.LastWriteTime.Year \ 100) Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 6) = (((arx.LastWriteTime.Year \ 10) Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 7) = ((arx.LastWriteTime.Year Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 8) = &H3A Xor 255
        'Month
        FilePPF(start_len + 9) = ((arx.LastWriteTime.Month \ 10) And 255) + 48 Xor 255
        FilePPF(start_len + 10) = ((arx.LastWriteTime.Month Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 11) = &H3A Xor 255
        'Day
        FilePPF(start_len + 12) = ((arx.LastWriteTime.Day \ 10) And 255) + 48 Xor 255
        FilePPF(start_len + 13) = ((arx.LastWriteTime.Day Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 14) = &H3A Xor 255
        'Hour
        FilePPF(start_len + 15) = ((arx.LastWriteTime.Hour \ 10) And 255) + 48 Xor 255
        FilePPF(start_len + 16) = ((arx.LastWriteTime.Hour Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 17) = &H3A Xor 255
        'Minute
        FilePPF(start_len + 18) = ((arx.LastWriteTime.Minute \ 10) And 255) + 48 Xor 255
        FilePPF(start_len + 19) = ((arx.LastWriteTime.Minute Mod 10) And 255) + 48 Xor 255
        FilePPF(start_len + 20) = &H3A Xor 255
        'Second
        FilePPF(start_len + 21) = ((arx.LastWriteTime.Second \ 10) And 255) + 48 Xor 255
        FilePPF(start_len + 22) = ((arx.LastWriteTime.Second Mod 10) And 255) + 48 Xor 255
        ' Written raw, so it reads as 0x00 once the record is inverted back, which ends the
        ' timestamp text.
        FilePPF(start_len + 23) = &HFF
        'NAND
        FilePPF(start_len + 24) = &H4E Xor 255  'N
        FilePPF(start_len + 25) = &H41 Xor 255  'A
        FilePPF(start_len + 26) = &H4E Xor 255  'N
        FilePPF(start_len + 27) = &H44 Xor 255  'D

        ' Only the 32-byte header has room for "MNU". The 29-byte one goes straight from "NAND" to
        ' its last byte.
        If RecordHeaderLength = 32 Then
            FilePPF(start_len + 28) = &H4D Xor 255  'M
            FilePPF(start_len + 29) = &H4E Xor 255 'N
            FilePPF(start_len + 30) = &H55 Xor 255 'U
        End If
        ' Last header byte, at offset 31 or 28, written without inversion.
        FilePPF(start_len + RecordHeaderLength - 1) = &HD0 'install controller

        'Now the filename
        For n = 1 To Len(fName) Step 1
            ' With n = 1 this lands on offset RecordHeaderLength, the first byte after the header.
            FilePPF(start_len + RecordHeaderLength - 1 + n) = (Asc(Mid(fName, n, 1))) Xor 255  'invert n
        Next n
        ' After the loop n is Len(fName) + 1, so this ends the name with a raw 0xFF.
        FilePPF(start_len + RecordHeaderLength - 1 + n) = &HFF
        start_len = start_len + RecordHeaderLength + Len(fName) + 1


        For i = 0 To arx.Length - 1  ' copy the extended length of file (range) 
            ' Record number -1 reads the next byte from the current position, one byte per call.
            FileGet(FileNum, DataBuffer(i), -1)
            FilePPF(start_len + i) = (DataBuffer(i) Xor 255)
        Next i

        FileClose(FileNum)   ' close file

        lblStatus.Text = "" ' reset status label

        Me.Cursor = Cursors.Default ' idle

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        'Use result from the dialog box to  read the directory files
        If MNUDir = "" Then
            dlgBrowse.SelectedPath = ChangeDir(UserMAPDir, "\Maps", "\DFTouch2")
        Else
            dlgBrowse.SelectedPath = MNUDir
        End If

        ' Create new dialog that exposes a property.
        If dlgBrowse.ShowDialog() = DialogResult.OK Then
            txtDir.Text = dlgBrowse.SelectedPath
            MNUDir = dlgBrowse.SelectedPath
            ' Rebuilds the list at once. Later changes in the folder need another browse.
            UpdateLists()
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWrite.Click
        Dim PPFoutNum As Integer
        Dim OutFilesStr As String
        Dim i As Integer

        ' nothing to write until a folder has been read
        If FileList Is Nothing Then Exit Sub

        ' IncludeFile also takes a number from FreeFile. This one is not opened until every
        ' include has closed its own file.
        PPFoutNum = FreeFile()

        If cmbDest.SelectedIndex = 0 Then
            OutFilesStr = MNUDir & "\DFT.ppf"
        Else
            OutFilesStr = MNUDir & "\TFT.ppf"
        End If

        ' disable all buttons
        btnBrowse.Enabled = False
        btnWrite.Enabled = False
        btnClose.Enabled = False

        'Initialize PPF Array
        ReDim FilePPF(0)  'initialize 

        'Check if PPF file already exists.  Delete.
        If FileIO.FileSystem.FileExists(OutFilesStr) Then FileIO.FileSystem.DeleteFile(OutFilesStr)

        'Build the memory image of the PPF file
        For i = 0 To UBound(FileList)
            If FileList(i).fName IsNot Nothing Then
                ' With 4 slots the bar shows 0, 25, 50, 75, then 100 after writing.
                pbSend.Value = ((i * 100) / (UBound(FileList) + 1))
                IncludeFile(FileList(i).fName)
            End If
        Next i

        ' Drops the spare byte. For an empty folder this leaves a zero-length array.
        ReDim Preserve FilePPF(UBound(FilePPF) - 1)  'Get rid of dummy value

        'Write PPF file
        FileOpen(PPFoutNum, OutFilesStr, OpenMode.Binary, OpenAccess.Write, OpenShare.Default)
        ' Binary mode writes over an existing file without shortening it, which is why an old
        ' package is deleted first.
        FilePut(PPFoutNum, FilePPF)
        FileClose(PPFoutNum)

        pbSend.Value = 100
        lblStatus.Text = LMsg(121)

        ' enable buttons
        btnBrowse.Enabled = True
        btnWrite.Enabled = True
        btnClose.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

        ' hide the form
        Me.Hide()

    End Sub

    Private Sub frmDFTouchPPF_Load(ByVal sender As Object, e As EventArgs) Handles Me.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' make sure we are within the MDI container bounds
        Me.Top = mdiGraphics.Top + (mdiGraphics.Height - Me.Height) \ 2
        Me.Left = mdiGraphics.Left + (mdiGraphics.Width - Me.Width) \ 2
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
        cmbDest.Items.Clear()
        ' Item order matters. Index 0 picks the 32-byte header and DFT.ppf, and any other index
        ' picks the 29-byte header and TFT.ppf.
        cmbDest.Items.Add("NANDMNU (sys)")
        cmbDest.Items.Add("NAND (tft)")
        cmbDest.SelectedIndex = 0
    End Sub

    Private Sub frmDFTouchPPF_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' only allow the form to hide, we want to retain our contents
        ' and just bring back the form when we need them
        e.Cancel = True
        ' Closing always becomes hiding, so the folder and file list stay for the next time the
        ' form is shown.
        Me.Hide()

    End Sub
End Class

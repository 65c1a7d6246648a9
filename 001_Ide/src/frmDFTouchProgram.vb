' Lets a user push project files from a local folder to a touch panel over a serial port and pull
' them back again, using text commands that end in CR. UpdateLists fills FileList and lstProject
' from disk. btnRead_Click asks the device for its NAND listing, which tmrRx_Tick parses into
' NANDList. btnCheck_Click compares the two lists by timestamp to select files, and btnWrite_Click
' sends each selected file through SendFile and TX. Request-reply exchanges share one set of
' fields: the sender fills TxBuffer, resets RxLen, sets DataReady False and WaitForAnswer True,
' may set one Get flag, starts tmrTimeout and pumps events until a flag is cleared.
' spCom_DataReceived appends bytes to RxBuffer and marks the reply ready, tmrRx_Tick turns it into
' sBuffer, Files or NANDList, and tmrTimeout_Tick ends the wait with LMsg(140) when nothing usable
' arrives.
Option Explicit On

Imports System.IO.Ports
Imports System.Security.Permissions
Imports System.IO
Imports System.Drawing

Partial Public Class frmDFTouchProgram
    ''' <summary>
    ''' One file entry, either from disk (FileList, filled from FileInfo) or from the device
    ''' (NANDList, parsed from the listing reply). The date and time parts are kept as separate
    ''' integers so they can be padded into list rows and combined into a comparable number in
    ''' btnCheck_Click. Dummy receives the third field of a listing line and is not read anywhere in
    ''' this class.
    ''' </summary>
    Private Structure ProjectFiles
        Dim fName As String
        Dim fLen As Integer
        Dim Dummy As Integer
        Dim Year As Integer
        Dim Month As Integer
        Dim Day As Integer
        Dim Hour As Integer
        Dim Minute As Integer
        Dim Second As Integer
    End Structure

    ''' <summary>
    ''' Index of the "---" placeholder that UpdateCOM always inserts first in cmbPort; any other
    ''' index names a real port.
    ''' </summary>
    Private Const COM_NONE As Integer = 0

    ''' <summary>
    ''' Set to spCom.BaseStream after each successful open, and closed before the port itself in
    ''' SetCmbPort, OpenPort and ClosePort.
    ''' </summary>
    Private comPortStream As IO.Stream
    Private PortName As String
    Private PortConnected As String
    ''' <summary>
    ''' Each sender fills this with the command's character codes, usually with one extra element
    ''' set to 13 as the line terminator, and then calls TX, which transmits the whole array.
    ''' </summary>
    Public TxBuffer() As Byte
    ''' <summary>
    ''' Replies accumulate here from index RxLen. spCom_DataReceived resizes the array, so the
    ''' initial 65536 elements only hold until the first reply.
    ''' </summary>
    Public RxBuffer(65535) As Byte
    ''' <summary>
    ''' Count of reply bytes received so far. Senders reset it to 0 before a request, except
    ''' GetFileBlock, which lets it grow so that successive blocks of one file land back to back.
    ''' </summary>
    Public RxLen As Integer
    Dim MNUDir As String = ""
    Dim NAND As String = ""
    ''' <summary>
    ''' Text of the last processed reply as set by tmrRx_Tick, or the LMsg(140) text after
    ''' tmrTimeout fires; btnUpload_Click and GetVersion compare against LMsg(140) to detect the
    ''' timeout.
    ''' </summary>
    Public sBuffer As String = ""
    ''' <summary>
    ''' Handshake pair: a sender sets DataReady False and WaitForAnswer True, spCom_DataReceived
    ''' sets DataReady once it judges the reply complete, and tmrRx_Tick acts only when both are
    ''' True and then clears WaitForAnswer, which releases the caller's wait loop.
    ''' </summary>
    Public DataReady As Boolean = False
    Public WaitForAnswer As Boolean = False
    Dim UserAbort As Boolean
    ''' <summary>
    ''' Get flags say what the pending request is: spCom_DataReceived uses them to decide when a
    ''' reply is complete and tmrRx_Tick to choose how to handle it. With none set, the reply is
    ''' parsed as the NAND listing.
    ''' </summary>
    Public GetDir As Boolean = False
    Public GetFile As Boolean = False
    Public GetSDFile As Boolean = False
    Public GetVar As Boolean = False
    Public GetVer As Boolean = False
    Public GetAck As Boolean = False
    Public SDPath As String = ""
    ''' <summary>
    ''' Total RxLen at which the current SD block read counts as complete; set by GetFileBlock and
    ''' checked in spCom_DataReceived.
    ''' </summary>
    Dim SDFileLen As Integer
    ''' <summary>
    ''' While True, btnCheck_Click starts by marking every project file for writing;
    ''' btnProgram_Click sets it False after its first write pass and True again when it finishes.
    ''' </summary>
    Dim CheckNewFile As Boolean = True
    ''' <summary>
    ''' When set, the next btnCheck_Click selects every project file without any time comparison and
    ''' then clears the flag again.
    ''' </summary>
    Public SkipCheckNewFile As Boolean = False
    ''' <summary>
    ''' Device listing. By the convention of every loop in this class, its last element is excluded,
    ''' so loops run to UBound(NANDList) - 1 and btnRead_Click's one-element reset reads as an empty
    ''' list.
    ''' </summary>
    Dim NANDList() As ProjectFiles
    ''' <summary>
    ''' Entries line up with lstProject rows, because UpdateLists adds one row per filled entry in
    ''' the same order; the selection handlers use SelectedIndices values directly as FileList
    ''' indexes.
    ''' </summary>
    Dim FileList() As ProjectFiles
    Dim Lines() As String
    ''' <summary>
    ''' SD card directory entries as parsed by tmrRx_Tick for a GetDir reply and consumed by
    ''' btnDeleteSD_Click; UpdateLists uses its own local array of the same name.
    ''' </summary>
    Public Files() As String

    ''' <summary>
    ''' Opens the port on demand when a real port is selected, and returns False only if it is still
    ''' closed afterwards; device actions call it first so a stale selection is reopened.
    ''' </summary>
    Public Function CheckCOM() As Boolean
        If Not spCom.IsOpen Then
            If cmbPort.SelectedIndex <> COM_NONE Then OpenPort()
            If Not spCom.IsOpen Then Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the port list and reselects the previously used port. Setting SelectedIndex raises
    ''' cmbPort_SelectedIndexChanged, which runs OpenPort, so selection changes here also touch the
    ''' port.
    ''' </summary>
    Public Sub UpdateCOM()
        Dim PrevCOM As String = PortName
        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        cmbPort.SelectedIndex = 0

        ' The port is closed before probing, so SetCmbPort below starts from a closed port when it
        ' reopens the selection.
        ClosePort()
        Dim i As Integer

        ' Probing COM1 to COM255 by number orders the combo numerically, so COM10 comes after COM9
        ' rather than after COM1, whatever order SerialPortNames returns; names of any other form
        ' are not listed.
        For i = 1 To 255
            Try
                Dim cName As String = "COM" & i.ToString
                For Each sp As String In My.Computer.Ports.SerialPortNames
                    If cName = sp Then
                        cmbPort.Items.Add(sp)
                        If cName = PrevCOM Then cmbPort.SelectedIndex = cmbPort.Items.Count - 1
                    End If
                Next
            Catch
            End Try
        Next

        ' The port is reopened only when the previously used name is still present among the
        ' listed ports.
        If cmbPort.SelectedIndex <> COM_NONE Then SetCmbPort() Else ClosePort()
    End Sub
    ''' <summary>
    ''' Closes whatever is open and opens the selected port at 115200 baud. If the open fails, the
    ''' selection falls back to "---" and PortName is cleared.
    ''' </summary>
    Private Sub SetCmbPort()
        If spCom.IsOpen Then
            Try
                If comPortStream IsNot Nothing Then comPortStream.Close()
            Catch
                ClosePort()
            End Try
            Try
                spCom.Close()
            Catch
            End Try
        End If

        If cmbPort.SelectedIndex <> COM_NONE Then
            PortName = cmbPort.SelectedItem.ToString
            Try
                spCom.PortName = PortName
                spCom.BaudRate = 115200
                spCom.Open()
                comPortStream = spCom.BaseStream

            Catch
                cmbPort.SelectedIndex = COM_NONE
                PortName = ""
            End Try
        End If
        ' A cleared PortName has no "COM" prefix, so a failed open ends with the port and its
        ' stream closed.
        If cmbPort.SelectedIndex = COM_NONE Then
            If LeftStr(PortName, 3) <> "COM" Then
                ClosePort()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reopens the selected port at 115200 baud with 8 data bits, no parity and one stop bit, and
    ''' shows the device's answer from GetVersion in lblCOM. No selection or any failure shows "- -
    ''' -"; the result is True on every path and the cursor is restored either way.
    ''' </summary>
    Private Function OpenPort() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Try
            lblCOM.Text = ""
            spCom.Close()
            ' Errors here are ignored, for example when comPortStream is still Nothing before the
            ' first open.
            comPortStream.Close()
        Catch
        End Try

        Try
            If LeftStr(cmbPort.SelectedItem.ToString, 3) = "COM" Then
                With spCom
                    .PortName = cmbPort.SelectedItem.ToString
                    .BaudRate = 115200
                    .Parity = IO.Ports.Parity.None
                    .DataBits = 8
                    .StopBits = IO.Ports.StopBits.One
                    .Open()
                End With

                comPortStream = spCom.BaseStream
                PortName = spCom.PortName
                ' GetVersion runs a listing request and then a version request, pumping events
                ' until each reply or timeout, so opening a port waits for both.
                lblCOM.Text = GetVersion()
            Else
                lblCOM.Text = "- - -"
            End If
        Catch
            lblCOM.Text = "- - -"
        End Try
        Me.Cursor = Cursors.Default
        Return True
    End Function
    ''' <summary>
    ''' Closes the stream and then the port, ignoring errors from either; when the port is already
    ''' closed only the stream is closed.
    ''' </summary>
    Private Function ClosePort() As Boolean
        If spCom.IsOpen Then
            Try
                If comPortStream IsNot Nothing Then comPortStream.Close()
            Catch
            End Try
            Try
                spCom.Close()
            Catch
            End Try
        Else
            Try
                If comPortStream IsNot Nothing Then comPortStream.Close()
            Catch
            End Try
        End If
    End Function

    ''' <summary>
    ''' Sends the whole TxBuffer in 2048-byte blocks. A block starts only when the driver's output
    ''' queue is empty, and there is a 30 ms pause after each one. The buffer is then logged in
    ''' blue. A write error, including the 1000 ms write timeout, ends sending silently. With the
    ''' port closed nothing is sent, but the log line is still written.
    ''' </summary>
    Public Sub TX(Optional ByVal pb As System.Windows.Forms.ProgressBar = Nothing, Optional ByVal Update As Boolean = True)
        Dim m_Col As Color
        Dim Sent As Integer
        Dim BlkLen As Integer = 2048
        Dim Blk() As Byte
        Dim Data As String
        ReDim Blk(BlkLen - 1)

        If pb Is Nothing Then pb = pbSend
        If spCom.IsOpen Then
            spCom.WriteTimeout = 1000
            Try
                Sent = 0
                Do
                    If spCom.BytesToWrite <= 0 Then
                        ' Worked example: 5000 bytes (UBound 4999) go out as 2048 from 0 and 2048
                        ' from 2048. Then, since 4999 - 4096 = 903 is under 2048, the last 904
                        ' bytes go from 4096, Sent becomes 5000 and the loop exits.
                        If UBound(TxBuffer) - Sent >= BlkLen Then
                            Array.Copy(TxBuffer, Sent, Blk, 0, BlkLen)
                            ' The bar is set before each full block, so it shows the share already
                            ' sent; the final 100 is set after the loop.
                            If Update Then pb.Value = (100 * Sent) / UBound(TxBuffer)
                            spCom.Write(Blk, 0, BlkLen)
                            WaitFor(30)
                            Sent += BlkLen
                        Else
                            Array.Copy(TxBuffer, Sent, Blk, 0, UBound(TxBuffer) - Sent + 1)
                            spCom.Write(Blk, 0, UBound(TxBuffer) - Sent + 1)
                            WaitFor(30)
                            Sent = UBound(TxBuffer) + 1
                        End If
                        If Sent > UBound(TxBuffer) Then Exit Do
                    End If
                Loop
            Catch ex As Exception
            End Try

        End If
        If Update Then pb.Value = 100
        ' The log shows the entire buffer, terminator included, followed by a line feed.
        Data = ByteArrayToString(TxBuffer) & Chr(10)
        m_Col = Color.Blue

        If rtbLogger.Visible Then
            rtbLogger.SelectionColor = m_Col
            rtbLogger.SelectedText = Data
            rtbLogger.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' Drops pending input by reading it into the start of RxBuffer; RxLen is not reset here.
    ''' With nothing pending it reads nothing: Mono's Read waits for a byte even when asked for none.
    ''' </summary>
    Public Sub ClearRX()
        If spCom.BytesToRead > 0 Then spCom.Read(RxBuffer, 0, spCom.BytesToRead)
    End Sub
    ''' <summary>
    ''' Logs sBuffer in red, so received text is told apart from sent text in blue.
    ''' </summary>
    Public Sub RX()
        Dim m_Col As Color
        If rtbLogger.Visible Then
            m_Col = Color.Red
            rtbLogger.SelectionColor = m_Col
            rtbLogger.SelectedText = sBuffer & vbCrLf
            rtbLogger.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' True only when FullName resolves to a path under Folder. The base always ends in exactly one
    ''' separator, so "...\Maps" does not match "...\Maps2\x", and a name whose ".." climbs out of
    ''' Folder resolves outside and fails. Case is ignored, and any path error returns False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal Folder As String, ByVal FullName As String) As Boolean
        Try
            Dim Base As String = Path.GetFullPath(Folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            Return Path.GetFullPath(FullName).StartsWith(Base, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A lowercased name counts as system when it starts with "sys" but is not one of the six
    ''' listed sys*.mnu names, contains ".ppf", or starts with "tu480". For example "sysvars.mnu" is
    ''' system while "sysmap.mnu" is not.
    ''' </summary>
    Private Function IsSystemFile(ByVal fName As String) As Boolean
        fName = LCase(fName)
        If LeftStr(fName, 3) = "sys" Then
            If LCase(fName) <> "sysmap.mnu" And LCase(fName) <> "syszones.mnu" And LCase(fName) <> "syssched.mnu" And LCase(fName) <> "sysitems.mnu" And LCase(fName) <> "syspass.mnu" And LCase(fName) <> "sysevent.mnu" Then
                Return True
            End If
        ElseIf InStr(fName, ".ppf") Then
            Return True
        End If
        If LeftStr(fName, 5) = "tu480" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Sends one file from MNUDir, or .bdm files from the Maps folder that ChangeDir derives from
    ''' it, as a LOAD command line followed by the raw bytes and a 2-byte checksum. Returns the file
    ''' length, or 0 when nothing was sent because the file is empty or its name is refused;
    ''' btnWrite_Click skips its acknowledgement check on 0.
    ''' </summary>
    Private Function SendFile(ByVal fName As String) As Long
        Dim FileBuffer() As Byte
        Dim f As Integer = FreeFile()
        Dim FullName As String
        If InStr(fName, ".bdm") Then
            FullName = ChangeDir(MNUDir, "\DFTouch2", "\Maps") & "\" & fName
        Else
            FullName = MNUDir & "\" & fName
        End If
        Dim FileInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FullName)
        If FileInfo.Length = 0 Then Return 0

        Dim Ck As Integer
        Dim Cmd As String
        Dim sName As String = FileInfo.Name
        ' The name must fit 8.3: at most 12 characters with the dot no later than position 9.
        ' "abcdefgh.mnu" (12 characters, dot at 9) passes, while "abcdefghi.mnu" (13) and names
        ' without a dot are refused with LMsg(129).
        If InStr(sName, ".") Then
            If Len(sName) > 12 Then
                MsgBox(LMsg(129) & sName, MsgBoxStyle.Critical, "BDGraph")
                Return 0
            ElseIf InStr(sName, ".") > 9 Then
                MsgBox(LMsg(129) & sName, MsgBoxStyle.Critical, "BDGraph")
                Return 0
            End If
        Else
            MsgBox(LMsg(129) & sName, MsgBoxStyle.Critical, "BDGraph")
            Return 0
        End If

        Me.Cursor = Cursors.WaitCursor
        pbSend.Value = 0
        pbSend.Refresh()
        FileOpen(f, FullName, OpenMode.Binary, OpenAccess.Read)
        ' The device area is chosen by IsSystemFile: system .ppf files go to NAND, other system
        ' files to NANDMNU, and everything else to NANDLIB.
        If IsSystemFile(fName) Then
            If InStr(LCase(fName), ".ppf") = 0 Then
                sName = "LOAD(NANDMNU"
            Else : sName = "LOAD(NAND"
            End If
            lblStatus.Text = fName & " -> (SYSTEM)"
        Else
            sName = "LOAD(NANDLIB"
            lblStatus.Text = fName & " -> (USER)"
        End If
        lblStatus.Refresh()
        ' The header carries the byte count and the local last-write time as year, month, day,
        ' hour, minute and second, each but the year padded to two digits; usechecksum and useack
        ' ask for the trailing checksum and a reply.
        Cmd = sName & ",""EXT/" & fName & "?size=" & CStr(FileInfo.Length) & "&timedate=" & CStr(FileInfo.LastWriteTime.Year) & ":" & RightStr("00" & CStr(FileInfo.LastWriteTime.Month), 2) & ":" & RightStr("00" & CStr(FileInfo.LastWriteTime.Day), 2) & ":" & RightStr("00" & CStr(FileInfo.LastWriteTime.Hour), 2) & ":" & RightStr("00" & CStr(FileInfo.LastWriteTime.Minute), 2) & ":" & RightStr("00" & CStr(FileInfo.LastWriteTime.Second), 2) & "&usechecksum=1&useack=1"");"

        ' Length + 2 elements: the data followed by two checksum bytes.
        ReDim FileBuffer(FileInfo.Length + 1)

        Ck = 0
        ' Ck sums the bytes as unsigned values, one FileGet per byte, and only its low 16 bits are
        ' sent, high byte first. Example: bytes FF, FF and 03 sum to &H201, sent as 02 then 01.
        For i As Integer = 0 To FileInfo.Length - 1
            FileGet(f, FileBuffer(i))
            Ck += FileBuffer(i)
        Next
        FileClose(f)
        Dim ii As Integer
        ii = FileInfo.Length
        FileBuffer(ii) = (Ck And &HFF00) \ 256
        FileBuffer(ii + 1) = (Ck And &HFF)

        ' Len(Cmd) + 1 elements: the command's characters and then CR (13) at the last index.
        ReDim TxBuffer(Len(Cmd))
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next i
        ii = Len(Cmd)
        TxBuffer(ii) = 13
        TX(Nothing, True)
        ' Command and data go as two separate TX calls; the 1000 ms wait that follows gives the
        ' device time to process before the caller's next step.
        ReDim TxBuffer(FileInfo.Length + 1)
        TxBuffer = FileBuffer
        TX(Nothing, True)
        WaitFor(1000)
        lblStatus.Text = ""
        Me.Cursor = Cursors.Default
        Return FileInfo.Length
    End Function
    ''' <summary>
    ''' Removes one file from the device's NAND with a CR-terminated FILE DELETE line and waits 1 s;
    ''' no reply is awaited.
    ''' </summary>
    Private Sub DeleteFile(ByVal fName As String)
        lblStatus.Text = fName & " X NAND"
        lblStatus.Refresh()
        Dim Cmd As String = "FILE(""DELETE"",,""NAND/" & fName & """);"
        ReDim TxBuffer(Len(Cmd))
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next i
        TxBuffer(Len(Cmd)) = 13
        TX(Nothing, True)
        WaitFor(1000)
        lblStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Scans usrimage.mnu for each "FILE(" and the image name after the next "/", taken up to the
    ''' dot plus three characters, and asks about any image missing from MNUDir. Yes cuts that entry
    ''' from its "FILE(" to the next one (or the end), and the file is rewritten once at the end. No
    ''' or Cancel returns False, which stops btnProgram_Click. A missing usrimage.mnu passes.
    ''' </summary>
    Private Function CheckUserLIB() As Boolean
        Dim FullMNU As String
        Dim FullBMP As String
        Dim Mnu As String = ""
        Dim Ist As Integer = 0
        Dim Isp As Integer
        Dim Changes As Boolean = False
        FullMNU = MNUDir & "\usrimage.mnu"
        If Not System.IO.File.Exists(FullMNU) Then Return True
        Dim sr As New StreamReader(FullMNU)
        Mnu = sr.ReadToEnd()
        sr.Close()
        Do
            Ist = InStr(Ist + 1, Mnu, "FILE(")
            If Ist <> 0 Then
                Isp = InStr(Ist, Mnu, "/")
                If Isp <> 0 Then
                    ' Example: with "/" at position p and the dot at p + 4 in "/pic.bmp", the
                    ' length is p + 4 + 3 - p = 7, giving "pic.bmp".
                    FullBMP = MNUDir & "\" & Mid(Mnu, Isp + 1, InStr(Isp, Mnu, ".") + 3 - Isp)
                    If Not System.IO.File.Exists(FullBMP) Then
                        UserAnswer = MsgBox(LMsg(127) & FullBMP & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "BDGraph")
                        If UserAnswer = MsgBoxResult.Yes Then
                            Isp = InStr(Ist + 1, Mnu, "FILE(")
                            If Isp = 0 Then Isp = Len(Mnu) + 1
                            Mnu = LeftStr(Mnu, Ist - 1) & RightStr(Mnu, Len(Mnu) - Isp + 1)
                            Changes = True
                        Else : Return False
                        End If
                    End If
                End If
            End If
        Loop Until Ist = 0
        If Changes Then
            Dim sw As New StreamWriter(FullMNU)
            sw.Write(Mnu)
            sw.Close()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies the same scan, prompt and removal as CheckUserLIB to usrpages.mnu, with the same
    ''' False result on No or Cancel.
    ''' </summary>
    Private Function CheckUserINC() As Boolean
        Dim FullMNU As String
        Dim FullBMP As String
        Dim Mnu As String = ""
        Dim Ist As Integer = 0
        Dim Isp As Integer
        Dim Changes As Boolean = False
        FullMNU = MNUDir & "\usrpages.mnu"
        If Not System.IO.File.Exists(FullMNU) Then Return True
        Dim sr As New StreamReader(FullMNU)
        Mnu = sr.ReadToEnd()
        sr.Close()
        Ist = 0
        Do
            Ist = InStr(Ist + 1, Mnu, "FILE(")
            If Ist <> 0 Then
                Isp = InStr(Ist, Mnu, "/")
                If Isp <> 0 Then
                    FullBMP = MNUDir & "\" & Mid(Mnu, Isp + 1, InStr(Isp, Mnu, ".") + 3 - Isp)
                    If Not System.IO.File.Exists(FullBMP) Then
                        UserAnswer = MsgBox(LMsg(127) & FullBMP & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "BDGraph")
                        If UserAnswer = MsgBoxResult.Yes Then
                            Isp = InStr(Ist + 1, Mnu, "FILE(")
                            If Isp = 0 Then Isp = Len(Mnu) + 1
                            Mnu = LeftStr(Mnu, Ist - 1) & RightStr(Mnu, Len(Mnu) - Isp + 1)
                            Changes = True
                        Else : Return False
                        End If
                    End If
                End If
            End If
        Loop Until Ist = 0
        If Changes Then
            Dim sw As New StreamWriter(FullMNU)
            sw.Write(Mnu)
            sw.Close()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds FileList and lstProject from txtDir. It lists .mnu, .fnt, .jpg and .bmp files from
    ''' that folder, then .bdm files from the Maps folder that ChangeDir derives from it; each group
    ''' is sorted by name ignoring case. Rows show the name padded to 12, the length right-aligned
    ''' in 7, DD/MM/YYYY and hh:mm:ss. Clearing the list drops any selection.
    ''' </summary>
    Public Sub UpdateLists()
        Dim FileInfo As System.IO.FileInfo
        Dim Files() As String
        Dim fNam As String
        Dim i As Integer
        Dim ii As Integer
        Dim fName As String
        Dim Index As Integer

        MNUDir = txtDir.Text

        lstProject.Items.Clear()

        If (MNUDir <> Nothing) And (MNUDir <> "") Then
            ' Separators are normalised to backslashes so that the name extraction with InStrRev
            ' on "\" works whichever separator the platform returns.
            Files = Array.ConvertAll(System.IO.Directory.GetFiles(MNUDir), Function(f) f.Replace("/", "\"))
            Dim Scamb As Boolean
            ' Case-insensitive bubble sort that repeats passes until one makes no swap.
            Do
                Scamb = False
                For i = 0 To UBound(Files) - 1
                    If UCase(Files(i)) > UCase(Files(i + 1)) Then
                        fNam = Files(i)
                        Files(i) = Files(i + 1)
                        Files(i + 1) = fNam
                        Scamb = True
                    End If
                Next
            Loop Until Scamb = False
            Index = 0
            ' Sized for every file in the folder; files filtered out leave unused slots at the
            ' end, since Index advances only when a row is added.
            ReDim FileList(Files.Length - 1)
            For i = 0 To Files.Length - 1
                If LCase(RightStr(Files(i), 4)) = ".mnu" Or LCase(RightStr(Files(i), 4)) = ".fnt" Or LCase(RightStr(Files(i), 4)) = ".jpg" Or LCase(RightStr(Files(i), 4)) = ".bmp" Then
                    fNam = RightStr(Files(i), Len(Files(i)) - InStrRev(Files(i), "\"))
                    FileInfo = My.Computer.FileSystem.GetFileInfo(Files(i))
                    ' Unless chkSysFile is ticked, names starting with "sys" other than the six
                    ' user menus, and names starting with "tu480", are left out of both FileList
                    ' and the list box.
                    If Not chkSysFile.Checked Then
                        If LeftStr(fNam, 3) = "sys" Then
                            If LCase(fNam) <> "sysmap.mnu" And LCase(fNam) <> "syszones.mnu" And LCase(fNam) <> "syssched.mnu" And LCase(fNam) <> "sysitems.mnu" And LCase(fNam) <> "syspass.mnu" And LCase(fNam) <> "sysevent.mnu" Then
                                Continue For
                            End If
                        End If
                        If LeftStr(fNam, 5) = "tu480" Then Continue For
                    End If
                    FileList(Index).fName = fNam
                    FileList(Index).fLen = FileInfo.Length
                    FileList(Index).Year = FileInfo.LastWriteTime.Year
                    FileList(Index).Month = FileInfo.LastWriteTime.Month
                    FileList(Index).Day = FileInfo.LastWriteTime.Day
                    FileList(Index).Hour = FileInfo.LastWriteTime.Hour
                    FileList(Index).Minute = FileInfo.LastWriteTime.Minute
                    FileList(Index).Second = FileInfo.LastWriteTime.Second

                    fName = LeftStr(FileList(Index).fName & "            ", 12) & _
                            " - " & RightStr("       " & CStr(FileList(Index).fLen), 7) & _
                            " - " & RightStr("00" & CStr(FileList(Index).Day), 2) & "/" & RightStr("00" & CStr(FileList(Index).Month), 2) & "/" & CStr(FileList(Index).Year) & _
                            " - " & RightStr("00" & CStr(FileList(Index).Hour), 2) & ":" & RightStr("00" & CStr(FileList(Index).Minute), 2) & ":" & RightStr("00" & CStr(FileList(Index).Second), 2)
                    lstProject.Items.Add(fName)
                    Index += 1
                End If
            Next
            If My.Computer.FileSystem.DirectoryExists(MNUDir) Then
                Try
                    ' If the Maps folder cannot be listed, the method returns with only the first
                    ' group shown.
                    Files = Array.ConvertAll(System.IO.Directory.GetFiles(ChangeDir(MNUDir, "\DFTouch2", "\Maps")), Function(f) f.Replace("/", "\"))
                Catch
                    Return
                End Try
            End If

            Do
                Scamb = False
                For i = 0 To UBound(Files) - 1
                    If UCase(Files(i)) > UCase(Files(i + 1)) Then
                        fNam = Files(i)
                        Files(i) = Files(i + 1)
                        Files(i + 1) = fNam
                        Scamb = True
                    End If
                Next
            Loop Until Scamb = False

            ' FileList grows by the Maps file count, and Index keeps counting so the .bdm rows
            ' follow the first group in both FileList and lstProject.
            ReDim Preserve FileList(UBound(FileList) + Files.Length)
            For i = 0 To Files.Length - 1
                If LCase(RightStr(Files(i), 4)) = ".bdm" Then
                    fNam = RightStr(Files(i), Len(Files(i)) - InStrRev(Files(i), "\"))
                    FileInfo = My.Computer.FileSystem.GetFileInfo(Files(i))

                    FileList(Index).fName = fNam
                    FileList(Index).fLen = FileInfo.Length
                    FileList(Index).Year = FileInfo.LastWriteTime.Year
                    FileList(Index).Month = FileInfo.LastWriteTime.Month
                    FileList(Index).Day = FileInfo.LastWriteTime.Day
                    FileList(Index).Hour = FileInfo.LastWriteTime.Hour
                    FileList(Index).Minute = FileInfo.LastWriteTime.Minute
                    FileList(Index).Second = FileInfo.LastWriteTime.Second

                    fName = LeftStr(FileList(Index).fName & "            ", 12) & _
                            " - " & RightStr("       " & CStr(FileList(Index).fLen), 7) & _
                            " - " & RightStr("00" & CStr(FileList(Index).Day), 2) & "/" & RightStr("00" & CStr(FileList(Index).Month), 2) & "/" & CStr(FileList(Index).Year) & _
                            " - " & RightStr("00" & CStr(FileList(Index).Hour), 2) & ":" & RightStr("00" & CStr(FileList(Index).Minute), 2) & ":" & RightStr("00" & CStr(FileList(Index).Second), 2)
                    lstProject.Items.Add(fName)
                    Index += 1
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Locks every action and the list while a long operation pumps events, so a click cannot start
    ''' a second exchange over the shared buffers and flags. btnCancel is not in this list, so
    ''' UserAbort can still be set.
    ''' </summary>
    Private Sub DisableButtons()
        btnBrowse.Enabled = False
        btnCOM.Enabled = False
        btnProgram.Enabled = False
        btnUpload.Enabled = False
        btnFirmware.Enabled = False
        btnCalibrate.Enabled = False
        btnDebug.Enabled = False
        btnStandBy.Enabled = False
        btnRead.Enabled = False
        btnCheck.Enabled = False
        btnDelete.Enabled = False
        btnWrite.Enabled = False
        btnResetSystem.Enabled = False
        btnResetNAND.Enabled = False
        btnResetNANDMNU.Enabled = False
        btnResetNANDLIB.Enabled = False
        btnResetE2.Enabled = False
        chkSysFile.Enabled = False
        btnCopy.Enabled = False
        btnDeleteSD.Enabled = False
        btnClose.Enabled = False
        lstProject.Enabled = False
    End Sub
    Private Sub EnableButtons()
        btnBrowse.Enabled = True
        btnCOM.Enabled = True
        btnProgram.Enabled = True
        btnUpload.Enabled = True
        btnFirmware.Enabled = True
        btnCalibrate.Enabled = True
        btnDebug.Enabled = True
        btnStandBy.Enabled = True
        btnRead.Enabled = True
        btnCheck.Enabled = True
        btnDelete.Enabled = True
        btnWrite.Enabled = True
        btnResetSystem.Enabled = True
        btnResetNAND.Enabled = True
        btnResetNANDMNU.Enabled = True
        btnResetNANDLIB.Enabled = True
        btnResetE2.Enabled = True
        chkSysFile.Enabled = True
        btnCopy.Enabled = True
        btnDeleteSD.Enabled = True
        btnClose.Enabled = True
        lstProject.Enabled = True
    End Sub

    ''' <summary>
    ''' Requests the next block of the SD file opened earlier: 4096 bytes, or fewer if fewer remain,
    ''' which the device sends back over USB. RxLen is not reset, so the block lands after the bytes
    ''' already received. Waits until tmrRx_Tick or tmrTimeout_Tick clears GetSDFile, or until
    ''' UserAbort.
    ''' </summary>
    Private Sub GetFileBlock(ByVal fName As String, ByVal fLen As Integer)
        Dim Cmd As String
        Dim i As Integer
        ' Example: with 10000 bytes to read, successive calls get fLen 10000, 5904 and 1808 and
        ' set SDFileLen to 4096, 8192 and 10000.
        If fLen >= 4096 Then
            Cmd = "FILE(""READ"",SDResult,SDObj,," & Format(4096, "") & ",SDBuffer);" & vbCr
            SDFileLen = RxLen + 4096
        Else
            Cmd = "FILE(""READ"",SDResult,SDObj,," & Format(fLen, "") & ",SDBuffer);" & vbCr
            SDFileLen = RxLen + fLen
        End If

        Cmd &= "LOAD(USB,SDBuffer);" & vbCr

        ReDim TxBuffer(Len(Cmd))
        For i = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        GetSDFile = True

        TxBuffer(Len(Cmd)) = 13
        DataReady = False
        WaitForAnswer = True
        ClearRX()
        tmrTimeout.Enabled = True
        TX(Nothing, False)
        Do While GetSDFile
            If UserAbort Then Exit Do
            Application.DoEvents()
        Loop
    End Sub
    Public Function GetVersion(Optional ByVal PICVer As Boolean = False, Optional ByVal TFTVer As Boolean = False) As String
        Dim Cmd As String
        Dim Version As String
        Dim i As Integer
        Dim ii As Integer

        ' btnRead_Click only sends; this loop waits until tmrRx_Tick parses the listing or
        ' tmrTimeout_Tick gives up, so NANDList is current for the check below.
        btnRead_Click(Nothing, Nothing)
        Do While WaitForAnswer
            Application.DoEvents()
        Loop

        Cmd = "LOAD(USB,VERS_IAPP);" & vbCr
        ' SWVERSION is asked for only when sysvars.mnu is in the listing and TFTVer is False;
        ' otherwise VERS_IAPP is used.
        If Not TFTVer Then
            If lstNAND.Items.Count > 0 Then
                For i = 0 To UBound(NANDList) - 1
                    If NANDList(i).fName = "sysvars.mnu" Then
                        Cmd = "LOAD(USB,SWVERSION);" & vbCr
                        Exit For
                    End If
                Next
            End If
        End If

        If CheckCOM() = False Then Return ""
        ReDim TxBuffer(Len(Cmd))
        For ii = 0 To Len(Cmd) - 1
            TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
        Next ii
        TxBuffer(Len(Cmd)) = 13
        DataReady = False
        WaitForAnswer = True
        ClearRX()
        RxLen = 0
        GetVer = True
        tmrTimeout.Enabled = True
        TX(Nothing, True)
        Do While GetVer
            Application.DoEvents()
        Loop
        If LeftStr(sBuffer, 1) = "v" Then
            ' The first and last characters are dropped. Example: "v1.2" followed by one trailing
            ' character (5 characters) gives Mid from 2 for 3, so "Ver. 1.2".
            Version = "Ver. " & Mid(sBuffer, 2, Len(sBuffer) - 2)
            If PICVer Then
                Cmd = "LOAD(USB,FwVersion);" & vbCr
                ReDim TxBuffer(Len(Cmd))
                For ii = 0 To Len(Cmd) - 1
                    TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
                Next ii
                TxBuffer(Len(Cmd)) = 13
                DataReady = False
                WaitForAnswer = True
                ClearRX()
                RxLen = 0
                GetVer = True
                tmrTimeout.Enabled = True
                TX(Nothing, True)
                Do While GetVer
                    Application.DoEvents()
                Loop
                ' Hex converts the reply as a number. Example: a reply of "28434" is &H6F12, so it
                ' starts with "6F" and " - 1.2" is appended; any other result appends " - 0.0".
                If LeftStr(Hex(sBuffer), 2) = "6F" Then
                    Version &= " - " & Mid(Hex(sBuffer), 3, 1) & "." & Mid(Hex(sBuffer), 4, 1)
                Else : Version &= " - 0.0"
                End If
            End If
        ElseIf sBuffer <> LMsg(140) Then
            Version = sBuffer
        Else : Version = "- - -"
        End If
        Return Version
    End Function

    ''' <summary>
    ''' Refreshes the project list only when nothing is selected, so returning to the form keeps a
    ''' selection made earlier.
    ''' </summary>
    Private Sub frmProgram_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If lstProject.SelectedIndices.Count = 0 Then
            UpdateLists()
        End If
    End Sub
    Private Sub frmProgram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)


        ' Testing mode widens the form and shows the low-level device buttons that are otherwise
        ' hidden.
        If Testing Then
            Me.Width = 620
            btnCOM.Visible = True
            btnDebug.Visible = True
            btnStandBy.Visible = True
            btnRead.Visible = True
            btnCheck.Visible = True
            btnDelete.Visible = True
            btnWrite.Visible = True
            btnResetSystem.Visible = True
            btnResetNAND.Visible = True
            btnResetNANDMNU.Visible = True
            btnResetNANDLIB.Visible = True
            btnResetE2.Visible = True
            chkSysFile.Visible = True
        Else : Me.Width = 520
        End If

        ' Centred over mdiGraphics, then clamped so the form never starts above or left of 0.
        Me.Top = mdiGraphics.Top + (mdiGraphics.Height - Me.Height) \ 2
        Me.Left = mdiGraphics.Left + (mdiGraphics.Width - Me.Width) \ 2
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0

        UpdateCOM()
    End Sub
    Private Sub frmDFTouchProgram_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled and the form hidden, so this instance keeps its lists and flags;
        ' the port is closed and CheckCOM reopens it on next use.
        e.Cancel = True
        ClosePort()
        Me.Hide()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Starts at the last project folder, or when none is set at the folder ChangeDir derives
        ' from UserMAPDir.
        If MNUDir = "" Then
            dlgBrowse.SelectedPath = ChangeDir(UserMAPDir, "\Maps", "\DFTouch2")
        Else : dlgBrowse.SelectedPath = MNUDir
        End If
        If dlgBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir.Text = dlgBrowse.SelectedPath.Replace("/", "\") ' Mono's dialog gives "/"
            UpdateLists()
        End If
    End Sub
    Private Sub btnCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOM.Click
        ' Reopens the selected port and refreshes the version label.
        OpenPort()
    End Sub
    ''' <summary>
    ''' Full programming run: check the folder, port and referenced images, then repeat read
    ''' listing, Check, write. Standby is sent only before the first write, and the panel is reset
    ''' only if a write happened. A missing listing, an unanswered write or Cancel shows LMsg(122)
    ''' and stops without a reset.
    ''' </summary>
    Public Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        Dim FirstRun As Boolean = True

        ' Reset here so only a Cancel pressed during this run stops it.
        UserAbort = False
        If txtDir.Text = "" Then Return
        UpdateLists()
        If lstProject.Items.Count = 0 Then Return
        ' These checks run before the buttons are disabled, so an early return leaves the form
        ' usable.
        If Not CheckCOM() Then Return
        If Not CheckUserLIB() Then Return
        If Not CheckUserINC() Then Return
        DisableButtons()
        Do
            btnRead_Click(Nothing, Nothing)
            Do While WaitForAnswer
                Application.DoEvents()
            Loop

            ' On the first pass CheckNewFile is True, so Check starts with every file marked.
            ' After a write pass it is False, Check selects nothing, and the loop leaves through
            ' the test below.
            btnCheck_Click(Nothing, Nothing)

            ' With UserAbort set and nothing selected, the run instead ends in the failure branch
            ' below.
            If lstProject.SelectedIndices.Count = 0 And Not UserAbort Then Exit Do
            ' DataReady is False when the listing timed out, and a failed write sets UserAbort.
            If DataReady And Not UserAbort Then
                If FirstRun Then
                    btnStandBy_Click(Nothing, Nothing)
                    FirstRun = False
                End If
                btnWrite_Click(Nothing, Nothing)
                CheckNewFile = False
            Else
                lblStatus.Text = LMsg(122)
                CheckNewFile = True
                EnableButtons()
                Return
            End If
        Loop
        ' A reset is sent only when at least one write pass ran.
        If Not FirstRun Then btnResetSystem_Click(Nothing, Nothing)
        lblStatus.Text = LMsg(121)
        EnableButtons()
        CheckNewFile = True
    End Sub
    ''' <summary>
    ''' Copies device files back into txtDir. It makes sure Maps, Maps\img and DFTouch2 exist,
    ''' empties the SD card and copies the NAND files onto it. It then reads each file back from SD
    ''' in blocks into RxBuffer and writes it to Maps for .bdm or DFTouch2 otherwise, with images
    ''' also going to Maps\img.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim Cmd As String
        Dim Dir As String
        Dim fHnd As Integer
        Dim i As Integer

        If CheckCOM() = False Then Return

        If txtDir.Text = "" Then
            MsgBox(LMsg(146), MsgBoxStyle.Information, "BDGraph")
            Return
        End If
        UserAnswer = MsgBox(LMsg(147) & txtDir.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "BDGraph")
        If UserAnswer = MsgBoxResult.No Then Return

        DisableButtons()
        Dir = txtDir.Text & "\Maps"
        If Not My.Computer.FileSystem.DirectoryExists(Dir) Then My.Computer.FileSystem.CreateDirectory(Dir)
        Dir = txtDir.Text & "\Maps\img"
        If Not My.Computer.FileSystem.DirectoryExists(Dir) Then My.Computer.FileSystem.CreateDirectory(Dir)
        Dir = txtDir.Text & "\DFTouch2"
        If Not My.Computer.FileSystem.DirectoryExists(Dir) Then My.Computer.FileSystem.CreateDirectory(Dir)
        UserAbort = False
        ' Order matters: the SD card is emptied before the copy, and btnCopy_Click also refreshes
        ' NANDList, which the loop below walks.
        btnDeleteSD_Click(Nothing, Nothing)
        btnCopy_Click(Nothing, Nothing)

        ' Ignore means no overwrite choice has been made yet. A later Yes overwrites every
        ' existing file, No skips every existing file without asking again, and Cancel stops the
        ' loop.
        UserAnswer = MsgBoxResult.Ignore
        sBuffer = ""

        If Not (NANDList Is Nothing) Then
            For i = 0 To UBound(NANDList) - 1
                If UserAbort Then Exit For
                If Not chkSysFile.Checked Then
                    If IsSystemFile(NANDList(i).fName) Then Continue For
                End If
                lblStatus.Text = LMsg(117) & " ( " & NANDList(i).fName & " )"

                ' Opens on the SD card the copy that btnCopy_Click made under the same name.
                Cmd = "FILE(""OPEN"",SDResult,SDObj,""SDHC/" & NANDList(i).fName & """);" & vbCr
                ReDim TxBuffer(Len(Cmd))
                For ii As Integer = 0 To Len(Cmd) - 1
                    TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
                Next ii
                TxBuffer(Len(Cmd)) = 13
                ClearRX()
                TX(Nothing, False)
                WaitFor(100)
                ' RxLen restarts for each file, so RxBuffer holds exactly this file from index 0.
                RxLen = 0
                Do
                    ' Asks for what remains of the listed length. The loop ends when RxLen reaches
                    ' that length, on Cancel, or on a timeout, which leaves LMsg(140) in sBuffer.
                    GetFileBlock(NANDList(i).fName, NANDList(i).fLen - RxLen)
                    If UserAbort Then Exit Do
                    If sBuffer = LMsg(140) Then
                        lblStatus.Text = LMsg(140)
                        Exit Do
                    End If
                    pbSend.Value = (100 * RxLen) / NANDList(i).fLen
                    pbSend.Refresh()
                Loop Until RxLen >= NANDList(i).fLen

                Cmd = "FILE(""CLOSE"",SDResult,SDObj);" & vbCr
                ReDim TxBuffer(Len(Cmd))
                For ii As Integer = 0 To Len(Cmd) - 1
                    TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
                Next ii
                TxBuffer(Len(Cmd)) = 13
                ClearRX()
                TX(Nothing, False)
                WaitFor(100)

                If UserAbort Then Exit For

                If InStr(NANDList(i).fName, ".bdm") Then
                    Dir = txtDir.Text & "\Maps\" & NANDList(i).fName
                    ' Names that resolve outside the target folder are skipped.
                    If Not IsInsideFolder(txtDir.Text & "\Maps", Dir) Then Continue For
                Else
                    Dir = txtDir.Text & "\DFTouch2\" & NANDList(i).fName
                    If Not IsInsideFolder(txtDir.Text & "\DFTouch2", Dir) Then Continue For
                End If
                If FileIO.FileSystem.FileExists(Dir) Then
                    If UserAnswer <> MsgBoxResult.Yes Then
                        If UserAnswer = MsgBoxResult.No Then Continue For
                        ' MsgBoxStyle OkCancel (1) and AbortRetryIgnore (2) add up to the
                        ' Yes/No/Cancel button set, which is why the answers tested are Yes, No
                        ' and Cancel.
                        UserAnswer = MsgBox(LMsg(148), MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.AbortRetryIgnore, "BDGraph")
                        If UserAnswer = MsgBoxResult.No Then Continue For
                    End If
                    If UserAnswer = MsgBoxResult.Cancel Then Exit For
                End If

                fHnd = FreeFile()
                System.IO.File.Delete(Dir)
                FileOpen(fHnd, Dir, OpenMode.Binary, OpenAccess.Write)
                For ii As Integer = 0 To NANDList(i).fLen - 1
                    ' The write stops at RxBuffer's last index; spCom_DataReceived sized the array
                    ' to the bytes that arrived plus one slot.
                    If ii > UBound(RxBuffer) Then Exit For
                    FilePut(fHnd, RxBuffer(ii))
                Next
                FileClose(fHnd)
                ' Creation and write times are set to the device's listing time, so a later
                ' btnCheck_Click sees matching times for these files.
                System.IO.File.SetCreationTime(Dir, New Date(NANDList(i).Year, NANDList(i).Month, NANDList(i).Day, NANDList(i).Hour, NANDList(i).Minute, NANDList(i).Second))
                System.IO.File.SetLastWriteTime(Dir, New Date(NANDList(i).Year, NANDList(i).Month, NANDList(i).Day, NANDList(i).Hour, NANDList(i).Minute, NANDList(i).Second))
                ' Images are written a second time into Maps\img, with the same name check and
                ' timestamps.
                If InStr(NANDList(i).fName, ".bmp") Or InStr(NANDList(i).fName, ".jpg") Then
                    Dir = txtDir.Text & "\Maps\img\" & NANDList(i).fName
                    If Not IsInsideFolder(txtDir.Text & "\Maps\img", Dir) Then Continue For
                    fHnd = FreeFile()
                    System.IO.File.Delete(Dir)
                    FileOpen(fHnd, Dir, OpenMode.Binary, OpenAccess.Write)
                    For ii As Integer = 0 To NANDList(i).fLen - 1
                        If ii > UBound(RxBuffer) Then Exit For
                        FilePut(fHnd, RxBuffer(ii))
                    Next
                    FileClose(fHnd)
                    System.IO.File.SetCreationTime(Dir, New Date(NANDList(i).Year, NANDList(i).Month, NANDList(i).Day, NANDList(i).Hour, NANDList(i).Minute, NANDList(i).Second))
                    System.IO.File.SetLastWriteTime(Dir, New Date(NANDList(i).Year, NANDList(i).Month, NANDList(i).Day, NANDList(i).Hour, NANDList(i).Minute, NANDList(i).Second))
                End If
            Next
        End If
        ' The SD card is emptied again unless the last exchange timed out.
        If sBuffer <> LMsg(140) Then btnDeleteSD_Click(Nothing, Nothing)
        MNUDir = txtDir.Text & "\DFTouch2"
        UpdateLists()
        EnableButtons()
    End Sub
    ''' <summary>
    ''' Sends the AS1 line. If the last listing holds sysprog.mnu, it also runs Showsysprog and
    ''' loads LCDBright into system.bled. It then zeroes timers 0, 1, 2 and 9 and waits 2 s. There
    ''' is no CheckCOM here; TX sends nothing when the port is closed.
    ''' </summary>
    Public Sub btnStandBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStandBy.Click
        Dim Cmd As String
        Dim i As Integer

        Cmd = "LOAD(AS1,""\\00\\7E\\05\\00\\0A\\03\\01\\00\\FF\\6E"");" & vbCr
        lblStatus.Text = LMsg(116)
        If lstNAND.Items.Count > 0 Then
            For i = 0 To UBound(NANDList) - 1
                If NANDList(i).fName = "sysprog.mnu" Then
                    Cmd &= "RUN(Showsysprog);" & vbCr
                    Cmd &= "LOAD(system.bled,LCDBright);" & vbCr
                    Exit For
                End If
            Next
        End If
        Cmd &= "LOAD(TIMER0,0);" & vbCr
        Cmd &= "LOAD(TIMER1,0);" & vbCr
        Cmd &= "LOAD(TIMER2,0);" & vbCr
        Cmd &= "LOAD(TIMER9,0);" & vbCr

        ReDim TxBuffer(Len(Cmd))
        For i = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TxBuffer(Len(Cmd)) = 13
        TX(Nothing, True)
        WaitFor(2000)
        lblStatus.Text = ""
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If CheckCOM() = False Then Return
        UserAbort = False
        ' SelectedIndices(0) is always the next row to handle, because each pass deselects it; a
        ' file is deleted only if the last listing contains it, and Cancel ends the loop.
        While lstProject.SelectedIndices.Count > 0
            If UserAbort Then Exit While
            Try
                For i As Integer = 0 To UBound(NANDList) - 1
                    If NANDList(i).fName = FileList(lstProject.SelectedIndices(0)).fName Then
                        DeleteFile(FileList(lstProject.SelectedIndices(0)).fName)
                    End If
                Next
                lstProject.SetSelected(lstProject.SelectedIndices(0), False)
            Catch
            End Try
            ' 500 ms between files; no reply is read.
            WaitFor(500)
        End While
    End Sub
    ''' <summary>
    ''' For each selected row in order, deletes the device's existing copy, sends the file with
    ''' GetAck set, and deselects the row.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim CurFName As Long
        Dim i As Integer

        If Not CheckCOM() Then Return
        UserAbort = False
        Do While lstProject.SelectedIndices.Count > 0
            If UserAbort Then Exit Do
            Try
                If Not (NANDList Is Nothing) Then
                    For i = 0 To UBound(NANDList) - 1
                        If NANDList(i).fName = FileList(lstProject.SelectedIndices(0)).fName Then
                            DeleteFile(FileList(lstProject.SelectedIndices(0)).fName)
                        End If
                    Next
                End If

                DataReady = False
                WaitForAnswer = True
                ClearRX()
                RxLen = 0
                ' While GetAck is set, spCom_DataReceived treats any reply as ready, and
                ' tmrRx_Tick clears GetAck when it processes it.
                GetAck = True
                CurFName = SendFile(FileList(lstProject.SelectedIndices(0)).fName)
                lstProject.SetSelected(lstProject.SelectedIndices(0), False)
            Catch
            End Try
            WaitFor(500)
            ' GetAck still True 500 ms after a file was sent means no reply was processed. The
            ' loop then stops with LMsg(122) and sets UserAbort, which btnProgram_Click reads.
            If (CurFName <> 0) And GetAck Then
                GetAck = False
                WaitForAnswer = False
                lblStatus.Text = LMsg(122)
                UserAbort = True
                Exit Do
            End If
        Loop
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        UserAbort = True
    End Sub
    ''' <summary>
    ''' Sends LOAD(EXT,NAND) with no Get flag set, so spCom_DataReceived judges completion by the
    ''' reply's bytes and tmrRx_Tick parses it into NANDList and lstNAND. Returns at once; callers
    ''' wait on WaitForAnswer.
    ''' </summary>
    Public Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Cmd As String = ""
        Dim i As Integer

        Cmd &= "LOAD(EXT,NAND);" & vbCr
        If CheckCOM() = False Then Return
        lblStatus.Text = LMsg(117)
        ReDim TxBuffer(Len(Cmd))
        For i = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TxBuffer(Len(Cmd)) = 13
        NAND = ""
        DataReady = False
        WaitForAnswer = True
        ClearRX()
        RxLen = 0
        lstNAND.Items.Clear()
        ' A single empty element reads as no files under the UBound - 1 loop convention until the
        ' reply is parsed.
        ReDim NANDList(0)
        tmrTimeout.Enabled = True
        TX(Nothing, True)
        lblStatus.Text = ""
    End Sub
    ''' <summary>
    ''' Selects in lstProject the files to write by comparing each one with the entry of the same
    ''' name in NANDList. Each row starts marked when CheckNewFile or SkipCheckNewFile is set and
    ''' unmarked otherwise. .ppf files are never selected, and matching or one-second-older device
    ''' times unmark a row. A strictly older device copy prompts for rows still marked. A newer
    ''' device copy, or none, keeps the starting mark.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        ' One element more than there are rows; index i stands for row i and FileList(i).
        Dim IsNewFile(lstProject.Items.Count) As Boolean
        Dim CurTime As Long
        Dim NewTime As Long
        Dim i As Integer
        Dim ii As Integer
        Dim ix As Integer

        lblStatus.Text = LMsg(118)
        ' The list is rebuilt first so FileList indexes match the rows marked below.
        UpdateLists()
        ReDim Preserve IsNewFile(lstProject.Items.Count)
        If CheckNewFile Or SkipCheckNewFile Then
            For ii = 0 To lstProject.Items.Count - 1
                IsNewFile(ii) = True
            Next
        End If
        ' SkipCheckNewFile bypasses every comparison, so all rows stay marked.
        If Not SkipCheckNewFile Then
            If Not (FileList Is Nothing) Then
                If Not (NANDList Is Nothing) Then
                    For Index As Integer = 0 To lstProject.Items.Count - 1
                        If CheckNewFile Then IsNewFile(Index) = True
                        If InStr(LCase(FileList(Index).fName), ".ppf") Then
                            IsNewFile(Index) = False
                        Else
                            For i = 0 To UBound(NANDList) - 1
                                If FileList(Index).fName = NANDList(i).fName Then
                                    ' 372 is 12 × 31: every month counts as 31 days and the
                                    ' century is dropped, so the result orders times but is not an
                                    ' exact second count. Example: 23:59:59 on day 31 and 00:00:00
                                    ' on day 1 of the next month come out exactly one apart.
                                    CurTime = 86400 * (372 * CDbl(FileList(Index).Year Mod 100) + 31 * CDbl(FileList(Index).Month - 1) + CDbl(FileList(Index).Day)) + (3600 * CDbl(FileList(Index).Hour) + 60 * CDbl(FileList(Index).Minute) + CDbl(FileList(Index).Second))
                                    NewTime = 86400 * (372 * CDbl(NANDList(i).Year Mod 100) + 31 * CDbl(NANDList(i).Month - 1) + CDbl(NANDList(i).Day)) + (3600 * CDbl(NANDList(i).Hour) + 60 * CDbl(NANDList(i).Minute) + CDbl(NANDList(i).Second))
                                    ' A device time equal to or one second behind the local time
                                    ' counts as unchanged.
                                    If NewTime = (CurTime - 1) Or NewTime = CurTime Then
                                        IsNewFile(Index) = False
                                    ElseIf NewTime <= CurTime Then
                                        If IsNewFile(Index) Then
                                            ' Same button arithmetic as in btnUpload_Click, giving
                                            ' Yes/No/Cancel: No unmarks this file, Cancel unmarks
                                            ' every file and skips the rest, and Yes keeps the
                                            ' mark.
                                            UserAnswer = MsgBox(FileList(Index).fName & vbCrLf & LMsg(134), MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "BDGraph")
                                            If UserAnswer = MsgBoxResult.No Then
                                                IsNewFile(Index) = False
                                            ElseIf UserAnswer = MsgBoxResult.Cancel Then
                                                For ix = 0 To lstProject.Items.Count - 1
                                                    IsNewFile(ix) = False
                                                Next
                                                GoTo EndSub
                                            End If
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        End If

EndSub:
        ' Applying the marks replaces any selection made by hand.
        For i = 0 To lstProject.Items.Count - 1
            lstProject.SetSelected(i, IsNewFile(i))
        Next
        lstProject.Refresh()


        lblStatus.Text = ""
        ' The skip applies to one Check only.
        SkipCheckNewFile = False
    End Sub

    ''' <summary>
    ''' Sends the AS1 line, stops timers 0, 1 and 9, and has the device wait 2 s and then reset. The
    ''' buffer is sized exactly to Cmd because Cmd already ends in vbCrLf. The port is then closed
    ''' and reopened 1 s later through OpenPort, which queries the version again.
    ''' </summary>
    Public Sub btnResetSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSystem.Click
        Dim Cmd As String
        Dim i As Integer
        Cmd = "LOAD(AS1,""\\00\\7E\\05\\00\\0A\\03\\01\\00\\FF\\6E"");" & vbCr

        If CheckCOM() = False Then Return
        lblStatus.Text = LMsg(120)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Cmd += "LOAD(TIMER0,0);" & vbCr
        Cmd += "LOAD(TIMER1,0);" & vbCr
        Cmd += "LOAD(TIMER9,0);" & vbCr
        Cmd += "WAIT(2000);" & vbCrLf
        Cmd += "RESET(SYSTEM);" & vbCrLf
        ReDim TxBuffer(Len(Cmd) - 1)
        For i = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TX(Nothing, True)
        ClosePort()
        WaitFor(1000)
        OpenPort()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        lblStatus.Text = ""
    End Sub
    Private Sub btnResetNAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetNAND.Click
        ' Erases the device's NAND and waits 3 s; no reply is read.
        Dim Cmd As String = "RESET(NAND);" & vbCrLf
        If CheckCOM() = False Then Return
        lblStatus.Text = "Resetting Memory..."
        Me.Cursor = Cursors.WaitCursor
        ReDim TxBuffer(Len(Cmd) - 1)
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TX(Nothing, True)
        WaitFor(3000)

        Me.Cursor = Cursors.Default
        lblStatus.Text = ""
    End Sub
    Private Sub btnResetNANDLIB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetNANDLIB.Click
        Dim Cmd As String
        ' Erases the user area written through NANDLIB by SendFile; waits 3 s without reading a
        ' reply.
        Cmd = "RESET(NANDLIB);" & vbCrLf
        If CheckCOM() = False Then Return
        lblStatus.Text = "Resetting User Memory..."
        Me.Cursor = Cursors.WaitCursor
        ReDim TxBuffer(Len(Cmd) - 1)
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TX(Nothing, True)
        WaitFor(3000)

        Me.Cursor = Cursors.Default
        lblStatus.Text = ""
    End Sub
    Public Sub btnResetNANDMNU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetNANDMNU.Click
        Dim Cmd As String
        ' Erases the system area written through NANDMNU by SendFile; waits 3 s without reading a
        ' reply.
        Cmd = "RESET(NANDMNU);" & vbCrLf
        If CheckCOM() = False Then Return
        lblStatus.Text = "Resetting System Memory..."
        Me.Cursor = Cursors.WaitCursor
        ReDim TxBuffer(Len(Cmd) - 1)
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TX(Nothing, True)
        WaitFor(3000)
        Me.Cursor = Cursors.Default
        lblStatus.Text = ""
    End Sub
    Private Sub btnResetE2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetE2.Click
        Dim Cmd As String
        Cmd = "RESET(EEPROM);"
        If CheckCOM() = False Then Return
        lblStatus.Text = "Resetting EEPROM..."
        ' Cmd has no line ending of its own, so the extra element carries CR.
        ReDim TxBuffer(Len(Cmd))
        For i As Integer = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TxBuffer(Len(Cmd)) = 13
        TX(Nothing, True)
        WaitFor(500)
        lblStatus.Text = ""
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The port is closed and the form hidden, not disposed, as in FormClosing.
        ClosePort()
        Me.Hide()
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("ProgrammazioneDFTouch2.html")
    End Sub

    Private Sub btnSDCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebug.Click
        frmDFTouchDebug.Show()
        frmDFTouchDebug.BringToFront()
    End Sub
    ''' <summary>
    ''' Refreshes the listing, then copies each listed NAND file to the same name on the SD card;
    ''' system files are copied only when chkSysFile is ticked. Nothing is copied when the listing
    ''' timed out or Cancel was pressed.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim Cmd As String
        Dim i As Integer
        Dim ii As Integer

        If Not CheckCOM() Then Return
        UserAbort = False
        btnRead_Click(Nothing, Nothing)

        Do While WaitForAnswer
            Application.DoEvents()
        Loop

        If DataReady And Not UserAbort Then
            If Not (NANDList Is Nothing) Then
                For i = 0 To UBound(NANDList) - 1
                    If UserAbort Then Exit For
                    If Not chkSysFile.Checked Then
                        If IsSystemFile(NANDList(i).fName) Then Continue For
                    End If
                    Cmd = "FILE(""COPY"",SDResult,""SDHC/" & NANDList(i).fName & """,""NAND/" & NANDList(i).fName & """);"
                    lblStatus.Text = LMsg(137) & " ( " & NANDList(i).fName & " )"
                    lblStatus.Refresh()
                    ' Progress is the index over UBound, so it runs up to just below 100 until the
                    ' final assignment.
                    pbSend.Value = (100 * i) / UBound(NANDList)
                    ReDim TxBuffer(Len(Cmd))
                    For ii = 0 To Len(Cmd) - 1
                        TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
                    Next
                    TxBuffer(Len(Cmd)) = 13
                    TX(Nothing, False)
                    ' Waits 1000 ms plus 1 ms per 100 bytes: a 50000-byte file waits 1500 ms. No
                    ' reply is read.
                    WaitFor(1000 + (NANDList(i).fLen \ 100))
                Next
            End If
            pbSend.Value = 100
        End If
        lblStatus.Text = ""
    End Sub
    ''' <summary>
    ''' Asks for the SD card's directory with GetDir set, waits for tmrRx_Tick to fill Files, and
    ''' then deletes each entry that is not empty and contains no "/", 50 ms apart and without
    ''' reading replies.
    ''' </summary>
    Private Sub btnDeleteSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSD.Click
        Dim Cmd As String
        Dim i As Integer
        Dim ii As Integer

        If Not CheckCOM() Then Return
        UserAbort = False

        Cmd = "CALC(SDBuffer,""SDHC/"",""*/"",""DIR"");"
        Cmd &= "LOAD(USB,SDBuffer);" & vbCr

        ReDim TxBuffer(Len(Cmd))
        For ii = 0 To Len(Cmd) - 1
            TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
        Next ii
        TxBuffer(Len(Cmd)) = 13
        DataReady = False
        WaitForAnswer = True
        ClearRX()
        RxLen = 0
        GetDir = True
        tmrTimeout.Enabled = True
        TX(Nothing, True)
        Do While WaitForAnswer
            Application.DoEvents()
        Loop

        If Not (Files Is Nothing) Then
            For i = 0 To UBound(Files)
                If UserAbort Then Exit For
                If Not (Files(i) = "") Then
                    If InStr(Files(i), "/") = 0 Then
                        Cmd = "FILE(""DELETE"",,""SDHC/" & Files(i) & """);"
                        lblStatus.Text = LMsg(139) & " ( " & Files(i) & " )"
                        lblStatus.Refresh()
                        ' The guard avoids dividing by zero when Files has a single entry.
                        If UBound(Files) > 0 Then pbSend.Value = (100 * i) / UBound(Files)
                        ReDim TxBuffer(Len(Cmd))
                        For ii = 0 To Len(Cmd) - 1
                            TxBuffer(ii) = Asc(Mid(Cmd, ii + 1, 1))
                        Next
                        TxBuffer(Len(Cmd)) = 13
                        TX(Nothing, False)
                        WaitFor(50)
                    End If
                End If
            Next
            pbSend.Value = 100
        End If

        lblStatus.Text = ""
    End Sub

    Private Sub btnFirmware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirmware.Click
        frmDFTouchFW.ShowDialog()
    End Sub

    ''' <summary>
    ''' Zeroes TIMER9 and sends the calibrate setup line. There is no CheckCOM here, so with the
    ''' port closed TX sends nothing.
    ''' </summary>
    Private Sub btnCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibrate.Click
        Dim Cmd As String
        Dim i As Integer

        Cmd = ""
        Cmd &= "LOAD(TIMER9,0);" & vbCr
        Cmd &= "SETUP(SYSTEM) { calibrate=y; }" & vbCrLf

        ReDim TxBuffer(Len(Cmd) - 1)
        For i = 0 To Len(Cmd) - 1
            TxBuffer(i) = Asc(Mid(Cmd, i + 1, 1))
        Next
        TX(Nothing, True)
        lblStatus.Text = ""
    End Sub

    Private Sub btnLogger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogger.Click
        rtbLogger.Visible = Not rtbLogger.Visible
    End Sub

    Private Sub cmbPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPort.SelectedIndexChanged
        ' Buttons are locked while OpenPort pumps events waiting for the version replies.
        DisableButtons()
        OpenPort()
        EnableButtons()
    End Sub

    Private Sub chkSysFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSysFile.CheckedChanged
        ' Rebuilds the list so the sys and tu480 files appear or disappear.
        UpdateLists()
    End Sub

    ''' <summary>
    ''' Appends all pending bytes at RxLen and puts a 0 after them. It then decides whether the
    ''' reply is complete. While GetDir, GetFile, GetVar, GetVer or GetAck is set, any data
    ''' completes it. A GetSDFile block needs RxLen to reach SDFileLen. A listing needs more than 5
    ''' bytes and particular byte values near its end or at its start. Any error discards the
    ''' driver's pending input.
    ''' </summary>
    Private Sub spCom_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spCom.DataReceived
        Dim BytesIn As Integer
        Dim ex As Exception
        Try
            BytesIn = spCom.BytesToRead
            If BytesIn = 0 Then Exit Sub
            Do While BytesIn > 0
                ' Sizes RxBuffer to RxLen + BytesIn + 1 elements, so it grows or shrinks to the
                ' received data plus one spare slot. The ByteArrayToString(RxBuffer) calls get the
                ' whole array, so this resize bounds what they see, not RxLen. The spare slot may
                ' still hold a byte of a longer earlier reply, so it is cleared below.
                ReDim Preserve RxBuffer(RxLen + BytesIn)
                spCom.Read(RxBuffer, RxLen, BytesIn)
                RxLen += BytesIn
                BytesIn = spCom.BytesToRead
            Loop
            RxBuffer(RxLen) = 0

            If GetDir Or GetFile Or GetVar Or GetVer Or GetAck Then
                DataReady = True
                WaitForAnswer = True
            ElseIf GetSDFile Then
                If RxLen >= SDFileLen Then
                    DataReady = True
                    WaitForAnswer = True
                End If
            Else
                If RxLen > 5 Then
                    ' The listing test looks at the byte five before the end and at the first two
                    ' bytes.
                    If RxBuffer(RxLen - 5) = &H45 Then DataReady = True
                    If RxBuffer(0) = &H4E And RxBuffer(1) = &H6F Then DataReady = True
                End If
            End If
        Catch ex
            ' After an error, pending input is dropped while the bytes already stored and RxLen
            ' stay as they were.
            spCom.DiscardInBuffer()
        End Try
    End Sub
    Private Sub tmrRx_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRx.Tick
        Dim i As Integer
        Dim Cnt As Integer
        Dim lPos As Integer
        Dim fPos As Integer
        Dim fName As String
        Dim bTemp As ProjectFiles
        Dim Scamb As Boolean
        ' Acts only once a reply is ready and the port has gone quiet (BytesToRead = 0), so a
        ' reply still arriving waits for a later tick. Only the first set Get flag is handled, in
        ' the order below. Mono does not raise DataReceived, so the tick also takes in what came.
        If spCom.IsOpen AndAlso spCom.BytesToRead > 0 Then spCom_DataReceived(spCom, Nothing)
        If Not (DataReady And WaitForAnswer) Then Exit Sub
        Cnt = spCom.BytesToRead
        If Cnt > 0 Then Exit Sub

        ' WaitForAnswer is cleared first so callers' wait loops end, and tmrTimeout is stopped so
        ' it cannot overwrite the reply with LMsg(140).
        WaitForAnswer = False
        tmrTimeout.Enabled = False

        If GetDir Then
            GetDir = False
            sBuffer = ByteArrayToString(RxBuffer)
            ' The GetDir reply is a comma list whose first field is the count. Example:
            ' "2,b.mnu,a.bmp" has count 2 equal to UBound 2, so the entries shift left, the array
            ' is cut to 2 and sorted to "a.bmp", "b.mnu". If the count does not match, Files keeps
            ' the count as its first entry.
            Files = sBuffer.Split(",")
            i = Val(Files(0))
            If i = UBound(Files) Then
                For ii As Integer = 1 To i
                    Files(ii - 1) = Files(ii)
                Next
                Files(i) = ""
                Array.Resize(Files, i)
                Array.Sort(Files)
            End If
            RX()
        ElseIf GetFile Then
            GetFile = False
            sBuffer = ByteArrayToString(RxBuffer)
            RX()
        ElseIf GetSDFile Then
            GetSDFile = False
            sBuffer = ByteArrayToString(RxBuffer)
            RX()
        ElseIf GetVar Then
            GetVar = False
            sBuffer = ByteArrayToString(RxBuffer)
            RX()
        ElseIf GetVer Then
            GetVer = False
            sBuffer = ByteArrayToString(RxBuffer)
            RX()
        ElseIf GetAck Then
            GetAck = False
            sBuffer = ByteArrayToString(RxBuffer)
            RX()
        Else
            ' With no Get flag set, the reply is the NAND listing: it is logged, split on CR, and
            ' parsed into NANDList and lstNAND.
            NAND = ByteArrayToString(RxBuffer)
            sBuffer = NAND
            RX()
            Lines = NAND.Split(vbCr)
            ' One element per CR-terminated line; text after the last CR is not parsed. Lines
            ' without "File:" leave empty elements, whose empty names sort to the front.
            ReDim NANDList(UBound(Lines) - 1)
            For i = 0 To UBound(Lines) - 1
                Try
                    ' Line format: "File:" then name, length and one more field separated by
                    ' commas, then year, month, day, hour and minute each followed by ":", and the
                    ' second running to the end of the line, as in
                    ' "File:a.mnu,1200,0,Y:M:D:h:m:s". An error partway through keeps the fields
                    ' already read and moves on.
                    lPos = InStr(Lines(i), "File:")
                    If lPos Then
                        fPos = InStr(lPos, Lines(i), ",")
                        NANDList(i).fName = Mid(Lines(i), lPos + 5, fPos - lPos - 5)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ",")
                        NANDList(i).fLen = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ",")
                        NANDList(i).Dummy = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ":")
                        NANDList(i).Year = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ":")
                        NANDList(i).Month = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ":")
                        NANDList(i).Day = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ":")
                        NANDList(i).Hour = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = InStr(lPos, Lines(i), ":")
                        NANDList(i).Minute = Mid(Lines(i), lPos, fPos - lPos)
                        lPos = fPos + 1
                        fPos = Len(Lines(i)) + 1
                        NANDList(i).Second = Mid(Lines(i), lPos, fPos - lPos)

                        fName = LeftStr(NANDList(i).fName & "            ", 12) & _
                                " - " & RightStr("       " & CStr(NANDList(i).fLen), 7) & _
                                " - " & RightStr("00" & CStr(NANDList(i).Day), 2) & "/" & RightStr("00" & CStr(NANDList(i).Month), 2) & "/" & CStr(NANDList(i).Year) & _
                                " - " & RightStr("00" & CStr(NANDList(i).Hour), 2) & ":" & RightStr("00" & CStr(NANDList(i).Minute), 2) & ":" & RightStr("00" & CStr(NANDList(i).Second), 2)
                    End If
                Catch
                End Try
            Next
            ' Case-insensitive bubble sort over all elements except the last, matching the UBound
            ' - 1 convention.
            Do
                Scamb = False
                For i = 0 To (UBound(NANDList) - 2)
                    If UCase(NANDList(i).fName) > UCase(NANDList(i + 1).fName) Then
                        bTemp = NANDList(i)
                        NANDList(i) = NANDList(i + 1)
                        NANDList(i + 1) = bTemp
                        Scamb = True
                    End If
                Next

            Loop Until Scamb = False

            ' Rows are built after sorting, in the same format as lstProject, so the two lists
            ' read alike.
            For i = 0 To UBound(NANDList) - 1
                fName = LeftStr(NANDList(i).fName & "            ", 12) & _
                        " - " & RightStr("       " & CStr(NANDList(i).fLen), 7) & _
                        " - " & RightStr("00" & CStr(NANDList(i).Day), 2) & "/" & RightStr("00" & CStr(NANDList(i).Month), 2) & "/" & CStr(NANDList(i).Year) & _
                        " - " & RightStr("00" & CStr(NANDList(i).Hour), 2) & ":" & RightStr("00" & CStr(NANDList(i).Minute), 2) & ":" & RightStr("00" & CStr(NANDList(i).Second), 2)
                lstNAND.Items.Add(fName)
            Next
            lstNAND.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Ends a request that got no processed reply: tmrRx_Tick stops this timer on success. It
    ''' clears WaitForAnswer and every Get flag so all wait loops end, and leaves LMsg(140) in
    ''' sBuffer as the timeout marker; DataReady is left as it was.
    ''' </summary>
    Private Sub tmrTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimeout.Tick
        WaitForAnswer = False
        tmrTimeout.Enabled = False
        GetDir = False
        GetFile = False
        GetSDFile = False
        GetVar = False
        GetVer = False
        GetAck = False
        sBuffer = LMsg(140)
    End Sub
End Class

' Provides the firmware upload form: the user picks a .ppf file, its header is checked, and the
' file is sent to the device through the shared frmDFTouchProgram form. btnWrite_Click drives the
' flow. It checks the port, reads the firmware version and checks the extension. It then tries
' CheckPPFEngine and falls back to CheckPPFFirmware, reads the registers and waits for the reply.
' Next come stand-by and an optional NANDMNU reset, then SendFile and a system reset. SendFile and
' the header checks both read the path from txtDir.Text. frmDFTouchProgram.TxBuffer is the shared
' buffer that each TX call transmits.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class frmDFTouchFW

    ''' <summary>
    ''' fName is only the bare name used in the LOAD command and status text; the bytes come from
    ''' the full path in txtDir.Text.
    ''' </summary>
    Private Sub SendFile(ByVal fName As String)

        Dim TempBuffer() As Byte
        Dim Tot As Integer
        Dim fName2 As String
        Dim fl As Integer
        Dim Limit As Integer
        Dim fi As FileInfo
        Dim fn As Integer = FreeFile()

        'open file
        If Not FileExists(txtDir.Text) Then
            Exit Sub
        End If

        fName2 = txtDir.Text
        fi = GetFileInfo(fName2)

        Dim F2N As String = fi.Name
        ' Enforces an 8.3-style name: there must be a dot, the total length must be at most 12,
        ' and the dot must be within the first 9 characters. "ABCDEFGH.PPF" (12 chars, dot at 9)
        ' passes; "ABCDEFGHI.PPF" (13 chars) is rejected.
        If InStr(F2N, ".") Then
            If Len(F2N) > 12 Then
                MsgBox(LMsg(129) & F2N, MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            Else
                If InStr(F2N, ".") > 9 Then
                    MsgBox(LMsg(129) & F2N, MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If
            End If
        Else
            MsgBox(LMsg(129) & F2N, MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        pbSend.Value = 0
        pbSend.Refresh()

        FileOpen(fn, fName2, OpenMode.Binary, OpenAccess.Read)

        ' Timestamp is yyyy:MM:dd:HH:mm:ss. RightStr("00" & 3, 2) turns month 3 into "03". The
        ' device is asked for checksum and acknowledge handling.
        Dim strData As String = "LOAD(NAND,""EXT/" & fName & "?size=" & fi.Length & "&timedate=" & fi.LastWriteTime.Year & ":" & RightStr("00" & fi.LastWriteTime.Month, 2) _
            & ":" & RightStr("00" & fi.LastWriteTime.Day, 2) & ":" & RightStr("00" & fi.LastWriteTime.Hour, 2) _
            & ":" & RightStr("00" & fi.LastWriteTime.Minute, 2) & ":" & RightStr("00" & fi.LastWriteTime.Second, 2) & "&usechecksum=1&useack=1"");"
        lblStatus.Text = LMsg(138) & " ( " & fName & " )"
        lblStatus.Refresh()

        'Read file and compute checksum
        ReDim TempBuffer(0 To CInt(fi.Length) + 1)
        Tot = 0
        For fl = 0 To CInt(fi.Length) - 1
            FileGet(fn, TempBuffer(fl))
            Tot = Tot + TempBuffer(fl)
        Next

        FileClose(fn)

        '### Append checksum ###
        Limit = CInt(fi.Length)
        ' Only the low 16 bits of the byte sum are sent, high byte first: a sum of 4660 (0x1234)
        ' gives 0x12 then 0x34.
        TempBuffer(Limit) = (Tot And 65280) \ 256
        TempBuffer(Limit + 1) = (Tot And 255)

        ' New Byte(n) makes n+1 elements, leaving the last slot for the carriage return that ends
        ' the command.
        frmDFTouchProgram.TxBuffer = New Byte((Len(strData))) {}
        For fl = 0 To Len(strData) - 1
            frmDFTouchProgram.TxBuffer(fl) = Asc(Mid(strData, fl + 1, 1))
        Next
        Limit = Len(strData)
        frmDFTouchProgram.TxBuffer(Limit) = 13

        lblStatus.Text = fName & " -> SYSTEM MEMORY"
        lblStatus.Refresh()

        'Send LOAD command
        frmDFTouchProgram.TX(pbSend, True)
        frmDFTouchProgram.TxBuffer = New Byte(CInt(fi.Length) + 1) {}

        frmDFTouchProgram.TxBuffer = TempBuffer
        frmDFTouchProgram.TX(pbSend, True)

        WaitFor(1000)

        lblStatus.Text = ""
        Me.Cursor = Cursors.Default

    End Sub
    'Check PPF engine file header and version
    Public Function CheckPPFEngine() As Boolean
        Dim CHK As Byte
        Dim DevVer As String
        Dim X As Integer
        Dim Rev As String = ""
        Dim fn As Integer = FreeFile()

        'open file
        If Not FileExists(txtDir.Text) Then
            Return 0
        End If

        lblStatus.Text = LMsg(142)
        lblVer.Text = frmDFTouchProgram.GetVersion(False, True)
        ' Keeps the text from the "V" after the last-found " V" onward: "X V01.02.03" gives
        ' "V01.02.03", which matches the 9-character revision read from the file.
        DevVer = RightStr(lblVer.Text, Len(lblVer.Text) - InStr(lblVer.Text, " V"))
        If DevVer = LMsg(140) Then
            lblStatus.Text = ""
            Return 0
        End If

        lblVer.Text = ""
        FileOpen(fn, txtDir.Text, OpenMode.Binary, OpenAccess.Read)
        ' Bytes 0–23 are read only to advance the file position.
        For X = 0 To 23
            FileGet(fn, CHK)
        Next

        Dim PPfLine As String = ""
        For X = 24 To 31
            FileGet(fn, CHK)
            PPfLine = PPfLine & Chr(CHK Xor &HFF)
        Next
        If PPfLine <> "NANDMNU/" Then
            'PPf2 loader check
            GoTo SKIP_PPF2LOADER_INSTALLATION
        End If

        PPfLine = ""
        For X = 32 To 41
            FileGet(fn, CHK)
            PPfLine = PPfLine & Chr(CHK Xor &HFF)
        Next
        If PPfLine <> "tu480a.mnu" Then
            GoTo SKIP_PPF2LOADER_INSTALLATION
        End If

        For X = 42 To 45
            FileGet(fn, CHK)
        Next

        For X = 46 To 54
            FileGet(fn, CHK)
            Rev = Rev & Chr(CHK Xor &HFF)
        Next
        ' The revision must look like Vxx.xx.xx ('V' at 1, '.' at 4 and 7); otherwise execution
        ' falls into the failure label below.
        If Not (Mid(Rev, 1, 1) <> "V" Or Mid(Rev, 4, 1) <> "." Or Mid(Rev, 7, 1) <> ".") Then
            GoTo SKIP_PPF_ENGINE_VERSION_CHECK
        End If

SKIP_PPF2LOADER_INSTALLATION:
        lblStatus.Text = LMsg(143)
        FileClose(fn)
        Return 0

SKIP_PPF_ENGINE_VERSION_CHECK:
        ' Plain string comparison, character by character, so it relies on both versions having
        ' the same zero-padded layout.
        If DevVer < Rev Then
            lblStatus.Text = LMsg(145) & Rev
            FileClose(fn)
            Return 0
        End If

        FileClose(fn)

        Return 1

    End Function
    'Check PPF firmware file header
    Public Function CheckPPFFirmware() As Boolean
        Dim CHK As Byte
        Dim PPFLine As String
        Dim X As Integer
        Dim fn As Integer = FreeFile()

        'open file
        If Not FileExists(txtDir.Text) Then
            Return 0
        End If

        FileOpen(fn, txtDir.Text, OpenMode.Binary, OpenAccess.Read)
        For X = 0 To 23
            FileGet(fn, CHK)
        Next

        PPFLine = ""
        For X = 24 To 28
            FileGet(fn, CHK)
            PPFLine = PPFLine & Chr(CHK Xor &HFF)
        Next
        If PPFLine <> "NAND/" Then
            lblStatus.Text = LMsg(143)
            FileClose(fn)
            Return 0
        End If

        FileClose(fn)

        Return 1

    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If dlgOpen.InitialDirectory = "" Then
            dlgOpen.InitialDirectory = Application.StartupPath
        End If
        dlgOpen.FileName = ""
        dlgOpen.Filter = LMsg(136)
        dlgOpen.FilterIndex = 1
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\") ' Mono's dialog gives "/"
            ' Remembers the chosen file's folder so the next browse opens there.
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            txtDir.Text = dlgOpen.FileName
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim fName As String
        Dim FWVer As String

        If Not frmDFTouchProgram.CheckCOM Then
            Exit Sub
        End If

        'Read DFTouch FW version
        FWVer = frmDFTouchProgram.GetVersion(True, False)
        ' Matches either a "Ver. 1.0" prefix or a "1.0" suffix; the user must confirm before
        ' continuing.
        If LeftStr(FWVer, 8) = "Ver. 1.0" Or RightStr(FWVer, 3) = "1.0" Then
            UserAnswer = MsgBox(LMsg(155) & vbCrLf & LMsg(156), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "BDGraph")
            If UserAnswer = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        'Update system check
        fName = RightStr(txtDir.Text, Len(txtDir.Text) - InStrRev(txtDir.Text, "\"))
        ' Accepts ".ppf" anywhere in the lowercased name, not only as the extension.
        If InStr(LCase(fName), ".ppf") = 0 Then
            lblStatus.Text = LMsg(143)
            Exit Sub
        End If

        btnBrowse.Enabled = False
        btnVer.Enabled = False
        btnWrite.Enabled = False
        btnClose.Enabled = False

        'Is PPF Firmware?
        If CheckPPFEngine() = False Then
            If CheckPPFFirmware() = False Then
                GoTo CLOSE_LOADER
            End If
        End If

        frmDFTouchProgram.lblStatus.Visible = False
        frmDFTouchProgram.pbSend.Value = 0
        frmDFTouchProgram.pbSend.SuspendLayout()
        lblStatus.Text = LMsg(141)

        'read registers
        frmDFTouchProgram.btnRead_Click(Nothing, Nothing)
        ' DoEvents keeps the UI and port events running until the register read finishes;
        ' DataReady then tells whether the device answered.
        Do While frmDFTouchProgram.WaitForAnswer
            System.Windows.Forms.Application.DoEvents()
        Loop

        If frmDFTouchProgram.DataReady Then
            lblStatus.Text = LMsg(116)
            frmDFTouchProgram.btnStandBy_Click(Nothing, Nothing)

            ' Names starting with "DFT" also trigger the NANDMNU reset before the file is sent.
            If LeftStr(UCase(fName), 3) = "DFT" Then
                lblStatus.Text = LMsg(141)
                frmDFTouchProgram.btnResetNANDMNU_Click(Nothing, Nothing)
            End If

            'Send load command
            lblStatus.Text = LMsg(144)
            SendFile(fName)

            'reset system
            lblStatus.Text = LMsg(120)
            frmDFTouchProgram.btnResetSystem_Click(Nothing, Nothing)
            lblStatus.Text = LMsg(121)
        Else
            lblStatus.Text = LMsg(122)
        End If

        frmDFTouchProgram.pbSend.ResumeLayout()
        frmDFTouchProgram.lblStatus.Text = ""
        frmDFTouchProgram.lblStatus.Visible = True

' Reached on both the normal path and the header-check failure, so the buttons are always
' restored.
CLOSE_LOADER:
        btnBrowse.Enabled = True
        btnVer.Enabled = True
        btnWrite.Enabled = True
        btnClose.Enabled = True

    End Sub

    Private Sub btnVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVer.Click
        lblVer.Text = frmDFTouchProgram.GetVersion(True, False)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub frmDFTouchFW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' Centers this form over frmDFTouchProgram, then clamps to 0 so a larger form is not
        ' placed off the top or left edge.
        Me.Top = frmDFTouchProgram.Top + (frmDFTouchProgram.Height - Me.Height) \ 2
        Me.Left = frmDFTouchProgram.Left + (frmDFTouchProgram.Width - Me.Width) \ 2

        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0

        Me.BringToFront()

        pbSend.Value = 0
        lblStatus.Text = ""

    End Sub
End Class

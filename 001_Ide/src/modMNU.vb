' Validates and publishes the files of one MNU page for the DFTouch2 device. SetMNUEnvironment
' copies the editor's state (page file, background picture, animation list) into module fields.
' CheckFileNames, CheckDFTouchFont and the Update routines read and adjust those fields, so it
' must run first. After a map is compiled, the Update routines append script lines to
' usrimage.mnu, usrpages.mnu and usrstyle.mnu in the page's folder. Each routine re-reads its file
' and rewrites it only when something was added, so routines run one after another keep each
' other's lines.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Ports
Imports Ide.modLanguage
Imports Ide.modCommon
Imports Ide.modPublic
Imports Ide.DFGraphicsEx
Imports System.Object

Partial Module modMNU
    ''' <summary>
    ''' Used as the storage prefix in the LIB entries built by UpdateImagesLIB and as an entry of
    ''' ReservedWords. The FILE(...) and INC lines spell NAND/ literally, so changing this constant
    ''' does not change them.
    ''' </summary>
    Public Const MEM As String = "NAND"

#Region "private var..."
    Private FilePathName As String = ""
    Private BackGroundPicturePath As String = ""
    Private BackGroundPicture As String = ""
    Private AnimationNum As Short = 0
    Private Info As t_INFO
    ''' <summary>
    ''' Holds 100 slots, but only indices 0 to AnimationNum - 1 are read. SetMNUEnvironment replaces
    ''' this with the caller's array, so edits such as CheckDFTouchFont's font changes are seen by
    ''' the caller too.
    ''' </summary>
    Private Animation(99) As t_ANIMATION
    Private SkipFormula(99) As Boolean
    Private SkipFunction(99) As Boolean
    Private SkipUpdate(99) As Boolean

    Private globalfName As String = ""
    Private title As String = ""
    Private TransparentColor As Color = Color.FromArgb(255, 255, 0, 255) 'magenta like
    Private TransparentThreshold As Integer = 128 'Max value: 255

    ''' <summary>
    ''' The NAND entry is taken from MEM, so this list follows that constant.
    ''' </summary>
    Private ReservedWords() As String = {"ac97", "action", "active", "adc1", "adc2",
    "addr", "as1", "as2", "AS1RXC", "AS2RXC", "avg1", "avg2", "back", "baud",
"bled", "buzz", "CALC", "calib1", "calib2", "calibrate", "CNTDAYS", "CNTHOURS",
    "CNTMILLI", "CNTMINS", "CNTSECS", "CNTK00", "CNTK01", "CNTK02", "CNTK03",
    "CNTK04", "CNTK05", "CNTK06", "CNTK07", "CNTK08", "CNTK09", "CNTK10", "CNTK11",
    "CNTK12", "CNTK13", "CNTK14", "CNTK15", "CNTK16", "CNTK17", "CNTK18", "CNTK19",
    "CNTK20", "CNTK21", "CNTK22", "CNTK23", "col", "curRel", "cycle1", "cycle2",
    "data", "dbg", "DBGRXC", "debounce", "DEL", "delay", "DELETED", "DRAW", "duty1",
    "duty2", "edge", "EEPROM", "encode", "end", "FLOAT", "flow", "font", "format",
"FPROG", "FEND", "FUNC", "HIDE", "i2c", "I2CRXC", "IF", "image", "IMG", "INC",
    "inp", "INT", "KEY", "keyb", "keyio", "LIB", "LIBARY", "LOAD", "LOOP", "maxLen",
    "maxRows", modMNU.MEM, "PAGE", "parity", "POINTER", "poll1", "poll2", "POSN",
    "posx", "posY", "proc", "procDel", "PTR", "pwm", "repeat", "RESET", "rotate",
    "rs2", "rs4", "RS2RXC", "RS4RXC", "rsync", "RTC", "RTCDAYS", "RTCHOURS",
    "RTCMINS", "RTCMONTHS", "RTCSECS", "RTCWEEKDAY", "RTCYEARS", "RTADAYS",
    "RTAHOURS", "RTAMINS", "RTAMONTHS", "RTASECS", "RTAYEARS", "RUN", "RUNTIME",
    "rxb", "rxf", "rxi", "rxo", "rxs", "S16", "S32", "S8", "scale", "sdhc", "set",
    "SHOW", "size", "sizeX", "sizeY", "speed", "spi", "startup", "stop", "STYLE",
    "SYSTEM", "test", "TEXT", "TIMER0", "TIMER1", "TIMER2", "TIMER3", "TIMER4",
    "TIMER5", "TIMER6", "TIMER7", "TIMER8", "TIMER9", "TOUCH", "TOUCHX", "TOUCHY",
    "touchaccuracy", "touchdebounce", "touchsamples", "trig", "tsync", "txb", "txf",
    "txi", "txo", "txs", "type", "U16", "U32", "U8", "usbcom", "usbmsd", "VAR",
    "WAIT", "wdog", "width"}

    Private ReservedNames() As String = {"Toggle", "Set", "Reset", "Open", "Close",
    "Stop", "Goto", "SetRGB", "SetHH", "SetMM", "SetSysDW", "SetSysDD",
    "SetSysMN", "SetSysYY", "SetSysHH", "SetSysMM", "SetT", "dfctSetT", "GetFileD",
    "GetFileM", "GetFileY", "ReadFile", "Nop", "DummyFnc", "ToRGB", "WaitFor",
    "Tmr0Int", "Tmr1Int", "Tmr2Int", "Tmr3Int", "Tmr4Int", "Tmr5Int", "Tmr6Int",
    "Tmr7Int", "Tmr8Int", "Tmr9Int", "stbtFncU", "SaveTime", "SaveDate", "SaveFw",
    "TxCfg", "TxMem", "TxCmd", "TxReset", "TxScene", "RecallDO", "RecallAO",
    "RecallTP", "RecallTR", "RecallDV", "GetDFCT", "SetDFCT", "CopyDFCT", "GetDFCK",
    "SetDFCK", "CopyDFCK", "SetDay", "SetMonth", "SetYear", "SetHour", "TxTime",
    "TxDate", "PICBoot", "PushByte", "OK09Key", "TooSmall", "TooBig", "OKAZKey",
    "NOItem", "ShowDFTP", "ShowDFTR", "ShowDFDV", "HideItem"}
#End Region

    ''' <summary>
    ''' Returns False when ImageFile matches, ignoring case, a name declared in sysvars.mnu as
    ''' VAR(name,... or VAR(name&gt;. Returns True when there is no match or the file cannot be
    ''' read.
    ''' </summary>
    Private Function CheckVars(ByVal ImageFile As String) As Boolean
        Dim TextT As String = ""
        Dim i As Integer = 0, j As Integer = 0, varstr As String = ""

        Try
            Dim iStrT As New StreamReader(My.Application.Info.DirectoryPath & "\DFTouch2\sysvars.mnu")
            TextT = iStrT.ReadToEnd()
            iStrT.Close()
        Catch
            Return True
        End Try

        ' Each pass finds the next "VAR(" after the previous one. The name runs from just after
        ' the parenthesis to the first comma, and separately to the first ">". Names longer than 8
        ' characters are ignored. For example, in "VAR(Speed,U8)" i points at V, the comma is at
        ' i+9, and the length is 9-4 = 5, giving "Speed".
        Do
            i = InStr(i + 1, TextT, "VAR(")
            If i = 0 Then Exit Do
            j = InStr(i + 1, TextT, ",")
            ' j is at least i+4, because no comma can occur inside "VAR(". The length is therefore
            ' never negative.
            If j <> 0 AndAlso j - i - 4 <= 8 Then
                varstr = Mid(TextT, i + 4, j - i - 4)
                If LCase(ImageFile) = LCase(varstr) Then
                    Return False
                End If
            End If

            j = InStr(i + 1, TextT, ">")
            If j <> 0 AndAlso j - i - 4 <= 8 Then
                varstr = Mid(TextT, i + 4, j - i - 4)
                If LCase(ImageFile) = LCase(varstr) Then
                    Return False
                End If
            End If

        Loop
        Return True
    End Function

#Region "from MNUEditor Form"
    ''' <summary>
    ''' Must be called before CheckFileNames or any Update routine, because they read only these
    ''' module fields.
    ''' </summary>
    Public Sub SetMNUEnvironment(ByVal fpn As String, ByVal bgpp As String, ByVal bgp As String, ByVal an As Short, ByVal i As t_INFO, ByVal a() As t_ANIMATION)
        FilePathName = fpn
        BackGroundPicturePath = bgpp
        BackGroundPicture = bgp
        AnimationNum = an

        Info = i
        Animation = a
    End Sub

    ''' <summary>
    ''' Rejects the page if any picture's base name, cut at the first dot, is longer than 8
    ''' characters. It stops at the first offender and shows LMsg(129) followed by that name. Names
    ''' of length 8, such as "abcdefgh.bmp", pass.
    ''' </summary>
    Private Function CheckFileNames() As Boolean
        If Len(LeftStr(BackGroundPicture, InStr(BackGroundPicture, ".") - 1)) > 8 Then
            MsgBox(LMsg(129) & BackGroundPicture, MsgBoxStyle.Critical, "BDGraph")
            Return False
        End If

        Dim i As Integer, FieldStr As String

        For i = 0 To AnimationNum - 1
            FieldStr = ByteArrayToString(Animation(i).IconOffName)
            If Len(LeftStr(FieldStr, InStr(FieldStr, ".") - 1)) > 8 Then
                MsgBox(LMsg(129) & FieldStr, MsgBoxStyle.Critical, "BDGraph")
                Return False
            End If

            FieldStr = ByteArrayToString(Animation(i).IconOnName)
            If Len(LeftStr(FieldStr, InStr(FieldStr, ".") - 1)) > 8 Then
                MsgBox(LMsg(129) & FieldStr, MsgBoxStyle.Critical, "BDGraph")
                Return False
            End If

            FieldStr = ByteArrayToString(Animation(i).IconAltName)
            If Len(LeftStr(FieldStr, InStr(FieldStr, ".") - 1)) > 8 Then
                MsgBox(LMsg(129) & FieldStr, MsgBoxStyle.Critical, "BDGraph")
                Return False
            End If

            ' For module 96 the description is checked as a page name and reported with ".mnu"
            ' added. Descriptions starting with sysdfct or sysdfck are cut at the first space
            ' first, so "sysdfct 12" is checked as "sysdfct" (7 characters) and passes.
            Select Case Animation(i).ModuleID
                Case 96
                    Dim S As String = GetDescription(Animation(i))
                    Select Case LCase(LeftStr(S, 7))
                        Case "sysdfct", "sysdfck"
                            If InStr(S, " ") <> 0 Then S = LeftStr(S, InStr(S, " ") - 1)
                        Case Else
                    End Select
                    If Len(S) > 8 Then
                        MsgBox(LMsg(129) & S & ".mnu", MsgBoxStyle.Critical, "BDGraph")
                        Return False
                    End If
            End Select

        Next
        Return True
    End Function

    ''' <summary>
    ''' Forces the font name to Arial and snaps the size up to 12, 16 or 24, capping it at 24. For
    ''' example, 10 becomes 12, 14 becomes 16, 20 becomes 24 and 30 becomes 24. Sizes that are
    ''' already 12, 16 or 24 pass untouched. A size set by one check never satisfies a later one, so
    ''' at most one message appears for the size.
    ''' </summary>
    Public Sub CheckDFTouchFont(ByVal i As Integer)
        If ByteArrayToString(Animation(i).TextFontName) <> "Arial" Then
            Dim newstring As String = "Arial"
            StringToByteArray(newstring, Animation(i).TextFontName)
            MsgBox(LMsg(130), MsgBoxStyle.Information, "BDGraph")
        End If

        If Animation(i).TextFontSize < 12 Then
            Animation(i).TextFontSize = 12
            MsgBox(LMsg(131), MsgBoxStyle.Information, "BDGraph")
        End If

        If Animation(i).TextFontSize > 12 And Animation(i).TextFontSize < 16 Then
            Animation(i).TextFontSize = 16
            MsgBox(LMsg(131), MsgBoxStyle.Information, "BDGraph")
        End If

        If Animation(i).TextFontSize > 16 And Animation(i).TextFontSize < 24 Then
            Animation(i).TextFontSize = 24
            MsgBox(LMsg(131), MsgBoxStyle.Information, "BDGraph")
        End If

        If Animation(i).TextFontSize > 24 Then
            Animation(i).TextFontSize = 24
            MsgBox(LMsg(131), MsgBoxStyle.Information, "BDGraph")
        End If

    End Sub

    ''' <summary>
    ''' Copies fName over sysbkgr.bmp in the folder that ChangeDir derives from UserMAPDir. The copy
    ''' happens only when the source exists and FileCompare reports the files differ. The copy is
    ''' then stamped with the current time.
    ''' </summary>
    Public Sub SetSysBackgroundImage(ByVal fName As String)
        Dim sysbkgrBmp As String

        sysbkgrBmp = ChangeDir(UserMAPDir, "\Maps", "\DFTouch2") & "\sysbkgr.bmp"
        If Not FileCompare(fName, sysbkgrBmp) AndAlso File.Exists(fName) Then
            File.Copy(fName, sysbkgrBmp, True)
            File.SetLastWriteTime(sysbkgrBmp, Now)
        End If
    End Sub
#End Region

#Region "from BDGraph after compiling a MAP"
    ''' <summary>
    ''' Adds library entries to usrimage.mnu for the background picture and for every Off, On and
    ''' Alt icon whose name does not start with "sys". Icon names are also skipped when empty. Each
    ''' image is copied first by CopyMNUImage. If any copy fails, the routine returns False without
    ''' writing the file, and entries built so far in memory are lost. An entry already present
    ''' verbatim is left alone. Otherwise any older line starting with the same LIB key is removed,
    ''' and a FILE EXISTS check plus the new LIB line are appended.
    ''' </summary>
    Private Function UpdateImagesLIB(ByVal fName As String) As Boolean
        Dim newImage As String, oldImage As String = "", ImgDir As String
        Dim saveStr As String = "", p As Integer, remText As String
        Dim fi As FileInfo, objUpdated As Boolean

        remText = ""
        objUpdated = False
        ' Forward slashes become backslashes so that InStrRev finds the last folder separator.
        ' ImgDir keeps its trailing backslash.
        Do While InStr(fName, "/") <> 0 : fName = fName.Replace("/", "\") : Loop
        ImgDir = LeftStr(fName, InStrRev(fName, "\"))
        fName = ImgDir & "usrimage.mnu"
        fi = New FileInfo(fName)
        If fi.Exists Then
            Dim stReadCrunch As StreamReader = New StreamReader(fName)
            saveStr = stReadCrunch.ReadToEnd()
            stReadCrunch.Close()
        End If

        If LeftStr(BackGroundPicture, 3) <> "sys" Then
            'copy images to dir and load them in the device
            If Not CopyMNUImage(BackGroundPicture, ImgDir, 6) Then
                Return False
            End If
            ' For "back.png" this gives back,"NAND/back.bmp", the .bmp CopyMNUImage writes. The base
            ' name is cut at the last dot here, while CheckFileNames cuts at the first.
            newImage = LeftStr(BackGroundPicture, InStrRev(BackGroundPicture, ".") - 1)
            oldImage = newImage & ",""" & MEM & "/" & newImage & ".bmp"""
            If InStr(saveStr, oldImage) = 0 Then
                ' The stale line is looked up by title, while the new entry is keyed by the image
                ' base name.
                p = InStr(saveStr, "LIB(" & title & ",")
                If p <> 0 Then
                    ' Takes from p through the end of that line, with +2 covering the CR and LF.
                    ' For "LIB(a,x);" followed by CRLF at p=1, the CRLF sits at position 10,
                    ' giving a length of 11. Replace then drops every identical copy of that line.
                    remText = Mid(saveStr, p, InStr(p, saveStr, vbCrLf) - p + 2)
                    saveStr = saveStr.Replace(remText, "")
                End If
                ' This device line tests for the bitmap on NAND. When FileCheck is 0 it issues
                ' LOAD for the file and RUN(Recovery).
                saveStr &= "FILE(""EXISTS"",FileResult,FileCheck,""NAND/" & newImage & ".bmp""); IF( FileCheck == 0 ? [LOAD(FileName,""" & newImage & ".bmp""); RUN(Recovery);] );" & vbCrLf
                saveStr &= "LIB(" & oldImage & ");" & vbCrLf
                objUpdated = True
            End If
        End If

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            ' The "sys" prefix test is case sensitive here, unlike the lowercase check on
            ' descriptions in CheckFileNames.
            If LeftStr(ByteArrayToString(Animation(i).IconOffName), 3) <> "sys" Then
                If ByteArrayToString(Animation(i).IconOffName) <> "" Then
                    If Not CopyMNUImage(ByteArrayToString(Animation(i).IconOffName), ImgDir, Animation(i).IconOffPtr) Then
                        Return False
                    End If
                    newImage = LeftStr(ByteArrayToString(Animation(i).IconOffName), InStrRev(ByteArrayToString(Animation(i).IconOffName), ".") - 1)
                    ' Icon entries carry a back=FF00FF option, the same magenta as
                    ' TransparentColor. The background entry has no such option.
                    oldImage = newImage & ",""" & MEM & "/" & newImage & ".bmp?back=\\FF00FF"""
                    If InStr(saveStr, oldImage) = 0 Then
                        p = InStr(saveStr, "LIB(" & newImage & ",")
                        If p <> 0 Then
                            remText = Mid(saveStr, p, InStr(p, saveStr, vbCrLf) - p + 2)
                            saveStr = saveStr.Replace(remText, "")
                        End If
                        saveStr &= "FILE(""EXISTS"",FileResult,FileCheck,""NAND/" & newImage & ".bmp""); IF( FileCheck == 0 ? [LOAD(FileName,""" & newImage & ".bmp""); RUN(Recovery);] );" & vbCrLf
                        saveStr &= "LIB(" & oldImage & ");" & vbCrLf
                        objUpdated = True
                    End If
                End If
            End If

            If LeftStr(ByteArrayToString(Animation(i).IconOnName), 3) <> "sys" Then
                If ByteArrayToString(Animation(i).IconOnName) <> "" Then
                    If Not CopyMNUImage(ByteArrayToString(Animation(i).IconOnName), ImgDir, Animation(i).IconOnPtr) Then
                        Return False
                    End If
                    newImage = LeftStr(ByteArrayToString(Animation(i).IconOnName), InStrRev(ByteArrayToString(Animation(i).IconOnName), ".") - 1)
                    oldImage = newImage & ",""" & MEM & "/" & newImage & ".bmp?back=\\FF00FF"""
                    If InStr(saveStr, oldImage) = 0 Then
                        p = InStr(saveStr, "LIB(" & newImage & ",")
                        If p <> 0 Then
                            remText = Mid(saveStr, p, InStr(p, saveStr, vbCrLf) - p + 2)
                            saveStr = saveStr.Replace(remText, "")
                        End If
                        saveStr &= "FILE(""EXISTS"",FileResult,FileCheck,""NAND/" & newImage & ".bmp""); IF( FileCheck == 0 ? [LOAD(FileName,""" & newImage & ".bmp""); RUN(Recovery);] );" & vbCrLf
                        saveStr &= "LIB(" & oldImage & ");" & vbCrLf
                        objUpdated = True
                    End If
                End If
            End If

            If LeftStr(ByteArrayToString(Animation(i).IconAltName), 3) <> "sys" Then
                If ByteArrayToString(Animation(i).IconAltName) <> "" Then
                    If Not CopyMNUImage(ByteArrayToString(Animation(i).IconAltName), ImgDir, Animation(i).IconAltPtr) Then
                        Return False
                    End If
                    newImage = LeftStr(ByteArrayToString(Animation(i).IconAltName), InStrRev(ByteArrayToString(Animation(i).IconAltName), ".") - 1)
                    oldImage = newImage & ",""" & MEM & "/" & newImage & ".bmp?back=\\FF00FF"""
                    If InStr(saveStr, oldImage) = 0 Then
                        p = InStr(saveStr, "LIB(" & newImage & ",")
                        If p <> 0 Then
                            remText = Mid(saveStr, p, InStr(p, saveStr, vbCrLf) - p + 2)
                            saveStr = saveStr.Replace(remText, "")
                        End If
                        saveStr &= "FILE(""EXISTS"",FileResult,FileCheck,""NAND/" & newImage & ".bmp""); IF( FileCheck == 0 ? [LOAD(FileName,""" & newImage & ".bmp""); RUN(Recovery);] );" & vbCrLf
                        saveStr &= "LIB(" & oldImage & ");" & vbCrLf
                        objUpdated = True
                    End If
                End If
            End If
        Next

        ' StreamWriter replaces the whole file with saveStr, so existing lines survive only
        ' because they were read into saveStr first.
        If objUpdated Then
            Dim stWriteCrunch As StreamWriter = New StreamWriter(fName)
            stWriteCrunch.Write(saveStr)
            stWriteCrunch.Close()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Makes usrpages.mnu load this page. It appends a line that INCs NAND/title.mnu when the file
    ''' exists and LOADs it with RUN(Recovery) when it does not. The file is rewritten only when
    ''' that line is appended.
    ''' </summary>
    Private Sub UpdatePagesINC(ByVal fName As String)
        Dim fi As FileInfo, p As Integer, StrToSearch, saveStr, ImgDir As String
        StrToSearch = "" : ImgDir = "" : saveStr = ""

        Do While InStr(fName, "/") <> 0 : fName = fName.Replace("/", "\") : Loop
        ImgDir = LeftStr(fName, InStrRev(fName, "\"))
        fName = ImgDir & "usrpages.mnu"
        fi = New FileInfo(fName)
        If fi.Exists Then
            Dim stReadCrunch As StreamReader = New StreamReader(fName)
            saveStr = stReadCrunch.ReadToEnd()
            stReadCrunch.Close()
        End If

        StrToSearch = title & ".mnu"
        ' This is a plain substring test. If title is "main", an existing "xmain.mnu" line counts
        ' as present, and nothing is added.
        If InStr(saveStr, StrToSearch) = 0 Then
            p = InStr(saveStr, "INC(NAND/" & title & ".mnu")
            If p = 0 Then
                saveStr &= "FILE(""EXISTS"",FileResult,FileCheck,""NAND/" & title & ".mnu""); IF( FileCheck != 0 ? [INC(""NAND/" & title & ".mnu"");] : [LOAD(FileName,""" & title & ".mnu""); RUN(Recovery);] );" & vbCrLf
                Dim stWriteCrunch As StreamWriter = New StreamWriter(fName)
                stWriteCrunch.Write(saveStr)
                stWriteCrunch.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends text styles to usrstyle.mnu. Animations with bit 2 of Flag set get their font
    ''' normalized by CheckDFTouchFont, which may show messages, and then get SetTEXTStyle's result.
    ''' Animations with built-in IDs 3, 6 or 16 get SetSliderTEXTStyle's result. Either helper
    ''' receives the current saveStr and its result is appended only when non-empty.
    ''' </summary>
    Private Sub UpdateTextStyles(ByVal fName As String)
        Dim fi As FileInfo, ImgDir As String, saveStr As String = ""
        Dim newstyle As String = "", objUpdated As Boolean

        objUpdated = False

        Do While InStr(fName, "/") <> 0 : fName = fName.Replace("/", "\") : Loop
        ImgDir = LeftStr(fName, InStrRev(fName, "\"))
        fName = ImgDir & "usrstyle.mnu"
        fi = New FileInfo(fName)
        If fi.Exists Then
            Dim stReadCrunch As StreamReader = New StreamReader(fName)
            saveStr = stReadCrunch.ReadToEnd()
            stReadCrunch.Close()
        End If

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            ' Flag And 2 is a bitwise test. Any nonzero result counts as True.
            If Animation(i).Flag And 2 Then
                CheckDFTouchFont(i)
                newstyle = SetTEXTStyle(i, saveStr)
                If newstyle <> "" Then saveStr &= newstyle : objUpdated = True
            End If
            If Animation(i).BuiltInID <> 0 Then
                Select Case Animation(i).BuiltInID
                    Case 1, 2 'clock icons
                    Case 3, 6, 16 'slider icons
                        newstyle = SetSliderTEXTStyle(i, saveStr)
                        If newstyle <> "" Then saveStr &= newstyle : objUpdated = True
                    Case Else 'clear icons
                End Select
                ' A line break is added for every nonzero BuiltInID but does not set objUpdated.
                ' It reaches the file only if a style was also appended.
                saveStr &= vbCrLf
            End If
        Next i

        If objUpdated Then
            Dim stWriteCrunch As StreamWriter = New StreamWriter(fName)
            stWriteCrunch.Write(saveStr)
            stWriteCrunch.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes to the same usrstyle.mnu as UpdateTextStyles and re-reads it first, so running it
    ''' after UpdateTextStyles keeps that routine's additions. Only built-in IDs 1 and 2 get entries
    ''' here: first SetBARBkStyle's result, then SetBARStyle's. Each result is appended only when
    ''' non-empty.
    ''' </summary>
    Private Sub UpdateBarStyles(ByVal fName As String)
        Dim fi As FileInfo, ImgDir As String, saveStr As String = ""
        Dim newstyle As String = "", objUpdated As Boolean

        objUpdated = False

        Do While InStr(fName, "/") <> 0 : fName = fName.Replace("/", "\") : Loop
        ImgDir = LeftStr(fName, InStrRev(fName, "\"))
        fName = ImgDir & "usrstyle.mnu"
        fi = New FileInfo(fName)
        If fi.Exists Then
            Dim stReadCrunch As StreamReader = New StreamReader(fName)
            saveStr = stReadCrunch.ReadToEnd()
            stReadCrunch.Close()
        End If

        Dim i As Integer

        For i = 0 To AnimationNum - 1
            If Animation(i).BuiltInID <> 0 Then
                Select Case Animation(i).BuiltInID
                    Case 1 'decimal bar icon
                    Case 2 'integer bar icon
                    ' Any other ID skips both bar styles for this animation.
                    Case Else : Continue For
                End Select
                newstyle = SetBARBkStyle(i, saveStr)
                If newstyle <> "" Then saveStr &= newstyle : objUpdated = True
                newstyle = SetBARStyle(i, saveStr)
                If newstyle <> "" Then saveStr &= newstyle : objUpdated = True
            End If
        Next i

        If objUpdated Then
            Dim stWriteCrunch As StreamWriter = New StreamWriter(fName)
            stWriteCrunch.Write(saveStr)
            stWriteCrunch.Close()
        End If
    End Sub
#End Region


End Module

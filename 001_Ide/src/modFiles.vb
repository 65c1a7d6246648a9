' Handles the unsaved-map prompt and the plain-text settings file BDGraph.ini kept beside the
' executable. LoadINIFile scans the file line by line and copies each recognised key=value into
' shared User* settings and other globals, clamping window geometry to the primary screen.
' SaveINIFile writes the same keys back, but takes the connection values from mdiGraphics
' properties rather than from the User* copies. The two methods must agree on key spelling,
' because loading matches keys by substring and some keys are case-sensitive.
Imports System.IO
Imports System.Drawing.Imaging
Imports DXPDriver.clsDriver
Module modFiles
    ''' <summary>
    ''' Returns False only when the user cancels, which tells the caller to abort. No and Yes both
    ''' return True, Yes after saving the map through mdiGraphics.SaveMap. Closing the box counts as
    ''' Cancel with this button set.
    ''' </summary>
    Public Function AskForSaving(ByRef frm As frmMap, ByVal Filename As String) As Boolean
        Select Case MsgBox(LMsg(6) & Filename & "?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, Nothing)
            Case MsgBoxResult.Cancel
                AskForSaving = False
            Case MsgBoxResult.No
                AskForSaving = True
            Case MsgBoxResult.Yes
                mdiGraphics.SaveMap(frm, False)
                AskForSaving = True
        End Select
    End Function
    Public Sub LoadINIFile()
        Dim InsetText As String, ContentLen As Integer
        Dim MyFile As FileInfo = New FileInfo(My.Application.Info.DirectoryPath & "\BDGraph.ini")
        Dim scrRect As Rectangle = Screen.PrimaryScreen.Bounds
        ' Without the file the method returns at once, and every setting keeps its earlier value.
        If MyFile.Exists = False Then Exit Sub
        Dim sr As New StreamReader(My.Application.Info.DirectoryPath & "\BDGraph.ini")
        ' The body runs before EndOfStream is tested, so an existing but empty file is read once;
        ' ReadLine then gives Nothing, no key is found and nothing changes.
        Do
            InsetText = sr.ReadLine()
            ContentLen = Len(InsetText)

            ' A key is found anywhere in the line, but its value is taken as the text after the
            ' key length, which assumes the key starts the line. For example, "Top=120" has length
            ' 7, so Right keeps 7 - 4 = 3 characters and gives 120.
            If InStr(InsetText, "Top=") <> 0 Then
                UserPosition.Top = Val(Right(InsetText, ContentLen - 4))
                ' Out-of-range positions fall back to 0: Top=5000 on a 1080-pixel-high screen
                ' becomes 0, and so does a negative value.
                If UserPosition.Top > scrRect.Height Then UserPosition.Top = 0
                If UserPosition.Top < 0 Then UserPosition.Top = 0
            End If
            If InStr(InsetText, "Left=") <> 0 Then
                UserPosition.Left = Val(Right(InsetText, ContentLen - 5))
                If UserPosition.Left > scrRect.Width Then UserPosition.Left = 0
                If UserPosition.Left < 0 Then UserPosition.Left = 0
            End If
            If InStr(InsetText, "Width=") <> 0 Then
                UserPosition.Width = Val(Right(InsetText, ContentLen - 6))
                ' Sizes are clamped rather than reset: Width=3000 on a 1920-pixel screen becomes
                ' 1920, and a negative width becomes 0.
                If UserPosition.Width > scrRect.Width Then UserPosition.Width = scrRect.Width
                If UserPosition.Width < 0 Then UserPosition.Width = 0
            End If
            If InStr(InsetText, "Height=") <> 0 Then
                UserPosition.Height = Val(Right(InsetText, ContentLen - 7))
                If UserPosition.Height > scrRect.Height Then UserPosition.Height = scrRect.Height
                If UserPosition.Height < 0 Then UserPosition.Height = 0
            End If
            If InStr(InsetText, "Language=") <> 0 Then
                Language = Val(Right(InsetText, ContentLen - 9))
            End If
            If InStr(InsetText, "Timeout=") <> 0 Then
                ' Timeout, Interface, IPAddress, IPPort, IPProtocol and COMPort load into User*
                ' variables, while SaveINIFile writes them from mdiGraphics properties. The
                ' connection in use at save time is therefore what the next load restores.
                UserTimeout = Val(Right(InsetText, ContentLen - 8))
            End If
            If InStr(InsetText, "Interface=") <> 0 Then
                UserInterface = Right(InsetText, ContentLen - 10)
            End If
            If InStr(InsetText, "IPAddress=") <> 0 Then
                UserIPAddress = Right(InsetText, ContentLen - 10)
            End If
            If InStr(InsetText, "IPPort=") <> 0 Then
                UserIPPort = Val(Right(InsetText, ContentLen - 7))
            End If
            If InStr(InsetText, "IPProtocol=") <> 0 Then
                UserIPProtocol = Right(InsetText, ContentLen - 11)
            End If
            If InStr(InsetText, "COMPort=") <> 0 Then
                UserCOMSettings = Right(InsetText, ContentLen - 8)
            End If
            ' Boolean keys are compared upper-cased, so SaveINIFile's IP=TRUE and a hand-written
            ' IP=True both match; if both forms appear, the later line wins.
            If InStr(UCase(InsetText), UCase("IP=True")) <> 0 Then
                UserIPEnabled = True
            End If
            If InStr(UCase(InsetText), UCase("IP=False")) <> 0 Then
                UserIPEnabled = False
            End If
            If InStr(InsetText, "HostName=") <> 0 Then
                UserHostName = RightStr(InsetText, ContentLen - 9)
            End If
            If InStr(UCase(InsetText), "DNS=TRUE") <> 0 Then
                UserDNSEnabled = True
            End If
            If InStr(UCase(InsetText), "DNS=FALSE") <> 0 Then
                UserDNSEnabled = False
            End If

            ' Unlike the other flags, USB is matched case-sensitively, so only USB=True and
            ' USB=False, exactly as SaveINIFile writes them, take effect.
            If InStr(InsetText, "USB=True") <> 0 Then
                UserUSBEnabled = True
            End If
            If InStr(InsetText, "USB=False") <> 0 Then
                UserUSBEnabled = False
            End If

            If InStr(UCase(InsetText), UCase("Snapped=False")) <> 0 Then
                UserSnap = False
            End If
            If InStr(UCase(InsetText), UCase("Snapped=True")) <> 0 Then
                UserSnap = True
            End If
            ' Val reads the leading number, so a non-numeric snap step loads as 0.
            If InStr(InsetText, "SnapX=") <> 0 Then
                UserSnapX = Val(Right(InsetText, ContentLen - 6))
            End If
            If InStr(InsetText, "SnapY=") <> 0 Then
                UserSnapY = Val(Right(InsetText, ContentLen - 6))
            End If

            If InStr(InsetText, "UserDir=") <> 0 Then
                UserMAPDir = Right(InsetText, ContentLen - 8)
            End If
            If InStr(InsetText, "WaitImageFile=") <> 0 Then
                WaitImage = Right(InsetText, ContentLen - 14)
            End If
            If InStr(UCase(InsetText), UCase("UseWaitImage=False")) <> 0 Then
                UseWaitImage = False
            End If
            If InStr(UCase(InsetText), UCase("UseWaitImage=True")) <> 0 Then
                UseWaitImage = True
            End If
            If InStr(InsetText, "ImageType=") <> 0 Then
                UserImageType = Right(InsetText, ContentLen - 10)
            End If
            If InStr(InsetText, "PollingTime=") <> 0 Then
                UserPollingTime = Val(Right(InsetText, ContentLen - 12))
            End If
            If InStr(InsetText, "PageFrame=") <> 0 Then
                UserPageFrame = Val(Right(InsetText, ContentLen - 10))
            End If
            If InStr(UCase(InsetText), UCase("FitPage=True")) <> 0 Then
                UserPageWidth = True
            End If
            If InStr(UCase(InsetText), UCase("FitPage=False")) <> 0 Then
                UserPageWidth = False
            End If
            If InStr(UCase(InsetText), UCase("Cache=False")) <> 0 Then
                UserCache = False
            End If
            If InStr(UCase(InsetText), UCase("Cache=True")) <> 0 Then
                UserCache = True
            End If
            If InStr(UCase(InsetText), UCase("FullScreen=False")) <> 0 Then
                FullScreen = False
            End If
            If InStr(UCase(InsetText), UCase("FullScreen=True")) <> 0 Then
                FullScreen = True
            End If

            If InStr(InsetText, "UserHiLiColor=") <> 0 Then
                ' The saved value is the signed integer from ToArgb, and the string is converted
                ' to Integer implicitly here, so the colour round-trips exactly, alpha included.
                UserHiLiColor = Color.FromArgb(Right(InsetText, ContentLen - 14))
            End If

            If InStr(InsetText, "ProjectTarget=") <> 0 Then
                ProjectTarget = Val(Right(InsetText, ContentLen - 14))
            End If


        Loop Until sr.EndOfStream
        sr.Close()

    End Sub

    ''' <summary>
    ''' Builds the whole file in memory, one key=value per line with CRLF endings, then overwrites
    ''' BDGraph.ini in the executable's folder, the same path LoadINIFile reads.
    ''' </summary>
    Public Sub SaveINIFile()
        Dim InsetText As String
        InsetText = ""
        InsetText = InsetText & "Top=" & CStr(UserPosition.Top) & vbCrLf
        InsetText = InsetText & "Left=" & CStr(UserPosition.Left) & vbCrLf
        InsetText = InsetText & "Width=" & CStr(UserPosition.Width) & vbCrLf
        InsetText = InsetText & "Height=" & CStr(UserPosition.Height) & vbCrLf
        InsetText = InsetText & "Language=" & CStr(Language) & vbCrLf
        InsetText = InsetText & "Timeout=" & CStr(mdiGraphics.Timeout) & vbCrLf
        InsetText = InsetText & "Interface=" & mdiGraphics.SerialInterface & vbCrLf
        InsetText = InsetText & "IPAddress=" & mdiGraphics.IPAddress & vbCrLf
        InsetText = InsetText & "IPPort=" & CStr(mdiGraphics.IPPort) & vbCrLf
        InsetText = InsetText & "IPProtocol=" & mdiGraphics.IPProtocol & vbCrLf
        InsetText = InsetText & "HostName=" & mdiGraphics.HostName & vbCrLf
        InsetText = InsetText & "COMPort=" & mdiGraphics.Settings & vbCrLf
        If mdiGraphics.IPEnabled Then
            ' IP, DNS, Snapped, UseWaitImage and FitPage are written as TRUE/FALSE, but USB, Cache
            ' and FullScreen as True/False. The loader accepts either form only where it
            ' upper-cases, so USB must stay exactly True/False.
            InsetText = InsetText & "IP=TRUE" & vbCrLf
        Else
            InsetText = InsetText & "IP=FALSE" & vbCrLf
        End If
        If mdiGraphics.DNSEnabled Then
            InsetText = InsetText & "DNS=TRUE" & vbCrLf
        Else
            InsetText = InsetText & "DNS=FALSE" & vbCrLf
        End If
        If UserUSBEnabled Then
            InsetText = InsetText & "USB=True" & vbCrLf
        Else
            InsetText = InsetText & "USB=False" & vbCrLf
        End If
        If UserSnap Then
            InsetText = InsetText & "Snapped=TRUE" & vbCrLf
        Else
            InsetText = InsetText & "Snapped=FALSE" & vbCrLf
        End If
        InsetText = InsetText & "SnapX=" & CStr(UserSnapX) & vbCrLf
        InsetText = InsetText & "SnapY=" & CStr(UserSnapY) & vbCrLf
        InsetText = InsetText & "UserDir=" & UserMAPDir & vbCrLf
        InsetText = InsetText & "WaitImageFile=" & WaitImage & vbCrLf
        If UseWaitImage Then
            InsetText = InsetText & "UseWaitImage=TRUE" & vbCrLf
        Else
            InsetText = InsetText & "UseWaitImage=FALSE" & vbCrLf
        End If
        InsetText = InsetText & "ImageType=" & UserImageType & vbCrLf
        InsetText = InsetText & "PollingTime=" & CStr(UserPollingTime) & vbCrLf
        InsetText = InsetText & "PageFrame=" & CStr(UserPageFrame) & vbCrLf
        If UserPageWidth Then
            InsetText = InsetText & "FitPage=TRUE" & vbCrLf
        Else
            InsetText = InsetText & "FitPage=FALSE" & vbCrLf
        End If
        If UserCache Then
            InsetText = InsetText & "Cache=True" & vbCrLf
        Else
            InsetText = InsetText & "Cache=False" & vbCrLf
        End If
        If FullScreen Then
            InsetText = InsetText & "FullScreen=True" & vbCrLf
        Else
            InsetText = InsetText & "FullScreen=False" & vbCrLf
        End If
        ' Stored as the ARGB integer so that LoadINIFile can rebuild the colour with
        ' Color.FromArgb.
        InsetText = InsetText & "UserHiLiColor=" & CStr(UserHiLiColor.ToArgb) & vbCrLf
        InsetText = InsetText & "ProjectTarget=" & CStr(ProjectTarget) & vbCrLf

        ' A StreamWriter opened on an existing path replaces its contents, so any key not written
        ' here is dropped from the file.
        Dim sw As New StreamWriter(My.Application.Info.DirectoryPath & "\BDGraph.ini")
        sw.Write(InsetText)
        sw.Close()
    End Sub

End Module

' Exposes stored connection settings as read-only properties, switches the main window's menus,
' toolbar buttons, status panels and background to suit ProjectTarget, and keeps the shared
' polling arrays in step with the open sheets. SetProject does nothing while Locking is set and
' ends with GetFont. AddModuleToPolling marks one input, output, DFCK or DFCC entry, the virtual
' flag, or a register or memory slot. RemoveModuleFromPolling undoes a mark only when no open
' sheet reports the module through ModuleIsPresent, and UpdatePollingList runs that check over
' every entry.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports DXPDriver.clsDriver
Imports DXPDriver.clsSH7216
Imports DXPDriver.clsUSBHID
Imports DXPDriver.modIniFile
Imports Ide.frmCanvas
Imports Ide.frmMap
Imports Ide.modProject

Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The nine properties below return their field unchanged, with no validation or conversion.
    ''' </summary>
    Public ReadOnly Property SerialInterface() As String
        Get
            Return DFInterface
        End Get
    End Property

    Public ReadOnly Property IPEnabled() As Boolean
        Get
            Return RemoteIPEnabled
        End Get
    End Property

    Public ReadOnly Property IPAddress() As String
        Get
            Return RemoteIP
        End Get
    End Property

    Public ReadOnly Property IPPort() As Integer
        Get
            Return RemotePort
        End Get
    End Property

    Public ReadOnly Property IPProtocol() As String
        Get
            Return RemoteProtocol
        End Get
    End Property

    Public ReadOnly Property Settings() As String
        Get
            Return ComSettings
        End Get
    End Property

    Public ReadOnly Property Timeout() As Integer
        Get
            Return ComTimeout
        End Get
    End Property

    Public ReadOnly Property DNSEnabled() As Boolean
        Get
            Return RemoteDNSEnabled
        End Get
    End Property

    Public ReadOnly Property HostName() As String
        Get
            Return RemoteHost
        End Get
    End Property

    ''' <summary>
    ''' The popup-menu loops only touch sheets open at the time of the call, so a sheet opened later
    ''' is not adjusted until SetProject runs again.
    ''' </summary>
    Public Sub SetProject()

        ' While Locking is True the whole call is skipped, GetFont included, so a target change
        ' made then shows only after a later call.
        If Locking Then Exit Sub

        Dim aMap As frmMap

        ' Targets 0, 2 and 3 share one layout and differ only in the lines below. Target 1 has its
        ' own layout. Any other value changes no menu, button or background and only reaches
        ' GetFont.
        If ProjectTarget = 0 Or ProjectTarget = 2 Or ProjectTarget = 3 Then

            If ProjectTarget = 0 Then
                sbProject.Text = "WEBS/DFWEB"
                smnuFileBuildWEBSite.Visible = True
                smnuConfigurationDFWEB.Visible = True
                smnuTestImportDFCPSite.Visible = False
                tsbFileBuildWEBSite.Visible = True
                tsbDFWeb.Visible = True
                ' Target 2 sets neither SceneItems nor ScenesNumber and only target 3 sets
                ' ScenesNumber, so switching from 3 (250 items, 100 scenes) to 2 keeps 250 and
                ' 100; target 0 resets SceneItems to 150 but leaves ScenesNumber.
                SceneItems = 150
            ElseIf ProjectTarget = 3 Then
                sbProject.Text = "DFCP4"
                smnuConfigurationDFWEB.Visible = False
                smnuFileBuildWEBSite.Visible = True
                smnuTestImportDFCPSite.Visible = True
                tsbFileBuildWEBSite.Visible = True
                tsbDFWeb.Visible = False
                SceneItems = 250
                ScenesNumber = 100
            Else
                sbProject.Text = "DFAPP"
                smnuFileBuildWEBSite.Visible = False
                smnuConfigurationDFWEB.Visible = True
                smnuTestImportDFCPSite.Visible = False
                tsbFileBuildWEBSite.Visible = False
                tsbDFWeb.Visible = True
            End If

            ' Most controls set here get the opposite value in the target 1 block, but
            ' smnuOptionSystemBackgroundImage is set only here, so target 1 leaves it as it was;
            ' keep both lists in step when adding a control.
            tsbFileExportMNU.Visible = False
            smnuCommProgramDFTouch2.Visible = False
            tsbFileExportHTML.Visible = True
            smnuFileExportMNU.Visible = False
            smnuFileExportHTML.Visible = True
            smnuConfigurationDFTouch2.Visible = False
            smnuConfigurationScheduler.Visible = False
            smnuConfigurationClima.Visible = False
            smnuCommSeparator1.Visible = False
            smnuCommProgramDFTouch2.Visible = False
            smnuTestCreatePPFFile.Visible = False
            smnuOptionsFullScreen.Visible = True
            smnuOptionsPollingTime.Visible = True
            smnuOptionsWaitIcons.Visible = True
            smnuOptionsEnableCache.Visible = True
            smnuOptionsHilightColor.Visible = True
            smnuOptionSystemBackgroundImage.Visible = False
            smnuOptionsPageFrame.Visible = True
            smnuOptionsPageWidth.Visible = True
            smnuOptionDFTouch2Skin.Visible = False
            tsbProgramDFTouch2.Visible = False
            tsbPolling.Visible = True
            tsbCache.Visible = True
            tsbFullScreen.Visible = True
            tsbDFTouch2.Visible = False
            tsbScheduler.Visible = False
            tsbClima.Visible = False
            sbPolling.Visible = True
            sbCache.Visible = True
            sbFullScreen.Visible = True

            ' For Each converts each MdiChildren element to frmMap, so every MDI child must be a
            ' frmMap; any other child form raises InvalidCastException here.
            For Each aMap In Me.MdiChildren

                aMap.smnuMapPopupSetLandscape.Visible = True
                aMap.smnuMapPopupSetPortrait.Visible = True
                aMap.smnuMapPopupResetMap.Visible = True
                aMap.smnuMapPopupSetBackgroundColor.Visible = True
                aMap.smnuMapPopupCenterImage.Visible = True
                aMap.smnuMapPopupSeparator3.Visible = True

            Next

            ' Target 2 falls to the Else branch and gets the DFAPP picture.
            If ProjectTarget = 0 Then
                Me.BackgroundImage = pctTargetWEBS.Image
            ElseIf ProjectTarget = 3 Then
                Me.BackgroundImage = pctTargetDFCP4.Image
            Else
                Me.BackgroundImage = pctTargetDFAPP.Image
            End If

        ElseIf ProjectTarget = 1 Then

            ' Target 1 sets no SceneItems or ScenesNumber, so both keep the values left by the
            ' previous target.
            sbProject.Text = "DFTOUCH2"

            smnuFileExportMNU.Visible = True
            smnuCommProgramDFTouch2.Visible = True
            smnuFileExportHTML.Visible = False
            smnuFileBuildWEBSite.Visible = False

            tsbFileExportMNU.Visible = True
            smnuConfigurationDFWEB.Visible = False
            smnuConfigurationDFTouch2.Visible = True
            smnuConfigurationScheduler.Visible = True
            smnuConfigurationClima.Visible = True
            smnuCommSeparator1.Visible = True
            smnuCommProgramDFTouch2.Visible = True
            ' This item follows EndOfLineTest instead of a fixed value, so for target 1 it shows
            ' only when that flag is True.
            smnuTestCreatePPFFile.Visible = EndOfLineTest
            smnuOptionsFullScreen.Visible = False
            smnuOptionsPollingTime.Visible = False
            smnuOptionsWaitIcons.Visible = False
            smnuOptionsEnableCache.Visible = False
            smnuOptionsHilightColor.Visible = False
            smnuOptionsPageFrame.Visible = False
            smnuOptionsPageWidth.Visible = False
            smnuOptionDFTouch2Skin.Visible = True
            smnuTestImportDFCPSite.Visible = False
            tsbProgramDFTouch2.Visible = True
            tsbFileExportHTML.Visible = False
            tsbFileBuildWEBSite.Visible = False
            tsbProgramDFTouch2.Visible = True
            tsbPolling.Visible = False
            tsbCache.Visible = False
            tsbFullScreen.Visible = False
            tsbDFWeb.Visible = False
            tsbDFTouch2.Visible = True
            tsbScheduler.Visible = True
            tsbClima.Visible = True
            sbPolling.Visible = False
            sbCache.Visible = False
            sbFullScreen.Visible = False

            For Each aMap In Me.MdiChildren

                aMap.smnuMapPopupSetLandscape.Visible = False
                aMap.smnuMapPopupSetPortrait.Visible = False
                aMap.smnuMapPopupResetMap.Visible = False
                aMap.smnuMapPopupSetBackgroundColor.Visible = False
                aMap.smnuMapPopupCenterImage.Visible = False
                aMap.smnuMapPopupSeparator3.Visible = False

            Next

            Me.BackgroundImage = pctTargetDFTouch2.Image

        End If

        GetFont()

    End Sub

    ''' <summary>
    ''' a indexes the array chosen by t: 0 and 1 are input and output of Map(a), 3 is DFCK, 4 is
    ''' DFCC, 5 the single virtual flag with a ignored, 6 register and 7 memory; t = 2 or any other
    ''' value changes nothing.
    ''' </summary>
    Sub RemoveModuleFromPolling(ByVal a As Integer,
                                ByVal t As Integer)

        Dim frmSheet As frmMap

        For Each frmSheet In Me.MdiChildren

            ' The first sheet whose ModuleIsPresent returns True ends the method, so the mark
            ' stays while any open sheet still refers to it; with no sheets open every call
            ' clears.
            If frmSheet.ModuleIsPresent(a, t) = True Then Exit Sub

        Next

        If t = 0 Then

            ' Writing 0 reverses AddModuleToPolling, so an entry added with id 0 holds the same
            ' value as a removed one.
            Map(a).Inp.ID = 0

        ElseIf t = 1 Then

            Map(a).Out.ID = 0

        ElseIf t = 3 Then
            DFCK(a).ID = 0
        ElseIf t = 4 Then
            DFCC(a).ID = 0
        ElseIf t = 5 Then
            VirtualPoll = False
        ElseIf t = 6 Then
            RegisterPoll(a) = False
        ElseIf t = 7 Then
            MemoryPoll(a) = False
        End If

    End Sub

    ''' <summary>
    ''' Only removes marks and never adds any, and each entry costs one pass over all MDI children,
    ''' so the work grows with entries times sheets.
    ''' </summary>
    Sub UpdatePollingList()

        Dim I As Integer


        ' Map, DFCK and DFCC are scanned from index 1, so their index 0 is never cleared here,
        ' while RegisterPoll and MemoryPoll start at 0; input and output of one Map entry are
        ' checked separately, so one can be cleared while the other stays.
        For I = 1 To UBound(Map)

            Call RemoveModuleFromPolling(I, 0)
            Call RemoveModuleFromPolling(I, 1)

        Next

        For I = 1 To UBound(DFCK)

            Call RemoveModuleFromPolling(I, 3)

        Next

        For I = 1 To UBound(DFCC)

            Call RemoveModuleFromPolling(I, 4)

        Next

        ' The virtual flag has no index, so 0 is passed only to fill the parameter.
        Call RemoveModuleFromPolling(0, 5)

        For I = 0 To UBound(RegisterPoll)

            Call RemoveModuleFromPolling(I, 6)

        Next I

        For I = 0 To UBound(MemoryPoll)

            Call RemoveModuleFromPolling(I, 7)

        Next I

    End Sub

    ''' <summary>
    ''' Sets a mark without asking the sheets; an a outside the chosen array raises
    ''' IndexOutOfRangeException. id, a Byte from 0 to 255, is stored only for t 0, 1, 3 and 4,
    ''' while t 5, 6 and 7 set a flag and ignore id, and t 5 ignores a as well.
    ''' </summary>
    Sub AddModuleToPolling(ByVal a As Integer,
                           ByVal t As Integer,
                           ByVal id As Byte)

        If t = 0 Then

            Map(a).Inp.ID = id

        ElseIf t = 1 Then

            Map(a).Out.ID = id

        ElseIf t = 3 Then
            DFCK(a).ID = id
        ElseIf t = 4 Then
            DFCC(a).ID = id
        ElseIf t = 5 Then
            VirtualPoll = True
        ElseIf t = 6 Then
            RegisterPoll(a) = True
        ElseIf t = 7 Then
            MemoryPoll(a) = True
        End If

    End Sub

End Class

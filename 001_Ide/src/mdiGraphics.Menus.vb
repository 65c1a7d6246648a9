' Runs the main MDI window's startup and the commands behind its menus, toolbar buttons and
' status-bar items, and polls devices on a timer through the shared DXPDriver.clsDriver object.
' The Load handler sets default settings, reads the INI file and command-line switches, shows or
' hides parts of the interface for testing, prototype and locked modes, then configures the driver
' and opens any map named on the command line. Most commands act on the active frmMap child or
' open a configuration form. Showing the window starts the poll and status timers. Each poll tick
' continues a rolling scan of device addresses from PollAddress and hands the first accepted reply
' to UpdateMaps. Option Strict Off lets handlers assign ActiveMdiChild and MdiChildren items
' straight to frmMap variables.
Option Strict Off

Imports System.Resources
Imports System.Threading
Imports System.IO
Imports System.Security.Permissions

Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form

#Region " commands "

    ''' <summary>
    ''' Order matters here: settings are loaded before the window is sized and translated, the
    ''' driver is configured before the library is built, and Show runs before a command-line map is
    ''' loaded, so the map opens inside a visible parent whose timers are already running.
    ''' </summary>
    Private Sub mdiGraphics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim File As String
        Dim Args() As String = System.Environment.GetCommandLineArgs()
        ' The handler object stays alive through the delegate registered below, so unhandled
        ' exceptions on the UI thread are routed to it from here on.
        Dim tem As New ThreadExceptionHandler

        AddHandler Application.ThreadException, AddressOf tem.Application_ThreadException

        ' These defaults are assigned before LoadINIFile runs, so they are the values in effect
        ' for any setting the INI load leaves untouched. The window defaults to the full working
        ' area of the primary screen.
        UserPosition.Top = 0
        UserPosition.Left = 0
        UserPosition.Width = Screen.PrimaryScreen.WorkingArea.Width
        UserPosition.Height = Screen.PrimaryScreen.WorkingArea.Height
        UserInterface = ""
        UserTimeout = 1000
        UserIPAddress = "192.168.1.100"
        UserIPPort = 1001
        UserIPProtocol = "TCP"
        UserCOMSettings = ""
        UserIPEnabled = False
        Language = 0
        UserSnap = False
        UserSnapX = 5
        UserSnapY = 5
        UserMAPDir = ""
        UserPollingTime = 500
        UserCache = False
        UserImageType = "*.*"
        UserUSBEnabled = True
        LoadINIFile()

        File = ""
        ' GetCommandLineArgs includes the program's own path, which the .EXE test drops. Switches
        ' are compared in upper case, so /test and /Test both count. Every other argument is
        ' joined with single spaces so that a path split by the shell is rebuilt: the arguments
        ' Map and Plan.xml become "Map Plan.xml".
        For Each Arg As String In Args
            If Arg.ToUpper = "/TEST" Then Testing = True
            If Arg.ToUpper = "/LOCK" Then Locking = True
            If Arg.ToUpper = "/ENDOFLINETEST" Then EndOfLineTest = True
            If Arg.ToUpper = "/PROTO" Then Proto = True
            ' Any argument with a slash anywhere in it is excluded from the file name, not only
            ' one that starts with a slash.
            If InStr(Arg, "/") = 0 AndAlso Not Arg.ToUpper.EndsWith(".exe".ToUpper()) Then
                If File <> "" Then File += " "
                File += Arg
            End If
        Next

        ' Testing mode shows the logger button, its separator and the Test menu, which are
        ' otherwise left as the designer set them.
        If Testing = True Then
            tsbSeparator10.Visible = True
            tsbLogger.Visible = True
            mnuTest.Visible = True
        End If

        If Proto = True Then
            smnuOptionsProjectDFAPP.Visible = True
        End If

        Me.Top = UserPosition.Top
        Me.Left = UserPosition.Left
        Me.Width = UserPosition.Width
        Me.Height = UserPosition.Height
        smnuOptionsHilightColor.BackColor = UserHiLiColor
        ' XOR with &HFFFFFF flips the red, green and blue bits and keeps alpha, so the caption
        ' text contrasts with the swatch: an opaque white highlight (&HFFFFFFFF) gives opaque
        ' black text (&HFF000000).
        smnuOptionsHilightColor.ForeColor = Color.FromArgb(UserHiLiColor.ToArgb Xor &HFFFFFF)

        smnuOptionsPageWidth.Checked = UserPageWidth

        SetLanguage("BDGraph", Me, mnuGraphics, tbGraphics, Nothing, sbStatus, tltGraphics)
        SetLanguage("BDGraph", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        SetProject()

        ' Locked mode hides every command that creates, saves, exports or reconfigures a project,
        ' so only opening and viewing maps stays available. The status text still comes from
        ' message 90 even though its label is then hidden.
        If Locking = True Then
            smnuFileNew.Visible = False
            smnuFileSave.Visible = False
            smnuFileSaveAs.Visible = False
            smnuFileSaveAll.Visible = False
            smnuFileSeparator2.Visible = False
            smnuFileSeparator3.Visible = False
            smnuFileSeparator4.Visible = False
            smnuFileSeparator5.Visible = False
            smnuFileSeparator6.Visible = False
            smnuFileCreateEmptyProject.Visible = False
            smnuFileExportHTML.Visible = False
            smnuFileBuildWEBSite.Visible = False
            smnuFileScenery.Visible = False
            smnuFileTree.Visible = False
            smnuOptionDFTouch2Skin.Visible = False
            smnuOptionsFullScreen.Visible = False
            smnuOptionsHilightColor.Visible = False
            smnuOptionsProject.Visible = False
            smnuOptionsWaitIcons.Visible = False
            smnuOptionSystemBackgroundImage.Visible = False
            smnuOptionsPollingTime.Visible = False
            smnuOptionsEnableCache.Visible = False
            smnuOptionsLocked.Visible = False
            smnuOptionSeparator1.Visible = False
            mnuConfiguration.Visible = False
            smnuCommSeparator1.Visible = False
            smnuCommProgramDFTouch2.Visible = False

            tsbFileNew.Visible = False
            tsbFileNew.Visible = False
            tsbFileSave.Visible = False
            tsbFileSaveAll.Visible = False
            tsbFileCreateEmptyProject.Visible = False
            tsbFileExportHTML.Visible = False
            tsbFileBuildWEBSite.Visible = False
            tsbFileScenery.Visible = False
            tsbFileTree.Visible = False
            tsbSeparator2.Visible = False
            tsbSeparator3.Visible = False
            tsbSeparator4.Visible = False
            tsbSeparator5.Visible = False
            tsbLocked.Visible = False
            sbLocked.Text = LMsg(90)
            sbLocked.Visible = False
            sbCache.Visible = False
            sbPolling.Visible = False
            tsbFontName.Visible = False
            sbSnap.Visible = False
            sbProject.Visible = False
            sbFullScreen.Visible = False
        Else
            sbLocked.Text = LMsg(91)
        End If

        ' UserPollingTime is in milliseconds and is shown in seconds with one decimal: 500 gives
        ' "0.5 sec.".
        sbPolling.Text = Format(UserPollingTime / 1000, "0.0") & " sec."

        ' The driver receives the language before Initialize and is then configured from the user
        ' settings. Remote IP access is switched off here whatever UserIPEnabled says.
        DXPDriver.clsDriver.ChangeLanguage(Language)
        DXPDriver.clsDriver.Initialize()
        DXPDriver.clsDriver.RemoteIPEnabled = False
        ' With IP enabled the driver gets "-" as its interface instead of the saved local
        ' interface name.
        If UserIPEnabled Then
            DXPDriver.clsDriver.DFInterface = "-"
        Else
            DXPDriver.clsDriver.DFInterface = UserInterface
        End If
        DXPDriver.clsDriver.ComTimeout = UserTimeout
        DXPDriver.clsDriver.RemoteIP = UserIPAddress
        DXPDriver.clsDriver.RemotePort = UserIPPort
        DXPDriver.clsDriver.RemoteProtocol = UserIPProtocol
        DXPDriver.clsDriver.ComSettings = UserCOMSettings
        DXPDriver.clsDriver.RemoteHost = UserHostName
        DXPDriver.clsDriver.RemoteDNSEnabled = UserDNSEnabled

        frmLibrary.BuildLibrary()

        GetFont()

        ' Making the form visible raises VisibleChanged, which starts the poll and status timers
        ' before any map is loaded.
        Show()

        If File <> "" Then
            LoadMap(File, True, True)
            ' The map folder remembered for later dialogs comes from the loaded file's directory,
            ' passed through GetProjectDir.
            UserMAPDir = GetProjectDir(FileIO.FileSystem.GetFileInfo(File).DirectoryName)
        End If
    End Sub

    ''' <summary>
    ''' Polling and status updates run only while the main window is visible, so hiding it stops all
    ''' timer-driven driver traffic.
    ''' </summary>
    Private Sub mdiGraphics_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible = True Then
            tmrPoll.Enabled = True
            tmrStatus.Enabled = True
        Else
            tmrPoll.Enabled = False
            tmrStatus.Enabled = False
        End If
    End Sub

#End Region

#Region " file "

    Private Sub smnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFileNew.Click, smnuFileNew.Click
        Dim mdiChild As New frmMap

        mdiChild.MdiParent = Me
        mdiChild.Show()
    End Sub

    Private Sub smnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFileOpen.Click, smnuFileOpen.Click
        If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = GetProjectDir(UserMAPDir)
        dlgOpen.Filter = LMsg(2)
        dlgOpen.FilterIndex = 1

        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog = DialogResult.OK Then
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\") ' Mono's dialog gives "/"
            ' Keeps everything before the last backslash: "C:\maps\home.xml" gives "C:\maps". This
            ' depends on the slash replacement on the line above.
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            LoadMap(dlgOpen.FileName, True, True)
            UserMAPDir = GetProjectDir(FileIO.FileSystem.GetFileInfo(dlgOpen.FileName).DirectoryName)
        End If
        dlgOpen.Dispose()
    End Sub

    Private Sub smnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFileSave.Click, smnuFileSave.Click
        Dim mdiChild As frmMap

        ' ActiveMdiChild is Nothing when no child is open, and then the save does nothing. The
        ' False argument is passed as the second parameter of SaveMap; Save As passes True.
        mdiChild = ActiveMdiChild
        If mdiChild IsNot Nothing Then
            SaveMap(mdiChild, False)
        End If
    End Sub

    Private Sub smnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileSaveAs.Click
        Dim mdiChild As frmMap

        mdiChild = ActiveMdiChild
        If mdiChild IsNot Nothing Then
            SaveMap(mdiChild, True)
        End If
    End Sub

    Private Sub smnuFileSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileSaveAll.Click, tsbFileSaveAll.Click
        Dim mdiChild As frmMap

        ' Each open child is saved in MdiChildren order, using the same SaveMap call as a plain
        ' Save.
        For Each mdiChild In MdiChildren
            Call SaveMap(mdiChild, False)
        Next
    End Sub

    Private Sub smnuFileCreateEmptyProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuFileCreateEmptyProject.Click, tsbFileCreateEmptyProject.Click
        Call CreateEmptyProject()
    End Sub

    Private Sub smnuFileBuildWEBSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileBuildWEBSite.Click, tsbFileBuildWEBSite.Click
        Dim WebSite As New frmWEB

        ShowDialogForm(WebSite, "")
    End Sub

    Private Sub smnuFileExportHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileExportHTML.Click, tsbFileExportHTML.Click
        Dim mdiChild As frmMap

        mdiChild = ActiveMdiChild
        If mdiChild IsNot Nothing Then
            SaveHTML(mdiChild)
        End If
    End Sub

    Private Sub smnuFileExportTouch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileExportMNU.Click, tsbFileExportMNU.Click
        Dim mdiChild As frmMap

        mdiChild = ActiveMdiChild
        If mdiChild IsNot Nothing Then
            Call SaveMNU(mdiChild)
        End If
    End Sub

    Private Sub smnuFileScenery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFileScenery.Click, smnuFileScenery.Click
        ShowDialogForm(frmSceneCfg, "BDGraph")
    End Sub

    Private Sub smnuFileTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileTree.Click, tsbFileTree.Click
        ShowForm(frmTree, "BDGraph")
    End Sub

    Private Sub smnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuFileExit.Click
        Close()
    End Sub

#End Region

#Region " options "

    Private Sub smnuOptionsLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLanguage.Click, smnuOptionsLanguage.Click
        frmLanguage.ShowDialog()
    End Sub

    ''' <summary>
    ''' The same handler serves the menu item, the status-bar label and the toolbar button. Cancel
    ''' leaves the setting unchanged.
    ''' </summary>
    Private Sub smnuOptionsPollingTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsPollingTime.Click, sbPolling.Click, tsbPolling.Click
        Dim Input As New frmInput

        Input.lblDesc.Text = LMsg(88)
        Input.txtValue.Text = Format(UserPollingTime, "")

        If Input.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' sInputValue holds the number entered in frmInput. Values from 0 to 9999 ms are accepted.
        ' Anything else shows message 89 and keeps the old polling time and label.
        If sInputValue < 0 Or sInputValue > 9999 Then
            MsgBox(LMsg(89), MsgBoxStyle.Critical, "BDGraph")
        Else
            UserPollingTime = sInputValue
            sbPolling.Text = Format(UserPollingTime / 1000, "0.0") & " sec."
        End If
    End Sub

    Private Sub smnuOptionsPageFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsPageFrame.Click
        Dim Input As New frmInput

        Input.lblDesc.Text = LMsg(157)
        Input.txtValue.Text = Format(UserPageFrame, "")

        If Input.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' The page frame accepts 0 to 100. Out-of-range input shows message 158 and keeps the old
        ' value.
        If sInputValue < 0 Or sInputValue > 100 Then
            MsgBox(LMsg(158), MsgBoxStyle.Critical, "BDGraph")
        Else
            UserPageFrame = sInputValue
        End If
    End Sub

    Private Sub smnuOptionsPageWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsPageWidth.Click
        ' The menu check mark mirrors the stored flag, so both stay in step after each toggle.
        UserPageWidth = Not UserPageWidth
        smnuOptionsPageWidth.Checked = UserPageWidth
    End Sub

    Private Sub smnuOptionsEnableCache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsEnableCache.Click, sbCache.Click, tsbCache.Click
        UserCache = Not UserCache
    End Sub

    Private Sub smnuOptionsHilightColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsHilightColor.Click
        dlgColor.Color = UserHiLiColor
        If dlgColor.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            UserHiLiColor = dlgColor.Color
            smnuOptionsHilightColor.BackColor = UserHiLiColor
            smnuOptionsHilightColor.ForeColor = Color.FromArgb(UserHiLiColor.ToArgb Xor &HFFFFFF)
        End If
        dlgColor.Dispose()
    End Sub

    Private Sub WaitIconToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuOptionsWaitIcons.Click
        Dim Wait As New frmWaitImage

        If Wait.ShowDialog() = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    Private Sub smnuOptionsLocked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsLocked.Click, tsbLocked.Click, sbLocked.Click
        Locking = Not Locking
    End Sub

    Private Sub smnuOptionsFullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsFullScreen.Click, tsbFullScreen.Click, sbFullScreen.Click
        FullScreen = Not FullScreen
    End Sub

    ''' <summary>
    ''' The library is rebuilt only when leaving target 1, because targets 0 and 3 are handled here
    ''' without a rebuild between them. The scene configuration form is closed so it reopens under
    ''' the new target.
    ''' </summary>
    Private Sub smnuOptionsProjectWEBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsProjectWEBS.Click
        Dim oldProjectTarget As Integer = ProjectTarget

        ProjectTarget = 0
        SetProject()
        frmSceneCfg.Close()
        If oldProjectTarget = 1 Then
            frmLibrary.BuildLibrary()
        End If
    End Sub

    Private Sub smnuOptionsProjectDFCP4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsProjectDFCP4.Click
        Dim oldProjectTarget As Integer = ProjectTarget

        ProjectTarget = 3
        SetProject()
        frmSceneCfg.Close()
        If oldProjectTarget = 1 Then
            frmLibrary.BuildLibrary()
        End If
    End Sub

    ''' <summary>
    ''' The reverse of the cases above: the library is rebuilt only when switching into target 1
    ''' from another target, and reselecting 1 costs nothing.
    ''' </summary>
    Private Sub smnuOptionsProjectDFTouch2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsProjectDFTouch2.Click
        Dim oldProjectTarget As Integer = ProjectTarget

        ProjectTarget = 1
        SetProject()
        If oldProjectTarget <> 1 Then
            frmLibrary.BuildLibrary()
        End If
    End Sub

    Private Sub smnuOptionsProjectDFAPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionsProjectDFAPP.Click
    End Sub

    Private Sub smnuOptionSystemBackgroundImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionSystemBackgroundImage.Click
        ' On first use the picker starts in the img subfolder of the remembered map folder. It
        ' shares dlgOpen, and its starting folder, with File Open.
        If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = UserMAPDir & "\img"
        dlgOpen.Filter = LMsg(3)
        dlgOpen.FilterIndex = 1

        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog = DialogResult.OK Then
            SetSysBackgroundImage(dlgOpen.FileName)
        End If
        dlgOpen.Dispose()
    End Sub

    Private Sub smnuOptionDFTouch2Skin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuOptionDFTouch2Skin.Click
        frmDFTouchSkin.Show()
        frmDFTouchSkin.BringToFront()
    End Sub

#End Region

#Region " communication "

    Private Sub smnuCommEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCommEnable.Click, smnuCommEnable.Click, sbCom.Click
        DXPDriver.clsDriver.ShowDriver()
    End Sub

    ''' <summary>
    ''' Clearing the COM settings and turning off remote IP leaves the driver with no link
    ''' configured, which the poll timer sees through clsDriver.Enabled.
    ''' </summary>
    Private Sub smnuCommDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCommDisable.Click, smnuCommDisable.Click
        DXPDriver.clsDriver.ComSettings = ""
        DXPDriver.clsDriver.RemoteIPEnabled = False
    End Sub

    Private Sub smnuCommProgramDFTouch2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuCommProgramDFTouch2.Click, tsbProgramDFTouch2.Click
        frmDFTouchProgram.Show()
        frmDFTouchProgram.BringToFront()
    End Sub

#End Region

#Region " configuration "

    Private Sub smnuConfigurationDFWEB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuConfigurationDFWEB.Click, tsbDFWeb.Click
        ShowDialogForm(frmDFWEBCfg, "BDGraph")
    End Sub

    Private Sub smnuConfigurationDFTouch2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuConfigurationDFTouch2.Click, tsbDFTouch2.Click
        ShowDialogForm(frmDFWEBCfg, "BDGraph")
    End Sub

    Private Sub smnuConfigurationEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuConfigurationEvents.Click, tsbEvents.Click
        ShowDialogForm(frmEventCfg, "BDGraph")
    End Sub

    Private Sub smnuConfigurationScheduler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuConfigurationScheduler.Click, tsbScheduler.Click
        ShowDialogForm(frmSchedulerCfg, "BDGraph")
    End Sub

    Private Sub smnuConfigurationClima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuConfigurationClima.Click, tsbClima.Click
        ShowDialogForm(frmClimaCfg, "BDGraph")
    End Sub

#End Region

#Region " windows "

    ''' <summary>
    ''' After the MDI layout changes each child's size, Fit is called on every child so its map is
    ''' redrawn for the new client area. The two tile commands below do the same.
    ''' </summary>
    Private Sub smnuWindowsCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuWindowsCascade.Click, tsbWindowsCascade.Click
        Dim mdiChild As frmMap

        LayoutMdi(MdiLayout.Cascade)
        For Each mdiChild In MdiChildren
            mdiChild.Fit()
        Next
    End Sub

    Private Sub smnuWindowsTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuWindowsTileHorizontal.Click, tsbWindowsTileHorizontal.Click
        Dim mdiChild As frmMap

        LayoutMdi(MdiLayout.TileHorizontal)
        For Each mdiChild In MdiChildren
            mdiChild.Fit()
        Next
    End Sub

    Private Sub smnuWindowsTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuWindowsTileVertical.Click, tsbWindowsTileVertical.Click
        Dim mdiChild As frmMap

        LayoutMdi(MdiLayout.TileVertical)
        For Each mdiChild In MdiChildren
            mdiChild.Fit()
        Next
    End Sub

    ''' <summary>
    ''' Every child is asked to close through its own Close, so each form's closing logic runs. A
    ''' child that refuses to close stays open.
    ''' </summary>
    Private Sub smnuWindowsCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuWindowsCloseAll.Click, tsbCloseAll.Click
        Dim mdiChild As Form

        For Each mdiChild In MdiChildren
            mdiChild.Close()
        Next
    End Sub

#End Region

#Region " test "

    Private Sub smnuTestLogger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuTestLogger.Click, tsbLogger.Click
        DXPDriver.clsDriver.ShowLogger()
    End Sub

    Private Sub smnuTestCreatePPFFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuTestCreatePPFFile.Click
        frmDFTouchPPF.Show()
        frmDFTouchPPF.BringToFront()
    End Sub

    Private Sub ImportDFCPSiteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuTestImportDFCPSite.Click
        frmReverseSite.ShowDialog()
    End Sub

#End Region

#Region " help "

    ''' <summary>
    ''' Builds a release-notes viewer inside the About form: a multiline text box filling pnlSplash,
    ''' with the usual labels and pictures hidden.
    ''' </summary>
    Private Sub smnuHelpRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuHelpRelease.Click
        Dim About As New frmAbout
        Dim RelInfo As FileInfo
        Dim Release As String
        Dim SR As StreamReader
        Dim TB As New TextBox

        About.pnlSplash.Controls.Add(TB)
        TB.Multiline = True
        Release = My.Application.Info.DirectoryPath & "\Language\ReleaseNotes-"
        ' Language indexes 0 to 5 pick the notes file suffix. Any other index ends the command
        ' without showing anything.
        Select Case Language
            Case 0 : Release += "IT.txt"
            Case 1 : Release += "UK.txt"
            Case 2 : Release += "RC.txt"
            Case 3 : Release += "FR.txt"
            Case 4 : Release += "DE.txt"
            Case 5 : Release += "ES.txt"
            Case Else : Exit Sub
        End Select
        RelInfo = New FileInfo(Release)
        ' A missing translated file falls back to the UK notes. If that is missing as well,
        ' nothing is shown.
        If Not RelInfo.Exists Then
            Release = My.Application.Info.DirectoryPath & "\Language\ReleaseNotes-UK.txt"
            RelInfo = New FileInfo(Release)
            If Not RelInfo.Exists Then Exit Sub
        End If

        ' The whole file is read into the text box at once, and the reader is closed before the
        ' dialog opens.
        SR = New StreamReader(Release)
        TB.Text = SR.ReadToEnd
        SR.Close()

        TB.Top = 0
        TB.Left = 0
        TB.Width = About.pnlSplash.Width
        TB.Height = About.pnlSplash.Height
        TB.ScrollBars = ScrollBars.Both
        TB.Visible = True

        About.lblToolName.Visible = False
        About.lblVersion.Visible = False
        About.lblDriver.Visible = False
        About.lblDriverVersion.Visible = False
        About.pctStore.Visible = False
        About.pctApp.Visible = False
        About.Text = smnuHelpRelease.Text

        ShowDialogForm(About, "")
    End Sub

    Private Sub smnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuHelpAbout.Click
        Dim About As New frmAbout

        About.Text = smnuHelpAbout.Text

        ShowDialogForm(About, "")
    End Sub

    Private Sub smnuHelpGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuHelpGuide.Click
        ShowHelp("InformazioniPreliminari.html")
    End Sub

    ''' <summary>
    ''' Opens a web page in the default handler, with one address for language 0 and another for
    ''' every other language.
    ''' </summary>
    Private Sub smnuHelpApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuHelpApp.Click, tsbApp.Click
        Select Case Language
            Case 0 : Process.Start("https://itunes.apple.com/it/app/iteledomino/id837192192?mt=8&uo=4")
            Case Else : Process.Start("https://itunes.apple.com/gb/app/iteledomino/id837192192?mt=8&uo=4")
        End Select
    End Sub

#End Region

#Region " polling "

    ''' <summary>
    ''' Each tick sends requests to at most a small run of device slots, resuming after PollAddress,
    ''' and stops at the first reply it accepts. State shared across ticks is PollAddress plus the
    ''' driver's Locked owner handle, so ticks never overlap with other users of the driver.
    ''' </summary>
    Private Sub tmrPoll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPoll.Tick
        Dim Add As Integer
        Dim Lock As IntPtr

        ' Nothing is sent while the window is closing, while the driver is disabled or busy, or
        ' while another window owns the driver.
        If Leaving Then Exit Sub

        If Not DXPDriver.clsDriver.Enabled Then Exit Sub
        If DXPDriver.clsDriver.Busy Then Exit Sub
        If DXPDriver.clsDriver.Locked <> Lock Then Exit Sub
        DXPDriver.clsDriver.Locked = Me.Handle

        Try
            If PollAddress = 255 Then PollAddress += 1
            ' Slot layout: 1–255 are Map inputs, 257–511 Map outputs (index Add-256), 512–527 DFCK
            ' entries (two slots each), 528–590 DFCC entries (seven slots each), 591 the virtual
            ' read, 592–599 register reads, and 600–1111 memory reads. Slots from 591 up are used
            ' only with interface 127 or 223.
            For Add = PollAddress + 1 To 1112

                If Add <> 256 Then
                    If Add < 256 Then
                        ' Entries with ID 0 are unused, so the loop moves straight to the next
                        ' slot without sending anything.
                        If Map(Add).Inp.ID = 0 Then
                            Continue For
                        Else
                            DXPDriver.clsDriver.Transmit(48, CByte(Add), 51, 51)
                        End If
                    ElseIf Add < 512 Then
                        If Map(Add - 256).Out.ID = 0 Then
                            Continue For
                        Else
                            DXPDriver.clsDriver.Transmit(49, CByte(Add - 256), 51, 51)
                        End If
                    ElseIf Add < 528 Then
                        ' Two slots per entry: 530 maps to DFCK((18\2)+1) = DFCK(10). Even slots
                        ' use command 106 and odd slots 104, both with byte 16*9+51 = 195 for that
                        ' pair. With interface 127 or 223, slot 512 is replaced by one block read.
                        If DFCK((Add - 512) \ 2 + 1).ID = 0 Then Continue For
                        If (DXPDriver.clsDriver.SerialInterface = 127 Or DXPDriver.clsDriver.SerialInterface = 223) And Add = 512 Then
                            DXPDriver.clsDriver.DXPPRead(DXPDriver.clsDriver.InterfaceAddress, 3840, 14)
                        ElseIf Add Mod 2 = 0 Then
                            DXPDriver.clsDriver.Transmit(106, CByte(16 * ((Add - 512) \ 2) + 51), 51, 51)
                        Else
                            DXPDriver.clsDriver.Transmit(104, CByte(16 * ((Add - 513) \ 2) + 51), 51, 51)
                        End If
                    ElseIf Add < 591 Then
                        If DFCC((Add - 528) \ 7 + 1).ID = 0 Then Continue For
                        ' Seven slots per entry: 590 gives DFCC((62\7)+1) = DFCC(9), second byte
                        ' 16*8+83 = 211 and third byte 62 Mod 7 = 6.
                        DXPDriver.clsDriver.Transmit(51, CByte(16 * ((Add - 528) \ 7) + 83), CByte((Add - 528) Mod 7), 51)
                    ElseIf DXPDriver.clsDriver.SerialInterface = 127 Or DXPDriver.clsDriver.SerialInterface = 223 Then
                        If Add < 592 Then
                            If Not VirtualPoll Then Continue For
                            ' Each flag array gates its own read. Register slot 595 reads at
                            ' 4096+3*256 = 4864, and memory slot 1111 reads at 511*256 = 130816.
                            DXPDriver.clsDriver.DXPPRead(DXPDriver.clsDriver.InterfaceAddress, 2304, 0)
                        ElseIf Add < 600 Then
                            If Not RegisterPoll(Add - 592) Then Continue For
                            DXPDriver.clsDriver.DXPPRead(DXPDriver.clsDriver.InterfaceAddress, 4096 + (Add - 592) * 256, 0)
                        ElseIf Add < 1112 Then
                            If Not MemoryPoll(Add - 600) Then Continue For
                            DXPDriver.clsDriver.DXPPRead(DXPDriver.clsDriver.InterfaceAddress, (Add - 600) * 256, 0)
                        End If
                    Else
                        Add = 1112
                        Continue For
                    End If

                    ' If another user took the driver during the send, the tick gives up and
                    ' restarts the timer interval so it retries a full period later.
                    If DXPDriver.clsDriver.Locked <> Me.Handle Then
                        tmrPoll.Stop()
                        tmrPoll.Start()
                        Exit For
                    End If

                    ' With no reply waiting, the timer interval is restarted and the loop goes on
                    ' to the next slot in the same tick.
                    If DXPDriver.clsDriver.DataAvailable Then
                        DXPDriver.clsDriver.Process()
                        ' A reply is accepted only if its command byte, and for Map slots its
                        ' source address, matches the slot polled, or the command byte is 0. A
                        ' mismatch moves on to the next slot in the same tick. If the driver
                        ' reports no Ack, the reply is accepted as it stands.
                        If DXPDriver.clsDriver.Ack Then
                            Dim Src As Byte
                            Dim Cmd As Byte = DXPDriver.clsDriver.RxData(0)
                            Src = DXPDriver.clsDriver.RxData(1)
                            If Add < 256 Then
                                If Not ((Cmd = 176 And Src = Add) Or (Cmd = 0)) Then Continue For
                            ElseIf Add < 512 Then
                                If Not ((Cmd = 177 And Src = Add - 256) Or (Cmd = 0)) Then Continue For
                            ElseIf Add < 528 Then
                                If (DXPDriver.clsDriver.SerialInterface = 127 Or DXPDriver.clsDriver.SerialInterface = 223) And Add = 512 Then
                                    Cmd = DXPDriver.clsDriver.RxMessage(1)
                                    ' The single block read at 512 covers the odd slot too, so Add
                                    ' moves to 513 and the next tick resumes at 514.
                                    Add += 1
                                    If Cmd <> 152 Then Continue For
                                ElseIf Add Mod 2 = 0 Then
                                    If Not (Cmd = 234 Or Cmd = 0) Then Continue For
                                Else
                                    If Not (Cmd = 232 Or Cmd = 0) Then Continue For
                                End If
                            ElseIf Add < 591 Then
                                If Not (Cmd = 179 Or Cmd = 0) Then Continue For
                            ElseIf Add < 592 Then
                                Cmd = DXPDriver.clsDriver.RxMessage(1)
                                If Cmd <> 152 Then Continue For
                            ElseIf Add < 600 Then
                                Cmd = DXPDriver.clsDriver.RxMessage(1)
                                If Cmd <> 152 Then Continue For
                            ElseIf Add < 1112 Then
                                Cmd = DXPDriver.clsDriver.RxMessage(1)
                                If Cmd <> 152 Then Continue For
                            End If
                        End If
                        ' Recording the slot makes the next tick resume after it, and UpdateMaps
                        ' then applies the received data.
                        PollAddress = Add
                        UpdateMaps()
                        Exit For
                    Else
                        tmrPoll.Stop()
                        tmrPoll.Start()
                    End If
                End If
            Next
            ' Only a loop that ran past 1112 leaves Add at 1113, so a full pass with nothing
            ' accepted wraps the scan back to the start.
            If Add > 1112 Then PollAddress = 0
        Catch

        End Try

        ' The driver is released only if this window still owns it, so a lock taken by someone
        ' else during the tick is left in place.
        If DXPDriver.clsDriver.Locked = Me.Handle Then DXPDriver.clsDriver.Locked = Lock
    End Sub

#End Region

End Class

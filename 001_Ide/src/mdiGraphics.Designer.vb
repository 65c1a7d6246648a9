Partial Class mdiGraphics
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiGraphics))
        Me.mnuGraphics = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSaveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileCreateEmptyProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileBuildWEBSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileExportMNU = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileScenery = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuFileSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsProjectWEBS = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsProjectDFCP4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsProjectDFTouch2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsProjectDFAPP = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsLocked = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuOptionsPollingTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsEnableCache = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsPageFrame = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsPageWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsWaitIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionsHilightColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionSystemBackgroundImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuOptionDFTouch2Skin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuCommEnable = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuCommDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuCommSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuCommProgramDFTouch2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuConfigurationDFWEB = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuConfigurationDFTouch2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuConfigurationEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuConfigurationScheduler = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuConfigurationClima = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuWindowsCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuWindowsTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuWindowsTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuWindowsCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuTestLogger = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuTestCreatePPFFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuTestImportDFCPSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuHelpGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuHelpApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuHelpRelease = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnuHelpSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbGraphics = New System.Windows.Forms.ToolStrip()
        Me.tsbFileNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileSaveAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFileCreateEmptyProject = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFileExportHTML = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileBuildWEBSite = New System.Windows.Forms.ToolStripButton()
        Me.tsbFileExportMNU = New System.Windows.Forms.ToolStripButton()
        Me.tsbProgramDFTouch2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFileScenery = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFileTree = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLanguage = New System.Windows.Forms.ToolStripButton()
        Me.tsbPolling = New System.Windows.Forms.ToolStripButton()
        Me.tsbCache = New System.Windows.Forms.ToolStripButton()
        Me.tsbLocked = New System.Windows.Forms.ToolStripButton()
        Me.tsbFullScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCommEnable = New System.Windows.Forms.ToolStripButton()
        Me.tsbCommDisable = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDFWeb = New System.Windows.Forms.ToolStripButton()
        Me.tsbDFTouch2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbEvents = New System.Windows.Forms.ToolStripButton()
        Me.tsbScheduler = New System.Windows.Forms.ToolStripButton()
        Me.tsbClima = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFontName = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbFontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbFontBold = New System.Windows.Forms.ToolStripButton()
        Me.tsbFontItalic = New System.Windows.Forms.ToolStripButton()
        Me.tsbFontColor = New System.Windows.Forms.ToolStripButton()
        Me.tsbSetFont = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbWindowsCascade = New System.Windows.Forms.ToolStripButton()
        Me.tsbWindowsTileVertical = New System.Windows.Forms.ToolStripButton()
        Me.tsbWindowsTileHorizontal = New System.Windows.Forms.ToolStripButton()
        Me.tsbCloseAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbLogger = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbApp = New System.Windows.Forms.ToolStripButton()
        Me.sbStatus = New System.Windows.Forms.StatusStrip()
        Me.sbProject = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbCom = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbLocked = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbCache = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbFullScreen = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbPolling = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbSnap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbUsb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tltGraphics = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrPoll = New System.Windows.Forms.Timer(Me.components)
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.dlgBrowse = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.dlgColor = New System.Windows.Forms.ColorDialog()
        Me.pctTargetDFAPP = New System.Windows.Forms.PictureBox()
        Me.pctTargetDFTouch2 = New System.Windows.Forms.PictureBox()
        Me.pctTargetWEBS = New System.Windows.Forms.PictureBox()
        Me.pctTargetDFCP4 = New System.Windows.Forms.PictureBox()
        Me.mnuGraphics.SuspendLayout()
        Me.tbGraphics.SuspendLayout()
        Me.sbStatus.SuspendLayout()
        CType(Me.pctTargetDFAPP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctTargetDFTouch2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctTargetWEBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctTargetDFCP4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuGraphics
        '
        Me.mnuGraphics.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuComm, Me.mnuConfiguration, Me.mnuWindows, Me.mnuTest, Me.mnuHelp})
        Me.mnuGraphics.Location = New System.Drawing.Point(0, 0)
        Me.mnuGraphics.MdiWindowListItem = Me.mnuWindows
        Me.mnuGraphics.Name = "mnuGraphics"
        Me.mnuGraphics.Size = New System.Drawing.Size(713, 24)
        Me.mnuGraphics.TabIndex = 0
        Me.mnuGraphics.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuFileNew, Me.smnuFileOpen, Me.smnuFileSeparator1, Me.smnuFileSave, Me.smnuFileSaveAs, Me.smnuFileSaveAll, Me.smnuFileSeparator2, Me.smnuFileCreateEmptyProject, Me.smnuFileSeparator3, Me.smnuFileExportHTML, Me.smnuFileBuildWEBSite, Me.smnuFileExportMNU, Me.smnuFileSeparator4, Me.smnuFileScenery, Me.smnuFileSeparator5, Me.smnuFileTree, Me.smnuFileSeparator6, Me.smnuFileExit})
        Me.mnuFile.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'smnuFileNew
        '
        Me.smnuFileNew.Image = CType(resources.GetObject("smnuFileNew.Image"), System.Drawing.Image)
        Me.smnuFileNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.smnuFileNew.Name = "smnuFileNew"
        Me.smnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.smnuFileNew.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileNew.Text = "&New"
        '
        'smnuFileOpen
        '
        Me.smnuFileOpen.Image = CType(resources.GetObject("smnuFileOpen.Image"), System.Drawing.Image)
        Me.smnuFileOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.smnuFileOpen.Name = "smnuFileOpen"
        Me.smnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.smnuFileOpen.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileOpen.Text = "&Open"
        '
        'smnuFileSeparator1
        '
        Me.smnuFileSeparator1.Name = "smnuFileSeparator1"
        Me.smnuFileSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileSave
        '
        Me.smnuFileSave.Image = CType(resources.GetObject("smnuFileSave.Image"), System.Drawing.Image)
        Me.smnuFileSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.smnuFileSave.Name = "smnuFileSave"
        Me.smnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.smnuFileSave.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileSave.Text = "&Save"
        '
        'smnuFileSaveAs
        '
        Me.smnuFileSaveAs.Name = "smnuFileSaveAs"
        Me.smnuFileSaveAs.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileSaveAs.Text = "Save &As"
        '
        'smnuFileSaveAll
        '
        Me.smnuFileSaveAll.Image = CType(resources.GetObject("smnuFileSaveAll.Image"), System.Drawing.Image)
        Me.smnuFileSaveAll.Name = "smnuFileSaveAll"
        Me.smnuFileSaveAll.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileSaveAll.Text = "Save All"
        '
        'smnuFileSeparator2
        '
        Me.smnuFileSeparator2.Name = "smnuFileSeparator2"
        Me.smnuFileSeparator2.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileCreateEmptyProject
        '
        Me.smnuFileCreateEmptyProject.Image = CType(resources.GetObject("smnuFileCreateEmptyProject.Image"), System.Drawing.Image)
        Me.smnuFileCreateEmptyProject.Name = "smnuFileCreateEmptyProject"
        Me.smnuFileCreateEmptyProject.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileCreateEmptyProject.Text = "Create Empty Site"
        '
        'smnuFileSeparator3
        '
        Me.smnuFileSeparator3.Name = "smnuFileSeparator3"
        Me.smnuFileSeparator3.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileExportHTML
        '
        Me.smnuFileExportHTML.Image = CType(resources.GetObject("smnuFileExportHTML.Image"), System.Drawing.Image)
        Me.smnuFileExportHTML.Name = "smnuFileExportHTML"
        Me.smnuFileExportHTML.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileExportHTML.Text = "Export HTML"
        '
        'smnuFileBuildWEBSite
        '
        Me.smnuFileBuildWEBSite.Image = CType(resources.GetObject("smnuFileBuildWEBSite.Image"), System.Drawing.Image)
        Me.smnuFileBuildWEBSite.Name = "smnuFileBuildWEBSite"
        Me.smnuFileBuildWEBSite.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileBuildWEBSite.Text = "Build WEB site"
        '
        'smnuFileExportMNU
        '
        Me.smnuFileExportMNU.Image = CType(resources.GetObject("smnuFileExportMNU.Image"), System.Drawing.Image)
        Me.smnuFileExportMNU.Name = "smnuFileExportMNU"
        Me.smnuFileExportMNU.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileExportMNU.Text = "Export Touch"
        Me.smnuFileExportMNU.Visible = False
        '
        'smnuFileSeparator4
        '
        Me.smnuFileSeparator4.Name = "smnuFileSeparator4"
        Me.smnuFileSeparator4.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileScenery
        '
        Me.smnuFileScenery.Image = CType(resources.GetObject("smnuFileScenery.Image"), System.Drawing.Image)
        Me.smnuFileScenery.Name = "smnuFileScenery"
        Me.smnuFileScenery.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileScenery.Text = "Scenery"
        '
        'smnuFileSeparator5
        '
        Me.smnuFileSeparator5.Name = "smnuFileSeparator5"
        Me.smnuFileSeparator5.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileTree
        '
        Me.smnuFileTree.Image = CType(resources.GetObject("smnuFileTree.Image"), System.Drawing.Image)
        Me.smnuFileTree.Name = "smnuFileTree"
        Me.smnuFileTree.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileTree.Text = "Project Tree"
        '
        'smnuFileSeparator6
        '
        Me.smnuFileSeparator6.Name = "smnuFileSeparator6"
        Me.smnuFileSeparator6.Size = New System.Drawing.Size(164, 6)
        '
        'smnuFileExit
        '
        Me.smnuFileExit.Name = "smnuFileExit"
        Me.smnuFileExit.Size = New System.Drawing.Size(167, 22)
        Me.smnuFileExit.Text = "E&xit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuOptionsProject, Me.smnuOptionsLanguage, Me.smnuOptionsLocked, Me.smnuOptionSeparator1, Me.smnuOptionsPollingTime, Me.smnuOptionsEnableCache, Me.smnuOptionsFullScreen, Me.smnuOptionsPageFrame, Me.smnuOptionsPageWidth, Me.smnuOptionsWaitIcons, Me.smnuOptionsHilightColor, Me.smnuOptionSystemBackgroundImage, Me.smnuOptionDFTouch2Skin})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'smnuOptionsProject
        '
        Me.smnuOptionsProject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuOptionsProjectWEBS, Me.smnuOptionsProjectDFCP4, Me.smnuOptionsProjectDFTouch2, Me.smnuOptionsProjectDFAPP})
        Me.smnuOptionsProject.Name = "smnuOptionsProject"
        Me.smnuOptionsProject.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsProject.Text = "Project"
        '
        'smnuOptionsProjectWEBS
        '
        Me.smnuOptionsProjectWEBS.Name = "smnuOptionsProjectWEBS"
        Me.smnuOptionsProjectWEBS.Size = New System.Drawing.Size(147, 22)
        Me.smnuOptionsProjectWEBS.Text = "WEBS/DFWEB"
        '
        'smnuOptionsProjectDFCP4
        '
        Me.smnuOptionsProjectDFCP4.Name = "smnuOptionsProjectDFCP4"
        Me.smnuOptionsProjectDFCP4.Size = New System.Drawing.Size(147, 22)
        Me.smnuOptionsProjectDFCP4.Text = "DFCP4"
        '
        'smnuOptionsProjectDFTouch2
        '
        Me.smnuOptionsProjectDFTouch2.Name = "smnuOptionsProjectDFTouch2"
        Me.smnuOptionsProjectDFTouch2.Size = New System.Drawing.Size(147, 22)
        Me.smnuOptionsProjectDFTouch2.Text = "DFTouch2"
        '
        'smnuOptionsProjectDFAPP
        '
        Me.smnuOptionsProjectDFAPP.Name = "smnuOptionsProjectDFAPP"
        Me.smnuOptionsProjectDFAPP.Size = New System.Drawing.Size(147, 22)
        Me.smnuOptionsProjectDFAPP.Text = "DFAPP"
        Me.smnuOptionsProjectDFAPP.Visible = False
        '
        'smnuOptionsLanguage
        '
        Me.smnuOptionsLanguage.Image = CType(resources.GetObject("smnuOptionsLanguage.Image"), System.Drawing.Image)
        Me.smnuOptionsLanguage.Name = "smnuOptionsLanguage"
        Me.smnuOptionsLanguage.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsLanguage.Text = "&Language..."
        '
        'smnuOptionsLocked
        '
        Me.smnuOptionsLocked.Image = CType(resources.GetObject("smnuOptionsLocked.Image"), System.Drawing.Image)
        Me.smnuOptionsLocked.Name = "smnuOptionsLocked"
        Me.smnuOptionsLocked.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsLocked.Text = "Lock Animations"
        '
        'smnuOptionSeparator1
        '
        Me.smnuOptionSeparator1.Name = "smnuOptionSeparator1"
        Me.smnuOptionSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'smnuOptionsPollingTime
        '
        Me.smnuOptionsPollingTime.Image = CType(resources.GetObject("smnuOptionsPollingTime.Image"), System.Drawing.Image)
        Me.smnuOptionsPollingTime.Name = "smnuOptionsPollingTime"
        Me.smnuOptionsPollingTime.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsPollingTime.Text = "Polling Time"
        '
        'smnuOptionsEnableCache
        '
        Me.smnuOptionsEnableCache.Image = CType(resources.GetObject("smnuOptionsEnableCache.Image"), System.Drawing.Image)
        Me.smnuOptionsEnableCache.Name = "smnuOptionsEnableCache"
        Me.smnuOptionsEnableCache.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsEnableCache.Text = "Enable Browser Cache"
        '
        'smnuOptionsFullScreen
        '
        Me.smnuOptionsFullScreen.Image = CType(resources.GetObject("smnuOptionsFullScreen.Image"), System.Drawing.Image)
        Me.smnuOptionsFullScreen.Name = "smnuOptionsFullScreen"
        Me.smnuOptionsFullScreen.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsFullScreen.Text = "iPhone/iPad Full Screen"
        '
        'smnuOptionsPageFrame
        '
        Me.smnuOptionsPageFrame.Name = "smnuOptionsPageFrame"
        Me.smnuOptionsPageFrame.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsPageFrame.Text = "Page Frame"
        Me.smnuOptionsPageFrame.Visible = False
        '
        'smnuOptionsPageWidth
        '
        Me.smnuOptionsPageWidth.Name = "smnuOptionsPageWidth"
        Me.smnuOptionsPageWidth.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsPageWidth.Text = "Page Width"
        Me.smnuOptionsPageWidth.Visible = False
        '
        'smnuOptionsWaitIcons
        '
        Me.smnuOptionsWaitIcons.Name = "smnuOptionsWaitIcons"
        Me.smnuOptionsWaitIcons.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsWaitIcons.Text = "Wait Icon"
        '
        'smnuOptionsHilightColor
        '
        Me.smnuOptionsHilightColor.Name = "smnuOptionsHilightColor"
        Me.smnuOptionsHilightColor.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionsHilightColor.Text = "Hilight Color"
        '
        'smnuOptionSystemBackgroundImage
        '
        Me.smnuOptionSystemBackgroundImage.Name = "smnuOptionSystemBackgroundImage"
        Me.smnuOptionSystemBackgroundImage.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionSystemBackgroundImage.Text = "System Background Image"
        Me.smnuOptionSystemBackgroundImage.Visible = False
        '
        'smnuOptionDFTouch2Skin
        '
        Me.smnuOptionDFTouch2Skin.Name = "smnuOptionDFTouch2Skin"
        Me.smnuOptionDFTouch2Skin.Size = New System.Drawing.Size(215, 22)
        Me.smnuOptionDFTouch2Skin.Text = "DFTouch2 Skin"
        '
        'mnuComm
        '
        Me.mnuComm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuCommEnable, Me.smnuCommDisable, Me.smnuCommSeparator1, Me.smnuCommProgramDFTouch2})
        Me.mnuComm.Name = "mnuComm"
        Me.mnuComm.Size = New System.Drawing.Size(106, 20)
        Me.mnuComm.Text = "&Communication"
        '
        'smnuCommEnable
        '
        Me.smnuCommEnable.Image = CType(resources.GetObject("smnuCommEnable.Image"), System.Drawing.Image)
        Me.smnuCommEnable.Name = "smnuCommEnable"
        Me.smnuCommEnable.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.smnuCommEnable.Size = New System.Drawing.Size(253, 22)
        Me.smnuCommEnable.Text = "&Enable Communication"
        '
        'smnuCommDisable
        '
        Me.smnuCommDisable.Image = CType(resources.GetObject("smnuCommDisable.Image"), System.Drawing.Image)
        Me.smnuCommDisable.Name = "smnuCommDisable"
        Me.smnuCommDisable.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.smnuCommDisable.Size = New System.Drawing.Size(253, 22)
        Me.smnuCommDisable.Text = "&Disable Communication"
        '
        'smnuCommSeparator1
        '
        Me.smnuCommSeparator1.Name = "smnuCommSeparator1"
        Me.smnuCommSeparator1.Size = New System.Drawing.Size(250, 6)
        '
        'smnuCommProgramDFTouch2
        '
        Me.smnuCommProgramDFTouch2.Image = CType(resources.GetObject("smnuCommProgramDFTouch2.Image"), System.Drawing.Image)
        Me.smnuCommProgramDFTouch2.Name = "smnuCommProgramDFTouch2"
        Me.smnuCommProgramDFTouch2.Size = New System.Drawing.Size(253, 22)
        Me.smnuCommProgramDFTouch2.Text = "Program DFTouch2"
        '
        'mnuConfiguration
        '
        Me.mnuConfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuConfigurationDFWEB, Me.smnuConfigurationDFTouch2, Me.smnuConfigurationEvents, Me.smnuConfigurationScheduler, Me.smnuConfigurationClima})
        Me.mnuConfiguration.Name = "mnuConfiguration"
        Me.mnuConfiguration.Size = New System.Drawing.Size(93, 20)
        Me.mnuConfiguration.Text = "&Configuration"
        '
        'smnuConfigurationDFWEB
        '
        Me.smnuConfigurationDFWEB.Image = CType(resources.GetObject("smnuConfigurationDFWEB.Image"), System.Drawing.Image)
        Me.smnuConfigurationDFWEB.Name = "smnuConfigurationDFWEB"
        Me.smnuConfigurationDFWEB.Size = New System.Drawing.Size(217, 22)
        Me.smnuConfigurationDFWEB.Text = "&Configuration DFWEB ..."
        '
        'smnuConfigurationDFTouch2
        '
        Me.smnuConfigurationDFTouch2.Image = CType(resources.GetObject("smnuConfigurationDFTouch2.Image"), System.Drawing.Image)
        Me.smnuConfigurationDFTouch2.Name = "smnuConfigurationDFTouch2"
        Me.smnuConfigurationDFTouch2.Size = New System.Drawing.Size(217, 22)
        Me.smnuConfigurationDFTouch2.Text = "Configuration DFTouch2 ..."
        '
        'smnuConfigurationEvents
        '
        Me.smnuConfigurationEvents.Image = CType(resources.GetObject("smnuConfigurationEvents.Image"), System.Drawing.Image)
        Me.smnuConfigurationEvents.Name = "smnuConfigurationEvents"
        Me.smnuConfigurationEvents.Size = New System.Drawing.Size(217, 22)
        Me.smnuConfigurationEvents.Text = "Events"
        '
        'smnuConfigurationScheduler
        '
        Me.smnuConfigurationScheduler.Image = CType(resources.GetObject("smnuConfigurationScheduler.Image"), System.Drawing.Image)
        Me.smnuConfigurationScheduler.Name = "smnuConfigurationScheduler"
        Me.smnuConfigurationScheduler.Size = New System.Drawing.Size(217, 22)
        Me.smnuConfigurationScheduler.Text = "Scheduler"
        '
        'smnuConfigurationClima
        '
        Me.smnuConfigurationClima.Image = CType(resources.GetObject("smnuConfigurationClima.Image"), System.Drawing.Image)
        Me.smnuConfigurationClima.Name = "smnuConfigurationClima"
        Me.smnuConfigurationClima.Size = New System.Drawing.Size(217, 22)
        Me.smnuConfigurationClima.Text = "Clima"
        '
        'mnuWindows
        '
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuWindowsCascade, Me.smnuWindowsTileVertical, Me.smnuWindowsTileHorizontal, Me.smnuWindowsCloseAll})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(68, 20)
        Me.mnuWindows.Text = "&Windows"
        '
        'smnuWindowsCascade
        '
        Me.smnuWindowsCascade.Image = CType(resources.GetObject("smnuWindowsCascade.Image"), System.Drawing.Image)
        Me.smnuWindowsCascade.Name = "smnuWindowsCascade"
        Me.smnuWindowsCascade.Size = New System.Drawing.Size(152, 22)
        Me.smnuWindowsCascade.Text = "&Cascade"
        '
        'smnuWindowsTileVertical
        '
        Me.smnuWindowsTileVertical.Image = CType(resources.GetObject("smnuWindowsTileVertical.Image"), System.Drawing.Image)
        Me.smnuWindowsTileVertical.Name = "smnuWindowsTileVertical"
        Me.smnuWindowsTileVertical.Size = New System.Drawing.Size(152, 22)
        Me.smnuWindowsTileVertical.Text = "Tile &Vertical"
        '
        'smnuWindowsTileHorizontal
        '
        Me.smnuWindowsTileHorizontal.Image = CType(resources.GetObject("smnuWindowsTileHorizontal.Image"), System.Drawing.Image)
        Me.smnuWindowsTileHorizontal.Name = "smnuWindowsTileHorizontal"
        Me.smnuWindowsTileHorizontal.Size = New System.Drawing.Size(152, 22)
        Me.smnuWindowsTileHorizontal.Text = "Tile &Horizontal"
        '
        'smnuWindowsCloseAll
        '
        Me.smnuWindowsCloseAll.Image = CType(resources.GetObject("smnuWindowsCloseAll.Image"), System.Drawing.Image)
        Me.smnuWindowsCloseAll.Name = "smnuWindowsCloseAll"
        Me.smnuWindowsCloseAll.Size = New System.Drawing.Size(152, 22)
        Me.smnuWindowsCloseAll.Text = "C&lose All"
        '
        'mnuTest
        '
        Me.mnuTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuTestLogger, Me.smnuTestCreatePPFFile, Me.smnuTestImportDFCPSite})
        Me.mnuTest.Name = "mnuTest"
        Me.mnuTest.Size = New System.Drawing.Size(41, 20)
        Me.mnuTest.Text = "&Test"
        Me.mnuTest.Visible = False
        '
        'smnuTestLogger
        '
        Me.smnuTestLogger.Image = CType(resources.GetObject("smnuTestLogger.Image"), System.Drawing.Image)
        Me.smnuTestLogger.Name = "smnuTestLogger"
        Me.smnuTestLogger.Size = New System.Drawing.Size(163, 22)
        Me.smnuTestLogger.Text = "Serial &Logger"
        '
        'smnuTestCreatePPFFile
        '
        Me.smnuTestCreatePPFFile.Name = "smnuTestCreatePPFFile"
        Me.smnuTestCreatePPFFile.Size = New System.Drawing.Size(163, 22)
        Me.smnuTestCreatePPFFile.Text = "Create PPF file"
        '
        'smnuTestImportDFCPSite
        '
        Me.smnuTestImportDFCPSite.Name = "smnuTestImportDFCPSite"
        Me.smnuTestImportDFCPSite.Size = New System.Drawing.Size(163, 22)
        Me.smnuTestImportDFCPSite.Text = "Import DFCP site"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuHelpGuide, Me.smnuHelpApp, Me.ToolStripMenuItem1, Me.smnuHelpRelease, Me.smnuHelpSeparator1, Me.smnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'smnuHelpGuide
        '
        Me.smnuHelpGuide.Name = "smnuHelpGuide"
        Me.smnuHelpGuide.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.smnuHelpGuide.Size = New System.Drawing.Size(152, 22)
        Me.smnuHelpGuide.Text = "Guida"
        '
        'smnuHelpApp
        '
        Me.smnuHelpApp.Name = "smnuHelpApp"
        Me.smnuHelpApp.Size = New System.Drawing.Size(152, 22)
        Me.smnuHelpApp.Text = "iTeleDomino"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'smnuHelpRelease
        '
        Me.smnuHelpRelease.Name = "smnuHelpRelease"
        Me.smnuHelpRelease.Size = New System.Drawing.Size(152, 22)
        Me.smnuHelpRelease.Text = "Release Notes"
        '
        'smnuHelpSeparator1
        '
        Me.smnuHelpSeparator1.Name = "smnuHelpSeparator1"
        Me.smnuHelpSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'smnuHelpAbout
        '
        Me.smnuHelpAbout.Name = "smnuHelpAbout"
        Me.smnuHelpAbout.ShowShortcutKeys = False
        Me.smnuHelpAbout.Size = New System.Drawing.Size(152, 22)
        Me.smnuHelpAbout.Text = "&About..."
        '
        'tbGraphics
        '
        Me.tbGraphics.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFileNew, Me.tsbFileOpen, Me.tsbFileSave, Me.tsbFileSaveAll, Me.tsbSeparator1, Me.tsbFileCreateEmptyProject, Me.tsbSeparator2, Me.tsbFileExportHTML, Me.tsbFileBuildWEBSite, Me.tsbFileExportMNU, Me.tsbProgramDFTouch2, Me.tsbSeparator3, Me.tsbFileScenery, Me.tsbSeparator4, Me.tsbFileTree, Me.tsbSeparator5, Me.tsbLanguage, Me.tsbPolling, Me.tsbCache, Me.tsbLocked, Me.tsbFullScreen, Me.tsbSeparator6, Me.tsbCommEnable, Me.tsbCommDisable, Me.tsbSeparator7, Me.tsbDFWeb, Me.tsbDFTouch2, Me.tsbEvents, Me.tsbScheduler, Me.tsbClima, Me.tsbSeparator8, Me.tsbFontName, Me.tsbFontSize, Me.tsbFontBold, Me.tsbFontItalic, Me.tsbFontColor, Me.tsbSetFont, Me.tsbSeparator9, Me.tsbWindowsCascade, Me.tsbWindowsTileVertical, Me.tsbWindowsTileHorizontal, Me.tsbCloseAll, Me.tsbSeparator10, Me.tsbLogger, Me.ToolStripSeparator1, Me.tsbApp})
        Me.tbGraphics.Location = New System.Drawing.Point(0, 24)
        Me.tbGraphics.Name = "tbGraphics"
        Me.tbGraphics.Size = New System.Drawing.Size(713, 25)
        Me.tbGraphics.TabIndex = 1
        Me.tbGraphics.Text = "ToolStrip"
        '
        'tsbFileNew
        '
        Me.tsbFileNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileNew.Image = CType(resources.GetObject("tsbFileNew.Image"), System.Drawing.Image)
        Me.tsbFileNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbFileNew.Name = "tsbFileNew"
        Me.tsbFileNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileNew.Text = "New"
        '
        'tsbFileOpen
        '
        Me.tsbFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileOpen.Image = CType(resources.GetObject("tsbFileOpen.Image"), System.Drawing.Image)
        Me.tsbFileOpen.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbFileOpen.Name = "tsbFileOpen"
        Me.tsbFileOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileOpen.Text = "Open"
        '
        'tsbFileSave
        '
        Me.tsbFileSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileSave.Image = CType(resources.GetObject("tsbFileSave.Image"), System.Drawing.Image)
        Me.tsbFileSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbFileSave.Name = "tsbFileSave"
        Me.tsbFileSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileSave.Text = "Save"
        '
        'tsbFileSaveAll
        '
        Me.tsbFileSaveAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileSaveAll.Image = CType(resources.GetObject("tsbFileSaveAll.Image"), System.Drawing.Image)
        Me.tsbFileSaveAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileSaveAll.Name = "tsbFileSaveAll"
        Me.tsbFileSaveAll.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileSaveAll.Text = "Save All"
        '
        'tsbSeparator1
        '
        Me.tsbSeparator1.Name = "tsbSeparator1"
        Me.tsbSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFileCreateEmptyProject
        '
        Me.tsbFileCreateEmptyProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileCreateEmptyProject.Image = CType(resources.GetObject("tsbFileCreateEmptyProject.Image"), System.Drawing.Image)
        Me.tsbFileCreateEmptyProject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileCreateEmptyProject.Name = "tsbFileCreateEmptyProject"
        Me.tsbFileCreateEmptyProject.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileCreateEmptyProject.Text = "Create Empy Site"
        '
        'tsbSeparator2
        '
        Me.tsbSeparator2.Name = "tsbSeparator2"
        Me.tsbSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFileExportHTML
        '
        Me.tsbFileExportHTML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileExportHTML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsbFileExportHTML.Image = CType(resources.GetObject("tsbFileExportHTML.Image"), System.Drawing.Image)
        Me.tsbFileExportHTML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileExportHTML.Name = "tsbFileExportHTML"
        Me.tsbFileExportHTML.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileExportHTML.Text = "Export HTML"
        '
        'tsbFileBuildWEBSite
        '
        Me.tsbFileBuildWEBSite.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileBuildWEBSite.Image = CType(resources.GetObject("tsbFileBuildWEBSite.Image"), System.Drawing.Image)
        Me.tsbFileBuildWEBSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileBuildWEBSite.Name = "tsbFileBuildWEBSite"
        Me.tsbFileBuildWEBSite.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileBuildWEBSite.Text = "Build WES Site"
        '
        'tsbFileExportMNU
        '
        Me.tsbFileExportMNU.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileExportMNU.Image = CType(resources.GetObject("tsbFileExportMNU.Image"), System.Drawing.Image)
        Me.tsbFileExportMNU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileExportMNU.Name = "tsbFileExportMNU"
        Me.tsbFileExportMNU.Size = New System.Drawing.Size(23, 24)
        Me.tsbFileExportMNU.Text = "Export MNU"
        Me.tsbFileExportMNU.Visible = False
        '
        'tsbProgramDFTouch2
        '
        Me.tsbProgramDFTouch2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbProgramDFTouch2.Image = CType(resources.GetObject("tsbProgramDFTouch2.Image"), System.Drawing.Image)
        Me.tsbProgramDFTouch2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProgramDFTouch2.Name = "tsbProgramDFTouch2"
        Me.tsbProgramDFTouch2.Size = New System.Drawing.Size(23, 22)
        Me.tsbProgramDFTouch2.Text = "Program DFTouch2"
        '
        'tsbSeparator3
        '
        Me.tsbSeparator3.Name = "tsbSeparator3"
        Me.tsbSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFileScenery
        '
        Me.tsbFileScenery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileScenery.Image = CType(resources.GetObject("tsbFileScenery.Image"), System.Drawing.Image)
        Me.tsbFileScenery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileScenery.Name = "tsbFileScenery"
        Me.tsbFileScenery.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileScenery.Text = "Scenery"
        '
        'tsbSeparator4
        '
        Me.tsbSeparator4.Name = "tsbSeparator4"
        Me.tsbSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFileTree
        '
        Me.tsbFileTree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileTree.Image = CType(resources.GetObject("tsbFileTree.Image"), System.Drawing.Image)
        Me.tsbFileTree.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileTree.Name = "tsbFileTree"
        Me.tsbFileTree.Size = New System.Drawing.Size(23, 22)
        Me.tsbFileTree.Text = "Project Tree"
        '
        'tsbSeparator5
        '
        Me.tsbSeparator5.Name = "tsbSeparator5"
        Me.tsbSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbLanguage
        '
        Me.tsbLanguage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLanguage.Image = CType(resources.GetObject("tsbLanguage.Image"), System.Drawing.Image)
        Me.tsbLanguage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLanguage.Name = "tsbLanguage"
        Me.tsbLanguage.Size = New System.Drawing.Size(23, 22)
        Me.tsbLanguage.Text = "Language"
        '
        'tsbPolling
        '
        Me.tsbPolling.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPolling.Image = CType(resources.GetObject("tsbPolling.Image"), System.Drawing.Image)
        Me.tsbPolling.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPolling.Name = "tsbPolling"
        Me.tsbPolling.Size = New System.Drawing.Size(23, 22)
        Me.tsbPolling.Text = "ToolStripButton1"
        '
        'tsbCache
        '
        Me.tsbCache.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCache.Image = CType(resources.GetObject("tsbCache.Image"), System.Drawing.Image)
        Me.tsbCache.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCache.Name = "tsbCache"
        Me.tsbCache.Size = New System.Drawing.Size(23, 22)
        Me.tsbCache.Text = "ToolStripButton1"
        '
        'tsbLocked
        '
        Me.tsbLocked.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLocked.Image = CType(resources.GetObject("tsbLocked.Image"), System.Drawing.Image)
        Me.tsbLocked.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLocked.Name = "tsbLocked"
        Me.tsbLocked.Size = New System.Drawing.Size(23, 22)
        Me.tsbLocked.Text = "Lock Animations"
        '
        'tsbFullScreen
        '
        Me.tsbFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFullScreen.Image = CType(resources.GetObject("tsbFullScreen.Image"), System.Drawing.Image)
        Me.tsbFullScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFullScreen.Name = "tsbFullScreen"
        Me.tsbFullScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbFullScreen.Text = "Full Screen"
        '
        'tsbSeparator6
        '
        Me.tsbSeparator6.Name = "tsbSeparator6"
        Me.tsbSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCommEnable
        '
        Me.tsbCommEnable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCommEnable.Image = CType(resources.GetObject("tsbCommEnable.Image"), System.Drawing.Image)
        Me.tsbCommEnable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCommEnable.Name = "tsbCommEnable"
        Me.tsbCommEnable.Size = New System.Drawing.Size(23, 22)
        Me.tsbCommEnable.Text = "Comm Enable"
        '
        'tsbCommDisable
        '
        Me.tsbCommDisable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCommDisable.Image = CType(resources.GetObject("tsbCommDisable.Image"), System.Drawing.Image)
        Me.tsbCommDisable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCommDisable.Name = "tsbCommDisable"
        Me.tsbCommDisable.Size = New System.Drawing.Size(23, 22)
        Me.tsbCommDisable.Text = "Comm Disable"
        '
        'tsbSeparator7
        '
        Me.tsbSeparator7.Name = "tsbSeparator7"
        Me.tsbSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDFWeb
        '
        Me.tsbDFWeb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFWeb.Image = CType(resources.GetObject("tsbDFWeb.Image"), System.Drawing.Image)
        Me.tsbDFWeb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFWeb.Name = "tsbDFWeb"
        Me.tsbDFWeb.Size = New System.Drawing.Size(23, 22)
        Me.tsbDFWeb.Text = "ToolStripButton2"
        '
        'tsbDFTouch2
        '
        Me.tsbDFTouch2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFTouch2.Image = CType(resources.GetObject("tsbDFTouch2.Image"), System.Drawing.Image)
        Me.tsbDFTouch2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFTouch2.Name = "tsbDFTouch2"
        Me.tsbDFTouch2.Size = New System.Drawing.Size(23, 22)
        Me.tsbDFTouch2.Text = "DFTouch2"
        '
        'tsbEvents
        '
        Me.tsbEvents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEvents.Image = CType(resources.GetObject("tsbEvents.Image"), System.Drawing.Image)
        Me.tsbEvents.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEvents.Name = "tsbEvents"
        Me.tsbEvents.Size = New System.Drawing.Size(23, 22)
        Me.tsbEvents.Text = "ToolStripButton1"
        '
        'tsbScheduler
        '
        Me.tsbScheduler.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScheduler.Image = CType(resources.GetObject("tsbScheduler.Image"), System.Drawing.Image)
        Me.tsbScheduler.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbScheduler.Name = "tsbScheduler"
        Me.tsbScheduler.Size = New System.Drawing.Size(23, 22)
        Me.tsbScheduler.Text = "Scheduler"
        '
        'tsbClima
        '
        Me.tsbClima.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClima.Image = CType(resources.GetObject("tsbClima.Image"), System.Drawing.Image)
        Me.tsbClima.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClima.Name = "tsbClima"
        Me.tsbClima.Size = New System.Drawing.Size(23, 22)
        Me.tsbClima.Text = "Clima"
        '
        'tsbSeparator8
        '
        Me.tsbSeparator8.Name = "tsbSeparator8"
        Me.tsbSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFontName
        '
        Me.tsbFontName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tsbFontName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tsbFontName.AutoSize = False
        Me.tsbFontName.DropDownHeight = 200
        Me.tsbFontName.IntegralHeight = False
        Me.tsbFontName.MaxDropDownItems = 16
        Me.tsbFontName.Name = "tsbFontName"
        Me.tsbFontName.Size = New System.Drawing.Size(150, 23)
        Me.tsbFontName.Sorted = True
        Me.tsbFontName.Visible = False
        '
        'tsbFontSize
        '
        Me.tsbFontSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tsbFontSize.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tsbFontSize.AutoSize = False
        Me.tsbFontSize.MaxLength = 2
        Me.tsbFontSize.Name = "tsbFontSize"
        Me.tsbFontSize.Size = New System.Drawing.Size(50, 23)
        Me.tsbFontSize.Visible = False
        '
        'tsbFontBold
        '
        Me.tsbFontBold.CheckOnClick = True
        Me.tsbFontBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFontBold.Image = CType(resources.GetObject("tsbFontBold.Image"), System.Drawing.Image)
        Me.tsbFontBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFontBold.Name = "tsbFontBold"
        Me.tsbFontBold.Size = New System.Drawing.Size(23, 22)
        Me.tsbFontBold.Text = "Bold"
        Me.tsbFontBold.Visible = False
        '
        'tsbFontItalic
        '
        Me.tsbFontItalic.CheckOnClick = True
        Me.tsbFontItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFontItalic.Image = CType(resources.GetObject("tsbFontItalic.Image"), System.Drawing.Image)
        Me.tsbFontItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFontItalic.Name = "tsbFontItalic"
        Me.tsbFontItalic.Size = New System.Drawing.Size(23, 22)
        Me.tsbFontItalic.Text = "Italic"
        Me.tsbFontItalic.Visible = False
        '
        'tsbFontColor
        '
        Me.tsbFontColor.BackColor = System.Drawing.Color.White
        Me.tsbFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFontColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsbFontColor.Image = CType(resources.GetObject("tsbFontColor.Image"), System.Drawing.Image)
        Me.tsbFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFontColor.Name = "tsbFontColor"
        Me.tsbFontColor.Size = New System.Drawing.Size(23, 22)
        Me.tsbFontColor.Text = "Font Color"
        Me.tsbFontColor.Visible = False
        '
        'tsbSetFont
        '
        Me.tsbSetFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSetFont.Image = CType(resources.GetObject("tsbSetFont.Image"), System.Drawing.Image)
        Me.tsbSetFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSetFont.Name = "tsbSetFont"
        Me.tsbSetFont.Size = New System.Drawing.Size(23, 22)
        Me.tsbSetFont.Text = "Set Font"
        Me.tsbSetFont.Visible = False
        '
        'tsbSeparator9
        '
        Me.tsbSeparator9.Name = "tsbSeparator9"
        Me.tsbSeparator9.Size = New System.Drawing.Size(6, 25)
        Me.tsbSeparator9.Visible = False
        '
        'tsbWindowsCascade
        '
        Me.tsbWindowsCascade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWindowsCascade.Image = CType(resources.GetObject("tsbWindowsCascade.Image"), System.Drawing.Image)
        Me.tsbWindowsCascade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWindowsCascade.Name = "tsbWindowsCascade"
        Me.tsbWindowsCascade.Size = New System.Drawing.Size(23, 22)
        Me.tsbWindowsCascade.Text = "Cascade"
        '
        'tsbWindowsTileVertical
        '
        Me.tsbWindowsTileVertical.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWindowsTileVertical.Image = CType(resources.GetObject("tsbWindowsTileVertical.Image"), System.Drawing.Image)
        Me.tsbWindowsTileVertical.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWindowsTileVertical.Name = "tsbWindowsTileVertical"
        Me.tsbWindowsTileVertical.Size = New System.Drawing.Size(23, 22)
        Me.tsbWindowsTileVertical.Text = "Tile Vertical"
        '
        'tsbWindowsTileHorizontal
        '
        Me.tsbWindowsTileHorizontal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWindowsTileHorizontal.Image = CType(resources.GetObject("tsbWindowsTileHorizontal.Image"), System.Drawing.Image)
        Me.tsbWindowsTileHorizontal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWindowsTileHorizontal.Name = "tsbWindowsTileHorizontal"
        Me.tsbWindowsTileHorizontal.Size = New System.Drawing.Size(23, 22)
        Me.tsbWindowsTileHorizontal.Text = "Tile Horizontal"
        '
        'tsbCloseAll
        '
        Me.tsbCloseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCloseAll.Image = CType(resources.GetObject("tsbCloseAll.Image"), System.Drawing.Image)
        Me.tsbCloseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCloseAll.Name = "tsbCloseAll"
        Me.tsbCloseAll.Size = New System.Drawing.Size(23, 22)
        Me.tsbCloseAll.Text = "ToolStripButton1"
        '
        'tsbSeparator10
        '
        Me.tsbSeparator10.Name = "tsbSeparator10"
        Me.tsbSeparator10.Size = New System.Drawing.Size(6, 25)
        Me.tsbSeparator10.Visible = False
        '
        'tsbLogger
        '
        Me.tsbLogger.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLogger.Image = CType(resources.GetObject("tsbLogger.Image"), System.Drawing.Image)
        Me.tsbLogger.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogger.Name = "tsbLogger"
        Me.tsbLogger.Size = New System.Drawing.Size(23, 22)
        Me.tsbLogger.Text = "ToolStripButton1"
        Me.tsbLogger.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbApp
        '
        Me.tsbApp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbApp.Image = CType(resources.GetObject("tsbApp.Image"), System.Drawing.Image)
        Me.tsbApp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbApp.Name = "tsbApp"
        Me.tsbApp.Size = New System.Drawing.Size(23, 22)
        Me.tsbApp.Text = "iTeleDomino"
        '
        'sbStatus
        '
        Me.sbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbProject, Me.sbCom, Me.sbLocked, Me.sbCache, Me.sbFullScreen, Me.sbPolling, Me.sbSnap, Me.sbUsb})
        Me.sbStatus.Location = New System.Drawing.Point(0, 565)
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.ShowItemToolTips = True
        Me.sbStatus.Size = New System.Drawing.Size(713, 22)
        Me.sbStatus.TabIndex = 2
        Me.sbStatus.Text = "Unlocked"
        '
        'sbProject
        '
        Me.sbProject.AutoSize = False
        Me.sbProject.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbProject.Name = "sbProject"
        Me.sbProject.Size = New System.Drawing.Size(100, 17)
        Me.sbProject.Text = "WEBS/DFWEB"
        '
        'sbCom
        '
        Me.sbCom.AutoSize = False
        Me.sbCom.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbCom.Name = "sbCom"
        Me.sbCom.Size = New System.Drawing.Size(300, 17)
        Me.sbCom.Text = "-"
        '
        'sbLocked
        '
        Me.sbLocked.AutoSize = False
        Me.sbLocked.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbLocked.Name = "sbLocked"
        Me.sbLocked.Size = New System.Drawing.Size(100, 17)
        Me.sbLocked.Text = "Unlocked"
        '
        'sbCache
        '
        Me.sbCache.AutoSize = False
        Me.sbCache.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbCache.Name = "sbCache"
        Me.sbCache.Size = New System.Drawing.Size(100, 17)
        Me.sbCache.Text = "Cache disabled"
        '
        'sbFullScreen
        '
        Me.sbFullScreen.AutoSize = False
        Me.sbFullScreen.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbFullScreen.Name = "sbFullScreen"
        Me.sbFullScreen.Size = New System.Drawing.Size(100, 17)
        Me.sbFullScreen.Text = "Full Screen"
        '
        'sbPolling
        '
        Me.sbPolling.AutoSize = False
        Me.sbPolling.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbPolling.Name = "sbPolling"
        Me.sbPolling.Size = New System.Drawing.Size(100, 17)
        Me.sbPolling.Text = "0.5 sec"
        '
        'sbSnap
        '
        Me.sbSnap.AutoSize = False
        Me.sbSnap.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbSnap.Name = "sbSnap"
        Me.sbSnap.Size = New System.Drawing.Size(120, 17)
        Me.sbSnap.Text = "Unsnapped"
        '
        'sbUsb
        '
        Me.sbUsb.AutoSize = False
        Me.sbUsb.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbUsb.Name = "sbUsb"
        Me.sbUsb.Size = New System.Drawing.Size(120, 17)
        Me.sbUsb.Text = "USB Enabled"
        '
        'tmrPoll
        '
        Me.tmrPoll.Enabled = True
        Me.tmrPoll.Interval = 20
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'pctTargetDFAPP
        '
        Me.pctTargetDFAPP.Image = CType(resources.GetObject("pctTargetDFAPP.Image"), System.Drawing.Image)
        Me.pctTargetDFAPP.Location = New System.Drawing.Point(345, 245)
        Me.pctTargetDFAPP.Name = "pctTargetDFAPP"
        Me.pctTargetDFAPP.Size = New System.Drawing.Size(256, 32)
        Me.pctTargetDFAPP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctTargetDFAPP.TabIndex = 6
        Me.pctTargetDFAPP.TabStop = False
        Me.pctTargetDFAPP.Visible = False
        '
        'pctTargetDFTouch2
        '
        Me.pctTargetDFTouch2.Image = CType(resources.GetObject("pctTargetDFTouch2.Image"), System.Drawing.Image)
        Me.pctTargetDFTouch2.Location = New System.Drawing.Point(345, 204)
        Me.pctTargetDFTouch2.Name = "pctTargetDFTouch2"
        Me.pctTargetDFTouch2.Size = New System.Drawing.Size(256, 32)
        Me.pctTargetDFTouch2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctTargetDFTouch2.TabIndex = 7
        Me.pctTargetDFTouch2.TabStop = False
        Me.pctTargetDFTouch2.Visible = False
        '
        'pctTargetWEBS
        '
        Me.pctTargetWEBS.Image = CType(resources.GetObject("pctTargetWEBS.Image"), System.Drawing.Image)
        Me.pctTargetWEBS.Location = New System.Drawing.Point(345, 164)
        Me.pctTargetWEBS.Name = "pctTargetWEBS"
        Me.pctTargetWEBS.Size = New System.Drawing.Size(256, 32)
        Me.pctTargetWEBS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctTargetWEBS.TabIndex = 8
        Me.pctTargetWEBS.TabStop = False
        Me.pctTargetWEBS.Visible = False
        '
        'pctTargetDFCP4
        '
        Me.pctTargetDFCP4.Image = CType(resources.GetObject("pctTargetDFCP4.Image"), System.Drawing.Image)
        Me.pctTargetDFCP4.Location = New System.Drawing.Point(345, 285)
        Me.pctTargetDFCP4.Name = "pctTargetDFCP4"
        Me.pctTargetDFCP4.Size = New System.Drawing.Size(256, 32)
        Me.pctTargetDFCP4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctTargetDFCP4.TabIndex = 10
        Me.pctTargetDFCP4.TabStop = False
        Me.pctTargetDFCP4.Visible = False
        '
        'mdiGraphics
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(713, 587)
        Me.Controls.Add(Me.pctTargetDFCP4)
        Me.Controls.Add(Me.pctTargetWEBS)
        Me.Controls.Add(Me.pctTargetDFTouch2)
        Me.Controls.Add(Me.pctTargetDFAPP)
        Me.Controls.Add(Me.tbGraphics)
        Me.Controls.Add(Me.mnuGraphics)
        Me.Controls.Add(Me.sbStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuGraphics
        Me.Name = "mdiGraphics"
        Me.Text = "BDGraph"
        Me.mnuGraphics.ResumeLayout(False)
        Me.mnuGraphics.PerformLayout()
        Me.tbGraphics.ResumeLayout(False)
        Me.tbGraphics.PerformLayout()
        Me.sbStatus.ResumeLayout(False)
        Me.sbStatus.PerformLayout()
        CType(Me.pctTargetDFAPP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctTargetDFTouch2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctTargetWEBS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctTargetDFCP4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

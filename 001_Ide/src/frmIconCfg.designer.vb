Partial Class frmIconCfg
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpGenericModules = New System.Windows.Forms.GroupBox
        Me.optAO = New System.Windows.Forms.RadioButton
        Me.optDO = New System.Windows.Forms.RadioButton
        Me.optAI = New System.Windows.Forms.RadioButton
        Me.optDI = New System.Windows.Forms.RadioButton
        Me.grpSpecificModules = New System.Windows.Forms.GroupBox
        Me.optDF8RIT = New System.Windows.Forms.RadioButton
        Me.optDFTR = New System.Windows.Forms.RadioButton
        Me.optDFCT = New System.Windows.Forms.RadioButton
        Me.optDFDV = New System.Windows.Forms.RadioButton
        Me.optDFTP = New System.Windows.Forms.RadioButton
        Me.optDFCC = New System.Windows.Forms.RadioButton
        Me.optClock = New System.Windows.Forms.RadioButton
        Me.grpMisc = New System.Windows.Forms.GroupBox
        Me.chkPopup = New System.Windows.Forms.CheckBox
        Me.chkExecute = New System.Windows.Forms.CheckBox
        Me.chkCloseMap = New System.Windows.Forms.CheckBox
        Me.optNOP = New System.Windows.Forms.RadioButton
        Me.optScene = New System.Windows.Forms.RadioButton
        Me.optText = New System.Windows.Forms.RadioButton
        Me.optOpenMap = New System.Windows.Forms.RadioButton
        Me.grpAttributes = New System.Windows.Forms.GroupBox
        Me.chkBlinkText = New System.Windows.Forms.CheckBox
        Me.chkBlinkImage = New System.Windows.Forms.CheckBox
        Me.lblBuiltin = New System.Windows.Forms.Label
        Me.lblFileALT = New System.Windows.Forms.Label
        Me.lblFileON = New System.Windows.Forms.Label
        Me.lblFileOFF = New System.Windows.Forms.Label
        Me.btnRemoveALT = New System.Windows.Forms.Button
        Me.btnRemoveON = New System.Windows.Forms.Button
        Me.btnRemoveOFF = New System.Windows.Forms.Button
        Me.lblALT = New System.Windows.Forms.Label
        Me.lblON = New System.Windows.Forms.Label
        Me.lblOFF = New System.Windows.Forms.Label
        Me.btnBuiltIn = New System.Windows.Forms.Button
        Me.btnTextAttributes = New System.Windows.Forms.Button
        Me.txtALTDefaultFont = New System.Windows.Forms.TextBox
        Me.txtALT = New System.Windows.Forms.TextBox
        Me.txtONDefaultFont = New System.Windows.Forms.TextBox
        Me.txtON = New System.Windows.Forms.TextBox
        Me.txtOFFDefaultFont = New System.Windows.Forms.TextBox
        Me.txtOFF = New System.Windows.Forms.TextBox
        Me.chkWYSIWYG = New System.Windows.Forms.CheckBox
        Me.chkText = New System.Windows.Forms.CheckBox
        Me.chkImage = New System.Windows.Forms.CheckBox
        Me.btnLibraryALT = New System.Windows.Forms.Button
        Me.btnLibraryOFF = New System.Windows.Forms.Button
        Me.btnLibraryON = New System.Windows.Forms.Button
        Me.pctALT = New System.Windows.Forms.PictureBox
        Me.pctON = New System.Windows.Forms.PictureBox
        Me.pctOFF = New System.Windows.Forms.PictureBox
        Me.txtFullScale = New System.Windows.Forms.TextBox
        Me.txtZero = New System.Windows.Forms.TextBox
        Me.lblFullScale = New System.Windows.Forms.Label
        Me.lblZero = New System.Windows.Forms.Label
        Me.grpID = New System.Windows.Forms.GroupBox
        Me.txtChannel = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblCommon = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtPoint = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPoint = New System.Windows.Forms.Label
        Me.grpCommand = New System.Windows.Forms.GroupBox
        Me.optBitToggle = New System.Windows.Forms.RadioButton
        Me.optAuxCommand = New System.Windows.Forms.RadioButton
        Me.optPresetDlg = New System.Windows.Forms.RadioButton
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.optNoComm = New System.Windows.Forms.RadioButton
        Me.optPreset = New System.Windows.Forms.RadioButton
        Me.optDecrement = New System.Windows.Forms.RadioButton
        Me.btnAuxCommand = New System.Windows.Forms.Button
        Me.optIncrement = New System.Windows.Forms.RadioButton
        Me.optManClose = New System.Windows.Forms.RadioButton
        Me.optManOpen = New System.Windows.Forms.RadioButton
        Me.optStop = New System.Windows.Forms.RadioButton
        Me.optClose = New System.Windows.Forms.RadioButton
        Me.optOpen = New System.Windows.Forms.RadioButton
        Me.optReset = New System.Windows.Forms.RadioButton
        Me.optSet = New System.Windows.Forms.RadioButton
        Me.optPulse = New System.Windows.Forms.RadioButton
        Me.optTemporary = New System.Windows.Forms.RadioButton
        Me.optToggle = New System.Windows.Forms.RadioButton
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.lblFieldZero = New System.Windows.Forms.Label
        Me.txtFieldZero = New System.Windows.Forms.TextBox
        Me.txtFieldFullScale = New System.Windows.Forms.TextBox
        Me.lblFieldFullScale = New System.Windows.Forms.Label
        Me.optVirtual = New System.Windows.Forms.RadioButton
        Me.grpRange = New System.Windows.Forms.GroupBox
        Me.lblDigits = New System.Windows.Forms.Label
        Me.lblDecimals = New System.Windows.Forms.Label
        Me.txtDigits = New System.Windows.Forms.TextBox
        Me.txtDecimals = New System.Windows.Forms.TextBox
        Me.txtMask = New System.Windows.Forms.TextBox
        Me.lblMask = New System.Windows.Forms.Label
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.grpMaster = New System.Windows.Forms.GroupBox
        Me.optMemory = New System.Windows.Forms.RadioButton
        Me.optRegister = New System.Windows.Forms.RadioButton
        Me.grpAccess = New System.Windows.Forms.GroupBox
        Me.btnPassword = New System.Windows.Forms.Button
        Me.chkUser8 = New System.Windows.Forms.CheckBox
        Me.chkUser7 = New System.Windows.Forms.CheckBox
        Me.chkUser6 = New System.Windows.Forms.CheckBox
        Me.chkUser5 = New System.Windows.Forms.CheckBox
        Me.chkUser4 = New System.Windows.Forms.CheckBox
        Me.chkUser3 = New System.Windows.Forms.CheckBox
        Me.chkUser2 = New System.Windows.Forms.CheckBox
        Me.chkUser1 = New System.Windows.Forms.CheckBox
        Me.optRestricted = New System.Windows.Forms.RadioButton
        Me.optEveryone = New System.Windows.Forms.RadioButton
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpVisibleUsers = New System.Windows.Forms.GroupBox
        Me.chkVisibleUser4 = New System.Windows.Forms.CheckBox
        Me.chkVisibleUser3 = New System.Windows.Forms.CheckBox
        Me.chkVisibleUser2 = New System.Windows.Forms.CheckBox
        Me.chkVisibleUser1 = New System.Windows.Forms.CheckBox
        Me.chkVisibleUsera = New System.Windows.Forms.CheckBox
        Me.grpEnabledUsers = New System.Windows.Forms.GroupBox
        Me.chkEnabledUser4 = New System.Windows.Forms.CheckBox
        Me.chkEnabledUser3 = New System.Windows.Forms.CheckBox
        Me.chkEnabledUser2 = New System.Windows.Forms.CheckBox
        Me.chkEnabledUser1 = New System.Windows.Forms.CheckBox
        Me.chkEnabledUsera = New System.Windows.Forms.CheckBox
        Me.grpGenericModules.SuspendLayout()
        Me.grpSpecificModules.SuspendLayout()
        Me.grpMisc.SuspendLayout()
        Me.grpAttributes.SuspendLayout()
        CType(Me.pctALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctOFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpID.SuspendLayout()
        Me.grpCommand.SuspendLayout()
        Me.grpRange.SuspendLayout()
        Me.grpMaster.SuspendLayout()
        Me.grpAccess.SuspendLayout()
        Me.grpVisibleUsers.SuspendLayout()
        Me.grpEnabledUsers.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(600, 410)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(706, 410)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpGenericModules
        '
        Me.grpGenericModules.Controls.Add(Me.optAO)
        Me.grpGenericModules.Controls.Add(Me.optDO)
        Me.grpGenericModules.Controls.Add(Me.optAI)
        Me.grpGenericModules.Controls.Add(Me.optDI)
        Me.grpGenericModules.Location = New System.Drawing.Point(4, 4)
        Me.grpGenericModules.Name = "grpGenericModules"
        Me.grpGenericModules.Size = New System.Drawing.Size(140, 90)
        Me.grpGenericModules.TabIndex = 2
        Me.grpGenericModules.TabStop = False
        Me.grpGenericModules.Text = "Generic Modules"
        '
        'optAO
        '
        Me.optAO.AutoSize = True
        Me.optAO.Location = New System.Drawing.Point(16, 67)
        Me.optAO.Name = "optAO"
        Me.optAO.Size = New System.Drawing.Size(93, 17)
        Me.optAO.TabIndex = 3
        Me.optAO.TabStop = True
        Me.optAO.Tag = "64"
        Me.optAO.Text = "Analog Output"
        Me.optAO.UseVisualStyleBackColor = True
        '
        'optDO
        '
        Me.optDO.AutoSize = True
        Me.optDO.Location = New System.Drawing.Point(16, 50)
        Me.optDO.Name = "optDO"
        Me.optDO.Size = New System.Drawing.Size(89, 17)
        Me.optDO.TabIndex = 2
        Me.optDO.TabStop = True
        Me.optDO.Tag = "32"
        Me.optDO.Text = "Digital Output"
        Me.optDO.UseVisualStyleBackColor = True
        '
        'optAI
        '
        Me.optAI.AutoSize = True
        Me.optAI.Location = New System.Drawing.Point(16, 33)
        Me.optAI.Name = "optAI"
        Me.optAI.Size = New System.Drawing.Size(85, 17)
        Me.optAI.TabIndex = 1
        Me.optAI.TabStop = True
        Me.optAI.Tag = "48"
        Me.optAI.Text = "Analog Input"
        Me.optAI.UseVisualStyleBackColor = True
        '
        'optDI
        '
        Me.optDI.AutoSize = True
        Me.optDI.Location = New System.Drawing.Point(16, 16)
        Me.optDI.Name = "optDI"
        Me.optDI.Size = New System.Drawing.Size(81, 17)
        Me.optDI.TabIndex = 0
        Me.optDI.TabStop = True
        Me.optDI.Tag = "16"
        Me.optDI.Text = "Digital Input"
        Me.optDI.UseVisualStyleBackColor = True
        '
        'grpSpecificModules
        '
        Me.grpSpecificModules.Controls.Add(Me.optDF8RIT)
        Me.grpSpecificModules.Controls.Add(Me.optDFTR)
        Me.grpSpecificModules.Controls.Add(Me.optDFCT)
        Me.grpSpecificModules.Controls.Add(Me.optDFDV)
        Me.grpSpecificModules.Controls.Add(Me.optDFTP)
        Me.grpSpecificModules.Controls.Add(Me.optDFCC)
        Me.grpSpecificModules.Controls.Add(Me.optClock)
        Me.grpSpecificModules.Location = New System.Drawing.Point(4, 98)
        Me.grpSpecificModules.Name = "grpSpecificModules"
        Me.grpSpecificModules.Size = New System.Drawing.Size(140, 110)
        Me.grpSpecificModules.TabIndex = 3
        Me.grpSpecificModules.TabStop = False
        Me.grpSpecificModules.Text = "Specific DFxx Modules"
        '
        'optDF8RIT
        '
        Me.optDF8RIT.AutoSize = True
        Me.optDF8RIT.Location = New System.Drawing.Point(16, 33)
        Me.optDF8RIT.Name = "optDF8RIT"
        Me.optDF8RIT.Size = New System.Drawing.Size(77, 17)
        Me.optDF8RIT.TabIndex = 6
        Me.optDF8RIT.TabStop = True
        Me.optDF8RIT.Tag = "10"
        Me.optDF8RIT.Text = "8RIT / 4RI"
        Me.optDF8RIT.UseVisualStyleBackColor = True
        '
        'optDFTR
        '
        Me.optDFTR.AutoSize = True
        Me.optDFTR.Location = New System.Drawing.Point(80, 16)
        Me.optDFTR.Name = "optDFTR"
        Me.optDFTR.Size = New System.Drawing.Size(40, 17)
        Me.optDFTR.TabIndex = 1
        Me.optDFTR.TabStop = True
        Me.optDFTR.Tag = "52"
        Me.optDFTR.Text = "TR"
        Me.optDFTR.UseVisualStyleBackColor = True
        '
        'optDFCT
        '
        Me.optDFCT.AutoSize = True
        Me.optDFCT.Location = New System.Drawing.Point(16, 67)
        Me.optDFCT.Name = "optDFCT"
        Me.optDFCT.Size = New System.Drawing.Size(115, 17)
        Me.optDFCT.TabIndex = 3
        Me.optDFCT.TabStop = True
        Me.optDFCT.Tag = "175"
        Me.optDFCT.Text = "CT (Dig.) / iGLASS"
        Me.optDFCT.UseVisualStyleBackColor = True
        '
        'optDFDV
        '
        Me.optDFDV.AutoSize = True
        Me.optDFDV.Location = New System.Drawing.Point(16, 50)
        Me.optDFDV.Name = "optDFDV"
        Me.optDFDV.Size = New System.Drawing.Size(40, 17)
        Me.optDFDV.TabIndex = 2
        Me.optDFDV.TabStop = True
        Me.optDFDV.Tag = "243"
        Me.optDFDV.Text = "DV"
        Me.optDFDV.UseVisualStyleBackColor = True
        '
        'optDFTP
        '
        Me.optDFTP.AutoSize = True
        Me.optDFTP.Location = New System.Drawing.Point(16, 16)
        Me.optDFTP.Name = "optDFTP"
        Me.optDFTP.Size = New System.Drawing.Size(39, 17)
        Me.optDFTP.TabIndex = 0
        Me.optDFTP.TabStop = True
        Me.optDFTP.Tag = "36"
        Me.optDFTP.Text = "TP"
        Me.optDFTP.UseVisualStyleBackColor = True
        '
        'optDFCC
        '
        Me.optDFCC.AutoSize = True
        Me.optDFCC.Location = New System.Drawing.Point(77, 84)
        Me.optDFCC.Name = "optDFCC"
        Me.optDFCC.Size = New System.Drawing.Size(39, 17)
        Me.optDFCC.TabIndex = 5
        Me.optDFCC.TabStop = True
        Me.optDFCC.Tag = "95"
        Me.optDFCC.Text = "CC"
        Me.optDFCC.UseVisualStyleBackColor = True
        '
        'optClock
        '
        Me.optClock.AutoSize = True
        Me.optClock.Location = New System.Drawing.Point(16, 84)
        Me.optClock.Name = "optClock"
        Me.optClock.Size = New System.Drawing.Size(39, 17)
        Me.optClock.TabIndex = 4
        Me.optClock.TabStop = True
        Me.optClock.Tag = "15"
        Me.optClock.Text = "CK"
        Me.optClock.UseVisualStyleBackColor = True
        '
        'grpMisc
        '
        Me.grpMisc.Controls.Add(Me.chkPopup)
        Me.grpMisc.Controls.Add(Me.chkExecute)
        Me.grpMisc.Controls.Add(Me.chkCloseMap)
        Me.grpMisc.Controls.Add(Me.optNOP)
        Me.grpMisc.Controls.Add(Me.optScene)
        Me.grpMisc.Controls.Add(Me.optText)
        Me.grpMisc.Controls.Add(Me.optOpenMap)
        Me.grpMisc.Location = New System.Drawing.Point(4, 294)
        Me.grpMisc.Name = "grpMisc"
        Me.grpMisc.Size = New System.Drawing.Size(140, 139)
        Me.grpMisc.TabIndex = 5
        Me.grpMisc.TabStop = False
        Me.grpMisc.Text = "Misc"
        '
        'chkPopup
        '
        Me.chkPopup.AutoSize = True
        Me.chkPopup.Enabled = False
        Me.chkPopup.Location = New System.Drawing.Point(39, 66)
        Me.chkPopup.Name = "chkPopup"
        Me.chkPopup.Size = New System.Drawing.Size(57, 17)
        Me.chkPopup.TabIndex = 4
        Me.chkPopup.Text = "Popup"
        Me.chkPopup.UseVisualStyleBackColor = True
        '
        'chkExecute
        '
        Me.chkExecute.AutoSize = True
        Me.chkExecute.Enabled = False
        Me.chkExecute.Location = New System.Drawing.Point(39, 49)
        Me.chkExecute.Name = "chkExecute"
        Me.chkExecute.Size = New System.Drawing.Size(65, 17)
        Me.chkExecute.TabIndex = 4
        Me.chkExecute.Text = "Execute"
        Me.chkExecute.UseVisualStyleBackColor = True
        '
        'chkCloseMap
        '
        Me.chkCloseMap.AutoSize = True
        Me.chkCloseMap.Enabled = False
        Me.chkCloseMap.Location = New System.Drawing.Point(39, 33)
        Me.chkCloseMap.Name = "chkCloseMap"
        Me.chkCloseMap.Size = New System.Drawing.Size(89, 17)
        Me.chkCloseMap.TabIndex = 3
        Me.chkCloseMap.Text = "Close Current"
        Me.chkCloseMap.UseVisualStyleBackColor = True
        '
        'optNOP
        '
        Me.optNOP.AutoSize = True
        Me.optNOP.Location = New System.Drawing.Point(16, 117)
        Me.optNOP.Name = "optNOP"
        Me.optNOP.Size = New System.Drawing.Size(88, 17)
        Me.optNOP.TabIndex = 2
        Me.optNOP.TabStop = True
        Me.optNOP.Tag = "160"
        Me.optNOP.Text = "No Operation"
        Me.optNOP.UseVisualStyleBackColor = True
        '
        'optScene
        '
        Me.optScene.AutoSize = True
        Me.optScene.Location = New System.Drawing.Point(16, 99)
        Me.optScene.Name = "optScene"
        Me.optScene.Size = New System.Drawing.Size(56, 17)
        Me.optScene.TabIndex = 2
        Me.optScene.TabStop = True
        Me.optScene.Tag = "144"
        Me.optScene.Text = "Scene"
        Me.optScene.UseVisualStyleBackColor = True
        '
        'optText
        '
        Me.optText.AutoSize = True
        Me.optText.Location = New System.Drawing.Point(16, 81)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(46, 17)
        Me.optText.TabIndex = 1
        Me.optText.TabStop = True
        Me.optText.Tag = "80"
        Me.optText.Text = "Text"
        Me.optText.UseVisualStyleBackColor = True
        '
        'optOpenMap
        '
        Me.optOpenMap.AutoSize = True
        Me.optOpenMap.Location = New System.Drawing.Point(16, 15)
        Me.optOpenMap.Name = "optOpenMap"
        Me.optOpenMap.Size = New System.Drawing.Size(75, 17)
        Me.optOpenMap.TabIndex = 0
        Me.optOpenMap.TabStop = True
        Me.optOpenMap.Tag = "96"
        Me.optOpenMap.Text = "Open Map"
        Me.optOpenMap.UseVisualStyleBackColor = True
        '
        'grpAttributes
        '
        Me.grpAttributes.Controls.Add(Me.chkBlinkText)
        Me.grpAttributes.Controls.Add(Me.chkBlinkImage)
        Me.grpAttributes.Controls.Add(Me.lblBuiltin)
        Me.grpAttributes.Controls.Add(Me.lblFileALT)
        Me.grpAttributes.Controls.Add(Me.lblFileON)
        Me.grpAttributes.Controls.Add(Me.lblFileOFF)
        Me.grpAttributes.Controls.Add(Me.btnRemoveALT)
        Me.grpAttributes.Controls.Add(Me.btnRemoveON)
        Me.grpAttributes.Controls.Add(Me.btnRemoveOFF)
        Me.grpAttributes.Controls.Add(Me.lblALT)
        Me.grpAttributes.Controls.Add(Me.lblON)
        Me.grpAttributes.Controls.Add(Me.lblOFF)
        Me.grpAttributes.Controls.Add(Me.btnBuiltIn)
        Me.grpAttributes.Controls.Add(Me.btnTextAttributes)
        Me.grpAttributes.Controls.Add(Me.txtALTDefaultFont)
        Me.grpAttributes.Controls.Add(Me.txtALT)
        Me.grpAttributes.Controls.Add(Me.txtONDefaultFont)
        Me.grpAttributes.Controls.Add(Me.txtON)
        Me.grpAttributes.Controls.Add(Me.txtOFFDefaultFont)
        Me.grpAttributes.Controls.Add(Me.txtOFF)
        Me.grpAttributes.Controls.Add(Me.chkWYSIWYG)
        Me.grpAttributes.Controls.Add(Me.chkText)
        Me.grpAttributes.Controls.Add(Me.chkImage)
        Me.grpAttributes.Controls.Add(Me.btnLibraryALT)
        Me.grpAttributes.Controls.Add(Me.btnLibraryOFF)
        Me.grpAttributes.Controls.Add(Me.btnLibraryON)
        Me.grpAttributes.Controls.Add(Me.pctALT)
        Me.grpAttributes.Controls.Add(Me.pctON)
        Me.grpAttributes.Controls.Add(Me.pctOFF)
        Me.grpAttributes.Location = New System.Drawing.Point(150, 50)
        Me.grpAttributes.Name = "grpAttributes"
        Me.grpAttributes.Size = New System.Drawing.Size(390, 249)
        Me.grpAttributes.TabIndex = 7
        Me.grpAttributes.TabStop = False
        Me.grpAttributes.Text = "Attributes"
        '
        'chkBlinkText
        '
        Me.chkBlinkText.AutoSize = True
        Me.chkBlinkText.Location = New System.Drawing.Point(270, 175)
        Me.chkBlinkText.Name = "chkBlinkText"
        Me.chkBlinkText.Size = New System.Drawing.Size(106, 17)
        Me.chkBlinkText.TabIndex = 21
        Me.chkBlinkText.Text = "Blink Active Text"
        Me.chkBlinkText.UseVisualStyleBackColor = True
        '
        'chkBlinkImage
        '
        Me.chkBlinkImage.AutoSize = True
        Me.chkBlinkImage.Location = New System.Drawing.Point(161, 16)
        Me.chkBlinkImage.Name = "chkBlinkImage"
        Me.chkBlinkImage.Size = New System.Drawing.Size(114, 17)
        Me.chkBlinkImage.TabIndex = 20
        Me.chkBlinkImage.Text = "Blink Active Image"
        Me.chkBlinkImage.UseVisualStyleBackColor = True
        '
        'lblBuiltin
        '
        Me.lblBuiltin.ForeColor = System.Drawing.Color.Blue
        Me.lblBuiltin.Location = New System.Drawing.Point(134, 222)
        Me.lblBuiltin.Name = "lblBuiltin"
        Me.lblBuiltin.Size = New System.Drawing.Size(145, 18)
        Me.lblBuiltin.TabIndex = 19
        '
        'lblFileALT
        '
        Me.lblFileALT.Location = New System.Drawing.Point(259, 112)
        Me.lblFileALT.Name = "lblFileALT"
        Me.lblFileALT.Size = New System.Drawing.Size(120, 13)
        Me.lblFileALT.TabIndex = 6
        Me.lblFileALT.Text = "None"
        Me.lblFileALT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileON
        '
        Me.lblFileON.Location = New System.Drawing.Point(131, 112)
        Me.lblFileON.Name = "lblFileON"
        Me.lblFileON.Size = New System.Drawing.Size(120, 13)
        Me.lblFileON.TabIndex = 5
        Me.lblFileON.Text = "None"
        Me.lblFileON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileOFF
        '
        Me.lblFileOFF.Location = New System.Drawing.Point(3, 112)
        Me.lblFileOFF.Name = "lblFileOFF"
        Me.lblFileOFF.Size = New System.Drawing.Size(120, 13)
        Me.lblFileOFF.TabIndex = 4
        Me.lblFileOFF.Text = "None"
        Me.lblFileOFF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRemoveALT
        '
        Me.btnRemoveALT.Location = New System.Drawing.Point(260, 148)
        Me.btnRemoveALT.Name = "btnRemoveALT"
        Me.btnRemoveALT.Size = New System.Drawing.Size(127, 22)
        Me.btnRemoveALT.TabIndex = 12
        Me.btnRemoveALT.Text = "Remove Picture"
        Me.btnRemoveALT.UseVisualStyleBackColor = True
        '
        'btnRemoveON
        '
        Me.btnRemoveON.Location = New System.Drawing.Point(132, 148)
        Me.btnRemoveON.Name = "btnRemoveON"
        Me.btnRemoveON.Size = New System.Drawing.Size(127, 22)
        Me.btnRemoveON.TabIndex = 11
        Me.btnRemoveON.Text = "Remove Picture"
        Me.btnRemoveON.UseVisualStyleBackColor = True
        '
        'btnRemoveOFF
        '
        Me.btnRemoveOFF.Location = New System.Drawing.Point(4, 148)
        Me.btnRemoveOFF.Name = "btnRemoveOFF"
        Me.btnRemoveOFF.Size = New System.Drawing.Size(127, 22)
        Me.btnRemoveOFF.TabIndex = 10
        Me.btnRemoveOFF.Text = "Remove Picture"
        Me.btnRemoveOFF.UseVisualStyleBackColor = True
        '
        'lblALT
        '
        Me.lblALT.AutoSize = True
        Me.lblALT.Location = New System.Drawing.Point(260, 33)
        Me.lblALT.Name = "lblALT"
        Me.lblALT.Size = New System.Drawing.Size(45, 13)
        Me.lblALT.TabIndex = 3
        Me.lblALT.Text = "CLOSE:"
        Me.lblALT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblON
        '
        Me.lblON.AutoSize = True
        Me.lblON.Location = New System.Drawing.Point(132, 33)
        Me.lblON.Name = "lblON"
        Me.lblON.Size = New System.Drawing.Size(61, 13)
        Me.lblON.TabIndex = 2
        Me.lblON.Text = "ON/OPEN:"
        Me.lblON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOFF
        '
        Me.lblOFF.AutoSize = True
        Me.lblOFF.Location = New System.Drawing.Point(4, 33)
        Me.lblOFF.Name = "lblOFF"
        Me.lblOFF.Size = New System.Drawing.Size(30, 13)
        Me.lblOFF.TabIndex = 1
        Me.lblOFF.Text = "OFF:"
        Me.lblOFF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBuiltIn
        '
        Me.btnBuiltIn.Location = New System.Drawing.Point(4, 218)
        Me.btnBuiltIn.Name = "btnBuiltIn"
        Me.btnBuiltIn.Size = New System.Drawing.Size(125, 22)
        Me.btnBuiltIn.TabIndex = 18
        Me.btnBuiltIn.Text = "Predefined..."
        Me.btnBuiltIn.UseVisualStyleBackColor = True
        '
        'btnTextAttributes
        '
        Me.btnTextAttributes.Location = New System.Drawing.Point(133, 172)
        Me.btnTextAttributes.Name = "btnTextAttributes"
        Me.btnTextAttributes.Size = New System.Drawing.Size(125, 22)
        Me.btnTextAttributes.TabIndex = 14
        Me.btnTextAttributes.Text = "Text Attributes..."
        Me.btnTextAttributes.UseVisualStyleBackColor = True
        '
        'txtALTDefaultFont
        '
        Me.txtALTDefaultFont.Location = New System.Drawing.Point(261, 194)
        Me.txtALTDefaultFont.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtALTDefaultFont.MaxLength = 31
        Me.txtALTDefaultFont.Name = "txtALTDefaultFont"
        Me.txtALTDefaultFont.Size = New System.Drawing.Size(124, 20)
        Me.txtALTDefaultFont.TabIndex = 17
        '
        'txtALT
        '
        Me.txtALT.Location = New System.Drawing.Point(261, 194)
        Me.txtALT.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtALT.MaxLength = 31
        Me.txtALT.Name = "txtALT"
        Me.txtALT.Size = New System.Drawing.Size(124, 20)
        Me.txtALT.TabIndex = 17
        '
        'txtONDefaultFont
        '
        Me.txtONDefaultFont.Location = New System.Drawing.Point(133, 194)
        Me.txtONDefaultFont.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtONDefaultFont.MaxLength = 31
        Me.txtONDefaultFont.Name = "txtONDefaultFont"
        Me.txtONDefaultFont.Size = New System.Drawing.Size(124, 20)
        Me.txtONDefaultFont.TabIndex = 16
        '
        'txtON
        '
        Me.txtON.Location = New System.Drawing.Point(133, 194)
        Me.txtON.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtON.MaxLength = 31
        Me.txtON.Name = "txtON"
        Me.txtON.Size = New System.Drawing.Size(124, 20)
        Me.txtON.TabIndex = 16
        '
        'txtOFFDefaultFont
        '
        Me.txtOFFDefaultFont.Location = New System.Drawing.Point(4, 194)
        Me.txtOFFDefaultFont.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtOFFDefaultFont.MaxLength = 31
        Me.txtOFFDefaultFont.Name = "txtOFFDefaultFont"
        Me.txtOFFDefaultFont.Size = New System.Drawing.Size(124, 20)
        Me.txtOFFDefaultFont.TabIndex = 15
        '
        'txtOFF
        '
        Me.txtOFF.Location = New System.Drawing.Point(4, 194)
        Me.txtOFF.MaximumSize = New System.Drawing.Size(124, 20)
        Me.txtOFF.MaxLength = 31
        Me.txtOFF.Name = "txtOFF"
        Me.txtOFF.Size = New System.Drawing.Size(124, 20)
        Me.txtOFF.TabIndex = 15
        '
        'chkWYSIWYG
        '
        Me.chkWYSIWYG.AutoSize = True
        Me.chkWYSIWYG.Location = New System.Drawing.Point(306, 223)
        Me.chkWYSIWYG.Name = "chkWYSIWYG"
        Me.chkWYSIWYG.Size = New System.Drawing.Size(80, 17)
        Me.chkWYSIWYG.TabIndex = 13
        Me.chkWYSIWYG.Text = "WYSIWYG"
        Me.chkWYSIWYG.UseVisualStyleBackColor = True
        Me.chkWYSIWYG.Visible = False
        '
        'chkText
        '
        Me.chkText.AutoSize = True
        Me.chkText.Location = New System.Drawing.Point(25, 175)
        Me.chkText.Name = "chkText"
        Me.chkText.Size = New System.Drawing.Size(77, 17)
        Me.chkText.TabIndex = 13
        Me.chkText.Text = "Show Text"
        Me.chkText.UseVisualStyleBackColor = True
        '
        'chkImage
        '
        Me.chkImage.AutoSize = True
        Me.chkImage.Location = New System.Drawing.Point(25, 16)
        Me.chkImage.Name = "chkImage"
        Me.chkImage.Size = New System.Drawing.Size(90, 17)
        Me.chkImage.TabIndex = 0
        Me.chkImage.Text = "Show Images"
        Me.chkImage.UseVisualStyleBackColor = True
        '
        'btnLibraryALT
        '
        Me.btnLibraryALT.Location = New System.Drawing.Point(260, 126)
        Me.btnLibraryALT.Name = "btnLibraryALT"
        Me.btnLibraryALT.Size = New System.Drawing.Size(127, 22)
        Me.btnLibraryALT.TabIndex = 9
        Me.btnLibraryALT.Text = "Load from Library..."
        Me.btnLibraryALT.UseVisualStyleBackColor = True
        '
        'btnLibraryOFF
        '
        Me.btnLibraryOFF.Location = New System.Drawing.Point(4, 126)
        Me.btnLibraryOFF.Name = "btnLibraryOFF"
        Me.btnLibraryOFF.Size = New System.Drawing.Size(127, 22)
        Me.btnLibraryOFF.TabIndex = 7
        Me.btnLibraryOFF.Text = "Load from Library..."
        Me.btnLibraryOFF.UseVisualStyleBackColor = True
        '
        'btnLibraryON
        '
        Me.btnLibraryON.Location = New System.Drawing.Point(132, 126)
        Me.btnLibraryON.Name = "btnLibraryON"
        Me.btnLibraryON.Size = New System.Drawing.Size(127, 22)
        Me.btnLibraryON.TabIndex = 8
        Me.btnLibraryON.Text = "Load from Library..."
        Me.btnLibraryON.UseVisualStyleBackColor = True
        '
        'pctALT
        '
        Me.pctALT.Location = New System.Drawing.Point(262, 47)
        Me.pctALT.Name = "pctALT"
        Me.pctALT.Size = New System.Drawing.Size(64, 64)
        Me.pctALT.TabIndex = 2
        Me.pctALT.TabStop = False
        '
        'pctON
        '
        Me.pctON.Location = New System.Drawing.Point(134, 47)
        Me.pctON.Name = "pctON"
        Me.pctON.Size = New System.Drawing.Size(64, 64)
        Me.pctON.TabIndex = 1
        Me.pctON.TabStop = False
        '
        'pctOFF
        '
        Me.pctOFF.Location = New System.Drawing.Point(6, 47)
        Me.pctOFF.Name = "pctOFF"
        Me.pctOFF.Size = New System.Drawing.Size(64, 64)
        Me.pctOFF.TabIndex = 0
        Me.pctOFF.TabStop = False
        '
        'txtFullScale
        '
        Me.txtFullScale.Location = New System.Drawing.Point(123, 31)
        Me.txtFullScale.Name = "txtFullScale"
        Me.txtFullScale.Size = New System.Drawing.Size(40, 20)
        Me.txtFullScale.TabIndex = 3
        Me.txtFullScale.Text = "65535"
        '
        'txtZero
        '
        Me.txtZero.Location = New System.Drawing.Point(123, 10)
        Me.txtZero.Name = "txtZero"
        Me.txtZero.Size = New System.Drawing.Size(40, 20)
        Me.txtZero.TabIndex = 1
        Me.txtZero.Text = "0"
        '
        'lblFullScale
        '
        Me.lblFullScale.Location = New System.Drawing.Point(2, 35)
        Me.lblFullScale.Name = "lblFullScale"
        Me.lblFullScale.Size = New System.Drawing.Size(120, 13)
        Me.lblFullScale.TabIndex = 2
        Me.lblFullScale.Text = "Max Value:"
        Me.lblFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZero
        '
        Me.lblZero.Location = New System.Drawing.Point(1, 14)
        Me.lblZero.Name = "lblZero"
        Me.lblZero.Size = New System.Drawing.Size(121, 12)
        Me.lblZero.TabIndex = 0
        Me.lblZero.Text = "Min Value:"
        Me.lblZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpID
        '
        Me.grpID.Controls.Add(Me.txtChannel)
        Me.grpID.Controls.Add(Me.txtAddress)
        Me.grpID.Controls.Add(Me.lblCommon)
        Me.grpID.Controls.Add(Me.lblDescription)
        Me.grpID.Controls.Add(Me.txtDescription)
        Me.grpID.Controls.Add(Me.txtPoint)
        Me.grpID.Controls.Add(Me.lblAddress)
        Me.grpID.Controls.Add(Me.lblPoint)
        Me.grpID.Location = New System.Drawing.Point(150, 4)
        Me.grpID.Name = "grpID"
        Me.grpID.Size = New System.Drawing.Size(664, 44)
        Me.grpID.TabIndex = 6
        Me.grpID.TabStop = False
        Me.grpID.Text = "Identification"
        '
        'txtChannel
        '
        Me.txtChannel.Enabled = False
        Me.txtChannel.Location = New System.Drawing.Point(159, 15)
        Me.txtChannel.MaxLength = 1
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(14, 20)
        Me.txtChannel.TabIndex = 3
        Me.txtChannel.Text = "1"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(118, 15)
        Me.txtAddress.MaxLength = 5
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(36, 20)
        Me.txtAddress.TabIndex = 1
        Me.txtAddress.Text = "1"
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCommon
        '
        Me.lblCommon.AutoSize = True
        Me.lblCommon.Location = New System.Drawing.Point(152, 19)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(10, 13)
        Me.lblCommon.TabIndex = 2
        Me.lblCommon.Text = ":"
        Me.lblCommon.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(211, 18)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(80, 13)
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(293, 15)
        Me.txtDescription.MaxLength = 60
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(363, 20)
        Me.txtDescription.TabIndex = 7
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(179, 15)
        Me.txtPoint.MaxLength = 2
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(22, 20)
        Me.txtPoint.TabIndex = 5
        Me.txtPoint.Text = "1"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(4, 19)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(114, 13)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address and Point:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPoint
        '
        Me.lblPoint.AutoSize = True
        Me.lblPoint.Location = New System.Drawing.Point(171, 18)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(10, 13)
        Me.lblPoint.TabIndex = 4
        Me.lblPoint.Text = "."
        Me.lblPoint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpCommand
        '
        Me.grpCommand.Controls.Add(Me.optBitToggle)
        Me.grpCommand.Controls.Add(Me.optAuxCommand)
        Me.grpCommand.Controls.Add(Me.optPresetDlg)
        Me.grpCommand.Controls.Add(Me.txtValue)
        Me.grpCommand.Controls.Add(Me.optNoComm)
        Me.grpCommand.Controls.Add(Me.optPreset)
        Me.grpCommand.Controls.Add(Me.optDecrement)
        Me.grpCommand.Controls.Add(Me.btnAuxCommand)
        Me.grpCommand.Controls.Add(Me.optIncrement)
        Me.grpCommand.Controls.Add(Me.optManClose)
        Me.grpCommand.Controls.Add(Me.optManOpen)
        Me.grpCommand.Controls.Add(Me.optStop)
        Me.grpCommand.Controls.Add(Me.optClose)
        Me.grpCommand.Controls.Add(Me.optOpen)
        Me.grpCommand.Controls.Add(Me.optReset)
        Me.grpCommand.Controls.Add(Me.optSet)
        Me.grpCommand.Controls.Add(Me.optPulse)
        Me.grpCommand.Controls.Add(Me.optTemporary)
        Me.grpCommand.Controls.Add(Me.optToggle)
        Me.grpCommand.Location = New System.Drawing.Point(544, 50)
        Me.grpCommand.Name = "grpCommand"
        Me.grpCommand.Size = New System.Drawing.Size(142, 354)
        Me.grpCommand.TabIndex = 9
        Me.grpCommand.TabStop = False
        Me.grpCommand.Text = "Commands"
        '
        'optBitToggle
        '
        Me.optBitToggle.AutoSize = True
        Me.optBitToggle.Location = New System.Drawing.Point(10, 310)
        Me.optBitToggle.Name = "optBitToggle"
        Me.optBitToggle.Size = New System.Drawing.Size(98, 17)
        Me.optBitToggle.TabIndex = 16
        Me.optBitToggle.Tag = "16"
        Me.optBitToggle.Text = "Bit Complement"
        Me.optBitToggle.UseVisualStyleBackColor = True
        '
        'optAuxCommand
        '
        Me.optAuxCommand.AutoSize = True
        Me.optAuxCommand.Location = New System.Drawing.Point(10, 331)
        Me.optAuxCommand.Name = "optAuxCommand"
        Me.optAuxCommand.Size = New System.Drawing.Size(87, 17)
        Me.optAuxCommand.TabIndex = 17
        Me.optAuxCommand.Tag = "15"
        Me.optAuxCommand.Text = "Alt.Command"
        Me.optAuxCommand.UseVisualStyleBackColor = True
        '
        'optPresetDlg
        '
        Me.optPresetDlg.AutoSize = True
        Me.optPresetDlg.Location = New System.Drawing.Point(10, 291)
        Me.optPresetDlg.Name = "optPresetDlg"
        Me.optPresetDlg.Size = New System.Drawing.Size(82, 17)
        Me.optPresetDlg.TabIndex = 15
        Me.optPresetDlg.Tag = "13"
        Me.optPresetDlg.Text = "Preset to ??"
        Me.optPresetDlg.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(99, 253)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(40, 20)
        Me.txtValue.TabIndex = 13
        Me.txtValue.Text = "0"
        '
        'optNoComm
        '
        Me.optNoComm.AutoSize = True
        Me.optNoComm.Location = New System.Drawing.Point(10, 25)
        Me.optNoComm.Name = "optNoComm"
        Me.optNoComm.Size = New System.Drawing.Size(51, 17)
        Me.optNoComm.TabIndex = 0
        Me.optNoComm.Tag = "0"
        Me.optNoComm.Text = "None"
        Me.optNoComm.UseVisualStyleBackColor = True
        '
        'optPreset
        '
        Me.optPreset.AutoSize = True
        Me.optPreset.Location = New System.Drawing.Point(10, 272)
        Me.optPreset.Name = "optPreset"
        Me.optPreset.Size = New System.Drawing.Size(67, 17)
        Me.optPreset.TabIndex = 14
        Me.optPreset.Tag = "12"
        Me.optPreset.Text = "Preset to"
        Me.optPreset.UseVisualStyleBackColor = True
        '
        'optDecrement
        '
        Me.optDecrement.AutoSize = True
        Me.optDecrement.Location = New System.Drawing.Point(10, 253)
        Me.optDecrement.Name = "optDecrement"
        Me.optDecrement.Size = New System.Drawing.Size(91, 17)
        Me.optDecrement.TabIndex = 12
        Me.optDecrement.Tag = "11"
        Me.optDecrement.Text = "Decrement by"
        Me.optDecrement.UseVisualStyleBackColor = True
        '
        'btnAuxCommand
        '
        Me.btnAuxCommand.Location = New System.Drawing.Point(106, 329)
        Me.btnAuxCommand.Name = "btnAuxCommand"
        Me.btnAuxCommand.Size = New System.Drawing.Size(27, 20)
        Me.btnAuxCommand.TabIndex = 18
        Me.btnAuxCommand.UseVisualStyleBackColor = True
        '
        'optIncrement
        '
        Me.optIncrement.AutoSize = True
        Me.optIncrement.Location = New System.Drawing.Point(10, 234)
        Me.optIncrement.Name = "optIncrement"
        Me.optIncrement.Size = New System.Drawing.Size(86, 17)
        Me.optIncrement.TabIndex = 11
        Me.optIncrement.Tag = "10"
        Me.optIncrement.Text = "Increment by"
        Me.optIncrement.UseVisualStyleBackColor = True
        '
        'optManClose
        '
        Me.optManClose.AutoSize = True
        Me.optManClose.Location = New System.Drawing.Point(10, 215)
        Me.optManClose.Name = "optManClose"
        Me.optManClose.Size = New System.Drawing.Size(89, 17)
        Me.optManClose.TabIndex = 10
        Me.optManClose.Tag = "9"
        Me.optManClose.Text = "Manual Close"
        Me.optManClose.UseVisualStyleBackColor = True
        '
        'optManOpen
        '
        Me.optManOpen.AutoSize = True
        Me.optManOpen.Location = New System.Drawing.Point(10, 196)
        Me.optManOpen.Name = "optManOpen"
        Me.optManOpen.Size = New System.Drawing.Size(89, 17)
        Me.optManOpen.TabIndex = 9
        Me.optManOpen.Tag = "8"
        Me.optManOpen.Text = "Manual Open"
        Me.optManOpen.UseVisualStyleBackColor = True
        '
        'optStop
        '
        Me.optStop.AutoSize = True
        Me.optStop.Location = New System.Drawing.Point(10, 177)
        Me.optStop.Name = "optStop"
        Me.optStop.Size = New System.Drawing.Size(47, 17)
        Me.optStop.TabIndex = 8
        Me.optStop.Tag = "7"
        Me.optStop.Text = "Stop"
        Me.optStop.UseVisualStyleBackColor = True
        '
        'optClose
        '
        Me.optClose.AutoSize = True
        Me.optClose.Location = New System.Drawing.Point(10, 158)
        Me.optClose.Name = "optClose"
        Me.optClose.Size = New System.Drawing.Size(51, 17)
        Me.optClose.TabIndex = 7
        Me.optClose.Tag = "6"
        Me.optClose.Text = "Close"
        Me.optClose.UseVisualStyleBackColor = True
        '
        'optOpen
        '
        Me.optOpen.AutoSize = True
        Me.optOpen.Location = New System.Drawing.Point(10, 139)
        Me.optOpen.Name = "optOpen"
        Me.optOpen.Size = New System.Drawing.Size(51, 17)
        Me.optOpen.TabIndex = 6
        Me.optOpen.Tag = "5"
        Me.optOpen.Text = "Open"
        Me.optOpen.UseVisualStyleBackColor = True
        '
        'optReset
        '
        Me.optReset.AutoSize = True
        Me.optReset.Location = New System.Drawing.Point(10, 120)
        Me.optReset.Name = "optReset"
        Me.optReset.Size = New System.Drawing.Size(53, 17)
        Me.optReset.TabIndex = 5
        Me.optReset.Tag = "4"
        Me.optReset.Text = "Reset"
        Me.optReset.UseVisualStyleBackColor = True
        '
        'optSet
        '
        Me.optSet.AutoSize = True
        Me.optSet.Location = New System.Drawing.Point(10, 101)
        Me.optSet.Name = "optSet"
        Me.optSet.Size = New System.Drawing.Size(41, 17)
        Me.optSet.TabIndex = 4
        Me.optSet.Tag = "3"
        Me.optSet.Text = "Set"
        Me.optSet.UseVisualStyleBackColor = True
        '
        'optPulse
        '
        Me.optPulse.AutoSize = True
        Me.optPulse.Location = New System.Drawing.Point(10, 82)
        Me.optPulse.Name = "optPulse"
        Me.optPulse.Size = New System.Drawing.Size(51, 17)
        Me.optPulse.TabIndex = 3
        Me.optPulse.Tag = "14"
        Me.optPulse.Text = "Pulse"
        Me.optPulse.UseVisualStyleBackColor = True
        '
        'optTemporary
        '
        Me.optTemporary.AutoSize = True
        Me.optTemporary.Location = New System.Drawing.Point(10, 63)
        Me.optTemporary.Name = "optTemporary"
        Me.optTemporary.Size = New System.Drawing.Size(72, 17)
        Me.optTemporary.TabIndex = 2
        Me.optTemporary.Tag = "2"
        Me.optTemporary.Text = "Temporay"
        Me.optTemporary.UseVisualStyleBackColor = True
        '
        'optToggle
        '
        Me.optToggle.AutoSize = True
        Me.optToggle.Location = New System.Drawing.Point(10, 44)
        Me.optToggle.Name = "optToggle"
        Me.optToggle.Size = New System.Drawing.Size(58, 17)
        Me.optToggle.TabIndex = 1
        Me.optToggle.Tag = "1"
        Me.optToggle.Text = "Toggle"
        Me.optToggle.UseVisualStyleBackColor = True
        '
        'lblFieldZero
        '
        Me.lblFieldZero.Location = New System.Drawing.Point(161, 14)
        Me.lblFieldZero.Name = "lblFieldZero"
        Me.lblFieldZero.Size = New System.Drawing.Size(174, 12)
        Me.lblFieldZero.TabIndex = 6
        Me.lblFieldZero.Text = "Field Minimum Value:"
        Me.lblFieldZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFieldZero
        '
        Me.txtFieldZero.Location = New System.Drawing.Point(337, 10)
        Me.txtFieldZero.Name = "txtFieldZero"
        Me.txtFieldZero.Size = New System.Drawing.Size(40, 20)
        Me.txtFieldZero.TabIndex = 7
        Me.txtFieldZero.Text = "0"
        '
        'txtFieldFullScale
        '
        Me.txtFieldFullScale.Location = New System.Drawing.Point(337, 31)
        Me.txtFieldFullScale.Name = "txtFieldFullScale"
        Me.txtFieldFullScale.Size = New System.Drawing.Size(40, 20)
        Me.txtFieldFullScale.TabIndex = 9
        Me.txtFieldFullScale.Text = "65535"
        '
        'lblFieldFullScale
        '
        Me.lblFieldFullScale.Location = New System.Drawing.Point(165, 35)
        Me.lblFieldFullScale.Name = "lblFieldFullScale"
        Me.lblFieldFullScale.Size = New System.Drawing.Size(171, 13)
        Me.lblFieldFullScale.TabIndex = 8
        Me.lblFieldFullScale.Text = "Field Maximum Value:"
        Me.lblFieldFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optVirtual
        '
        Me.optVirtual.AutoSize = True
        Me.optVirtual.Location = New System.Drawing.Point(16, 16)
        Me.optVirtual.Name = "optVirtual"
        Me.optVirtual.Size = New System.Drawing.Size(81, 17)
        Me.optVirtual.TabIndex = 0
        Me.optVirtual.TabStop = True
        Me.optVirtual.Tag = "112"
        Me.optVirtual.Text = "Virtual Point"
        Me.optVirtual.UseVisualStyleBackColor = True
        '
        'grpRange
        '
        Me.grpRange.Controls.Add(Me.lblDigits)
        Me.grpRange.Controls.Add(Me.lblDecimals)
        Me.grpRange.Controls.Add(Me.txtDigits)
        Me.grpRange.Controls.Add(Me.txtDecimals)
        Me.grpRange.Controls.Add(Me.txtMask)
        Me.grpRange.Controls.Add(Me.lblMask)
        Me.grpRange.Controls.Add(Me.txtFieldFullScale)
        Me.grpRange.Controls.Add(Me.lblZero)
        Me.grpRange.Controls.Add(Me.lblFieldFullScale)
        Me.grpRange.Controls.Add(Me.lblFullScale)
        Me.grpRange.Controls.Add(Me.txtFieldZero)
        Me.grpRange.Controls.Add(Me.txtZero)
        Me.grpRange.Controls.Add(Me.lblFieldZero)
        Me.grpRange.Controls.Add(Me.txtFullScale)
        Me.grpRange.Location = New System.Drawing.Point(150, 305)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Size = New System.Drawing.Size(390, 99)
        Me.grpRange.TabIndex = 8
        Me.grpRange.TabStop = False
        Me.grpRange.Text = "Range"
        '
        'lblDigits
        '
        Me.lblDigits.Location = New System.Drawing.Point(3, 56)
        Me.lblDigits.Name = "lblDigits"
        Me.lblDigits.Size = New System.Drawing.Size(119, 13)
        Me.lblDigits.TabIndex = 4
        Me.lblDigits.Text = "No. of Digits:"
        Me.lblDigits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDecimals
        '
        Me.lblDecimals.Location = New System.Drawing.Point(3, 77)
        Me.lblDecimals.Name = "lblDecimals"
        Me.lblDecimals.Size = New System.Drawing.Size(119, 13)
        Me.lblDecimals.TabIndex = 4
        Me.lblDecimals.Text = "No. of Decimals:"
        Me.lblDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDigits
        '
        Me.txtDigits.Location = New System.Drawing.Point(123, 52)
        Me.txtDigits.Name = "txtDigits"
        Me.txtDigits.Size = New System.Drawing.Size(40, 20)
        Me.txtDigits.TabIndex = 5
        Me.txtDigits.Text = "0"
        '
        'txtDecimals
        '
        Me.txtDecimals.Location = New System.Drawing.Point(123, 73)
        Me.txtDecimals.Name = "txtDecimals"
        Me.txtDecimals.Size = New System.Drawing.Size(40, 20)
        Me.txtDecimals.TabIndex = 5
        Me.txtDecimals.Text = "0"
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(337, 52)
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(40, 20)
        Me.txtMask.TabIndex = 11
        Me.txtMask.Text = "FFFF"
        '
        'lblMask
        '
        Me.lblMask.Location = New System.Drawing.Point(161, 56)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(174, 13)
        Me.lblMask.TabIndex = 10
        Me.lblMask.Text = "Mask (HEX):"
        Me.lblMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'grpMaster
        '
        Me.grpMaster.Controls.Add(Me.optMemory)
        Me.grpMaster.Controls.Add(Me.optRegister)
        Me.grpMaster.Controls.Add(Me.optVirtual)
        Me.grpMaster.Location = New System.Drawing.Point(4, 213)
        Me.grpMaster.Name = "grpMaster"
        Me.grpMaster.Size = New System.Drawing.Size(140, 76)
        Me.grpMaster.TabIndex = 4
        Me.grpMaster.TabStop = False
        Me.grpMaster.Text = "DFCP / DFWEB"
        '
        'optMemory
        '
        Me.optMemory.AutoSize = True
        Me.optMemory.Location = New System.Drawing.Point(16, 51)
        Me.optMemory.Name = "optMemory"
        Me.optMemory.Size = New System.Drawing.Size(91, 17)
        Me.optMemory.TabIndex = 2
        Me.optMemory.TabStop = True
        Me.optMemory.Tag = "176"
        Me.optMemory.Text = "Generic Word"
        Me.optMemory.UseVisualStyleBackColor = True
        '
        'optRegister
        '
        Me.optRegister.AutoSize = True
        Me.optRegister.Location = New System.Drawing.Point(16, 33)
        Me.optRegister.Name = "optRegister"
        Me.optRegister.Size = New System.Drawing.Size(64, 17)
        Me.optRegister.TabIndex = 1
        Me.optRegister.TabStop = True
        Me.optRegister.Tag = "128"
        Me.optRegister.Text = "Register"
        Me.optRegister.UseVisualStyleBackColor = True
        '
        'grpAccess
        '
        Me.grpAccess.Controls.Add(Me.btnPassword)
        Me.grpAccess.Controls.Add(Me.chkUser8)
        Me.grpAccess.Controls.Add(Me.chkUser7)
        Me.grpAccess.Controls.Add(Me.chkUser6)
        Me.grpAccess.Controls.Add(Me.chkUser5)
        Me.grpAccess.Controls.Add(Me.chkUser4)
        Me.grpAccess.Controls.Add(Me.chkUser3)
        Me.grpAccess.Controls.Add(Me.chkUser2)
        Me.grpAccess.Controls.Add(Me.chkUser1)
        Me.grpAccess.Controls.Add(Me.optRestricted)
        Me.grpAccess.Controls.Add(Me.optEveryone)
        Me.grpAccess.Location = New System.Drawing.Point(694, 50)
        Me.grpAccess.Name = "grpAccess"
        Me.grpAccess.Size = New System.Drawing.Size(120, 242)
        Me.grpAccess.TabIndex = 10
        Me.grpAccess.TabStop = False
        Me.grpAccess.Text = "Access"
        '
        'btnPassword
        '
        Me.btnPassword.Location = New System.Drawing.Point(12, 212)
        Me.btnPassword.Name = "btnPassword"
        Me.btnPassword.Size = New System.Drawing.Size(100, 22)
        Me.btnPassword.TabIndex = 2
        Me.btnPassword.Text = "Password"
        Me.btnPassword.UseVisualStyleBackColor = True
        '
        'chkUser8
        '
        Me.chkUser8.AutoSize = True
        Me.chkUser8.Location = New System.Drawing.Point(35, 187)
        Me.chkUser8.Name = "chkUser8"
        Me.chkUser8.Size = New System.Drawing.Size(57, 17)
        Me.chkUser8.TabIndex = 1
        Me.chkUser8.Text = "User 8"
        Me.chkUser8.UseVisualStyleBackColor = True
        '
        'chkUser7
        '
        Me.chkUser7.AutoSize = True
        Me.chkUser7.Location = New System.Drawing.Point(35, 169)
        Me.chkUser7.Name = "chkUser7"
        Me.chkUser7.Size = New System.Drawing.Size(57, 17)
        Me.chkUser7.TabIndex = 1
        Me.chkUser7.Text = "User 7"
        Me.chkUser7.UseVisualStyleBackColor = True
        '
        'chkUser6
        '
        Me.chkUser6.AutoSize = True
        Me.chkUser6.Location = New System.Drawing.Point(35, 151)
        Me.chkUser6.Name = "chkUser6"
        Me.chkUser6.Size = New System.Drawing.Size(57, 17)
        Me.chkUser6.TabIndex = 1
        Me.chkUser6.Text = "User 6"
        Me.chkUser6.UseVisualStyleBackColor = True
        '
        'chkUser5
        '
        Me.chkUser5.AutoSize = True
        Me.chkUser5.Location = New System.Drawing.Point(35, 133)
        Me.chkUser5.Name = "chkUser5"
        Me.chkUser5.Size = New System.Drawing.Size(57, 17)
        Me.chkUser5.TabIndex = 1
        Me.chkUser5.Text = "User 5"
        Me.chkUser5.UseVisualStyleBackColor = True
        '
        'chkUser4
        '
        Me.chkUser4.AutoSize = True
        Me.chkUser4.Location = New System.Drawing.Point(35, 115)
        Me.chkUser4.Name = "chkUser4"
        Me.chkUser4.Size = New System.Drawing.Size(57, 17)
        Me.chkUser4.TabIndex = 1
        Me.chkUser4.Text = "User 4"
        Me.chkUser4.UseVisualStyleBackColor = True
        '
        'chkUser3
        '
        Me.chkUser3.AutoSize = True
        Me.chkUser3.Location = New System.Drawing.Point(35, 97)
        Me.chkUser3.Name = "chkUser3"
        Me.chkUser3.Size = New System.Drawing.Size(57, 17)
        Me.chkUser3.TabIndex = 1
        Me.chkUser3.Text = "User 3"
        Me.chkUser3.UseVisualStyleBackColor = True
        '
        'chkUser2
        '
        Me.chkUser2.AutoSize = True
        Me.chkUser2.Location = New System.Drawing.Point(35, 79)
        Me.chkUser2.Name = "chkUser2"
        Me.chkUser2.Size = New System.Drawing.Size(57, 17)
        Me.chkUser2.TabIndex = 1
        Me.chkUser2.Text = "User 2"
        Me.chkUser2.UseVisualStyleBackColor = True
        '
        'chkUser1
        '
        Me.chkUser1.AutoSize = True
        Me.chkUser1.Location = New System.Drawing.Point(35, 61)
        Me.chkUser1.Name = "chkUser1"
        Me.chkUser1.Size = New System.Drawing.Size(57, 17)
        Me.chkUser1.TabIndex = 1
        Me.chkUser1.Text = "User 1"
        Me.chkUser1.UseVisualStyleBackColor = True
        '
        'optRestricted
        '
        Me.optRestricted.AutoSize = True
        Me.optRestricted.Location = New System.Drawing.Point(16, 39)
        Me.optRestricted.Name = "optRestricted"
        Me.optRestricted.Size = New System.Drawing.Size(85, 17)
        Me.optRestricted.TabIndex = 0
        Me.optRestricted.TabStop = True
        Me.optRestricted.Text = "Restricted to"
        Me.optRestricted.UseVisualStyleBackColor = True
        '
        'optEveryone
        '
        Me.optEveryone.AutoSize = True
        Me.optEveryone.Location = New System.Drawing.Point(16, 19)
        Me.optEveryone.Name = "optEveryone"
        Me.optEveryone.Size = New System.Drawing.Size(70, 17)
        Me.optEveryone.TabIndex = 0
        Me.optEveryone.TabStop = True
        Me.optEveryone.Text = "Everyone"
        Me.optEveryone.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(151, 410)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(96, 25)
        Me.btnHelp.TabIndex = 11
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'grpVisibleUsers
        '
        Me.grpVisibleUsers.Controls.Add(Me.chkVisibleUser4)
        Me.grpVisibleUsers.Controls.Add(Me.chkVisibleUser3)
        Me.grpVisibleUsers.Controls.Add(Me.chkVisibleUser2)
        Me.grpVisibleUsers.Controls.Add(Me.chkVisibleUser1)
        Me.grpVisibleUsers.Controls.Add(Me.chkVisibleUsera)
        Me.grpVisibleUsers.Location = New System.Drawing.Point(694, 180)
        Me.grpVisibleUsers.Name = "grpVisibleUsers"
        Me.grpVisibleUsers.Size = New System.Drawing.Size(120, 124)
        Me.grpVisibleUsers.TabIndex = 12
        Me.grpVisibleUsers.TabStop = False
        Me.grpVisibleUsers.Text = "Visibility"
        '
        'chkVisibleUser4
        '
        Me.chkVisibleUser4.AutoSize = True
        Me.chkVisibleUser4.Location = New System.Drawing.Point(30, 100)
        Me.chkVisibleUser4.Name = "chkVisibleUser4"
        Me.chkVisibleUser4.Size = New System.Drawing.Size(57, 17)
        Me.chkVisibleUser4.TabIndex = 6
        Me.chkVisibleUser4.Text = "User 4"
        Me.chkVisibleUser4.UseVisualStyleBackColor = True
        '
        'chkVisibleUser3
        '
        Me.chkVisibleUser3.AutoSize = True
        Me.chkVisibleUser3.Location = New System.Drawing.Point(30, 80)
        Me.chkVisibleUser3.Name = "chkVisibleUser3"
        Me.chkVisibleUser3.Size = New System.Drawing.Size(57, 17)
        Me.chkVisibleUser3.TabIndex = 5
        Me.chkVisibleUser3.Text = "User 3"
        Me.chkVisibleUser3.UseVisualStyleBackColor = True
        '
        'chkVisibleUser2
        '
        Me.chkVisibleUser2.AutoSize = True
        Me.chkVisibleUser2.Location = New System.Drawing.Point(30, 60)
        Me.chkVisibleUser2.Name = "chkVisibleUser2"
        Me.chkVisibleUser2.Size = New System.Drawing.Size(57, 17)
        Me.chkVisibleUser2.TabIndex = 4
        Me.chkVisibleUser2.Text = "User 2"
        Me.chkVisibleUser2.UseVisualStyleBackColor = True
        '
        'chkVisibleUser1
        '
        Me.chkVisibleUser1.AutoSize = True
        Me.chkVisibleUser1.Location = New System.Drawing.Point(30, 40)
        Me.chkVisibleUser1.Name = "chkVisibleUser1"
        Me.chkVisibleUser1.Size = New System.Drawing.Size(57, 17)
        Me.chkVisibleUser1.TabIndex = 3
        Me.chkVisibleUser1.Text = "User 1"
        Me.chkVisibleUser1.UseVisualStyleBackColor = True
        '
        'chkVisibleUsera
        '
        Me.chkVisibleUsera.AutoSize = True
        Me.chkVisibleUsera.Location = New System.Drawing.Point(30, 20)
        Me.chkVisibleUsera.Name = "chkVisibleUsera"
        Me.chkVisibleUsera.Size = New System.Drawing.Size(55, 17)
        Me.chkVisibleUsera.TabIndex = 2
        Me.chkVisibleUsera.Text = "Admin"
        Me.chkVisibleUsera.UseVisualStyleBackColor = True
        '
        'grpEnabledUsers
        '
        Me.grpEnabledUsers.Controls.Add(Me.chkEnabledUser4)
        Me.grpEnabledUsers.Controls.Add(Me.chkEnabledUser3)
        Me.grpEnabledUsers.Controls.Add(Me.chkEnabledUser2)
        Me.grpEnabledUsers.Controls.Add(Me.chkEnabledUser1)
        Me.grpEnabledUsers.Controls.Add(Me.chkEnabledUsera)
        Me.grpEnabledUsers.Location = New System.Drawing.Point(694, 50)
        Me.grpEnabledUsers.Name = "grpEnabledUsers"
        Me.grpEnabledUsers.Size = New System.Drawing.Size(120, 124)
        Me.grpEnabledUsers.TabIndex = 13
        Me.grpEnabledUsers.TabStop = False
        Me.grpEnabledUsers.Text = "Enabled"
        '
        'chkEnabledUser4
        '
        Me.chkEnabledUser4.AutoSize = True
        Me.chkEnabledUser4.Location = New System.Drawing.Point(30, 100)
        Me.chkEnabledUser4.Name = "chkEnabledUser4"
        Me.chkEnabledUser4.Size = New System.Drawing.Size(57, 17)
        Me.chkEnabledUser4.TabIndex = 6
        Me.chkEnabledUser4.Text = "User 4"
        Me.chkEnabledUser4.UseVisualStyleBackColor = True
        '
        'chkEnabledUser3
        '
        Me.chkEnabledUser3.AutoSize = True
        Me.chkEnabledUser3.Location = New System.Drawing.Point(30, 80)
        Me.chkEnabledUser3.Name = "chkEnabledUser3"
        Me.chkEnabledUser3.Size = New System.Drawing.Size(57, 17)
        Me.chkEnabledUser3.TabIndex = 5
        Me.chkEnabledUser3.Text = "User 3"
        Me.chkEnabledUser3.UseVisualStyleBackColor = True
        '
        'chkEnabledUser2
        '
        Me.chkEnabledUser2.AutoSize = True
        Me.chkEnabledUser2.Location = New System.Drawing.Point(30, 60)
        Me.chkEnabledUser2.Name = "chkEnabledUser2"
        Me.chkEnabledUser2.Size = New System.Drawing.Size(57, 17)
        Me.chkEnabledUser2.TabIndex = 4
        Me.chkEnabledUser2.Text = "User 2"
        Me.chkEnabledUser2.UseVisualStyleBackColor = True
        '
        'chkEnabledUser1
        '
        Me.chkEnabledUser1.AutoSize = True
        Me.chkEnabledUser1.Location = New System.Drawing.Point(30, 40)
        Me.chkEnabledUser1.Name = "chkEnabledUser1"
        Me.chkEnabledUser1.Size = New System.Drawing.Size(57, 17)
        Me.chkEnabledUser1.TabIndex = 3
        Me.chkEnabledUser1.Text = "User 1"
        Me.chkEnabledUser1.UseVisualStyleBackColor = True
        '
        'chkEnabledUsera
        '
        Me.chkEnabledUsera.AutoSize = True
        Me.chkEnabledUsera.Location = New System.Drawing.Point(30, 20)
        Me.chkEnabledUsera.Name = "chkEnabledUsera"
        Me.chkEnabledUsera.Size = New System.Drawing.Size(55, 17)
        Me.chkEnabledUsera.TabIndex = 2
        Me.chkEnabledUsera.Text = "Admin"
        Me.chkEnabledUsera.UseVisualStyleBackColor = True
        '
        'frmIconCfg
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(821, 442)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpEnabledUsers)
        Me.Controls.Add(Me.grpVisibleUsers)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grpAccess)
        Me.Controls.Add(Me.grpMaster)
        Me.Controls.Add(Me.grpRange)
        Me.Controls.Add(Me.grpCommand)
        Me.Controls.Add(Me.grpID)
        Me.Controls.Add(Me.grpAttributes)
        Me.Controls.Add(Me.grpMisc)
        Me.Controls.Add(Me.grpSpecificModules)
        Me.Controls.Add(Me.grpGenericModules)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIconCfg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Animation"
        Me.grpGenericModules.ResumeLayout(False)
        Me.grpGenericModules.PerformLayout()
        Me.grpSpecificModules.ResumeLayout(False)
        Me.grpSpecificModules.PerformLayout()
        Me.grpMisc.ResumeLayout(False)
        Me.grpMisc.PerformLayout()
        Me.grpAttributes.ResumeLayout(False)
        Me.grpAttributes.PerformLayout()
        CType(Me.pctALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctOFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpID.ResumeLayout(False)
        Me.grpID.PerformLayout()
        Me.grpCommand.ResumeLayout(False)
        Me.grpCommand.PerformLayout()
        Me.grpRange.ResumeLayout(False)
        Me.grpRange.PerformLayout()
        Me.grpMaster.ResumeLayout(False)
        Me.grpMaster.PerformLayout()
        Me.grpAccess.ResumeLayout(False)
        Me.grpAccess.PerformLayout()
        Me.grpVisibleUsers.ResumeLayout(False)
        Me.grpVisibleUsers.PerformLayout()
        Me.grpEnabledUsers.ResumeLayout(False)
        Me.grpEnabledUsers.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuxCommand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpRange = New System.Windows.Forms.GroupBox
        Me.txtDecimals = New System.Windows.Forms.TextBox
        Me.txtMask = New System.Windows.Forms.TextBox
        Me.txtFieldFullScale = New System.Windows.Forms.TextBox
        Me.txtFieldZero = New System.Windows.Forms.TextBox
        Me.txtZero = New System.Windows.Forms.TextBox
        Me.txtFullScale = New System.Windows.Forms.TextBox
        Me.lblDecimals = New System.Windows.Forms.Label
        Me.lblMask = New System.Windows.Forms.Label
        Me.lblZero = New System.Windows.Forms.Label
        Me.lblFullScale = New System.Windows.Forms.Label
        Me.lblFieldZero = New System.Windows.Forms.Label
        Me.lblFieldFullScale = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.grpCommand = New System.Windows.Forms.GroupBox
        Me.optBitToggle = New System.Windows.Forms.RadioButton
        Me.optPresetDlg = New System.Windows.Forms.RadioButton
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.optNoComm = New System.Windows.Forms.RadioButton
        Me.optPreset = New System.Windows.Forms.RadioButton
        Me.optDecrement = New System.Windows.Forms.RadioButton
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
        Me.txtChannel = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblCommon = New System.Windows.Forms.Label
        Me.txtPoint = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPoint = New System.Windows.Forms.Label
        Me.grpType = New System.Windows.Forms.GroupBox
        Me.optDF8RIT = New System.Windows.Forms.RadioButton
        Me.optMemory = New System.Windows.Forms.RadioButton
        Me.chkPopup = New System.Windows.Forms.CheckBox
        Me.optScene = New System.Windows.Forms.RadioButton
        Me.optOpenMap = New System.Windows.Forms.RadioButton
        Me.optRegister = New System.Windows.Forms.RadioButton
        Me.optVirtual = New System.Windows.Forms.RadioButton
        Me.optDFTR = New System.Windows.Forms.RadioButton
        Me.optDFCT = New System.Windows.Forms.RadioButton
        Me.optDFDV = New System.Windows.Forms.RadioButton
        Me.optDFTP = New System.Windows.Forms.RadioButton
        Me.optAO = New System.Windows.Forms.RadioButton
        Me.optDO = New System.Windows.Forms.RadioButton
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpRange.SuspendLayout()
        Me.grpCommand.SuspendLayout()
        Me.grpType.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRange
        '
        Me.grpRange.Controls.Add(Me.txtDecimals)
        Me.grpRange.Controls.Add(Me.txtMask)
        Me.grpRange.Controls.Add(Me.txtFieldFullScale)
        Me.grpRange.Controls.Add(Me.txtFieldZero)
        Me.grpRange.Controls.Add(Me.txtZero)
        Me.grpRange.Controls.Add(Me.txtFullScale)
        Me.grpRange.Controls.Add(Me.lblDecimals)
        Me.grpRange.Controls.Add(Me.lblMask)
        Me.grpRange.Controls.Add(Me.lblZero)
        Me.grpRange.Controls.Add(Me.lblFullScale)
        Me.grpRange.Controls.Add(Me.lblFieldZero)
        Me.grpRange.Controls.Add(Me.lblFieldFullScale)
        Me.grpRange.Location = New System.Drawing.Point(6, 178)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Size = New System.Drawing.Size(234, 147)
        Me.grpRange.TabIndex = 9
        Me.grpRange.TabStop = False
        Me.grpRange.Text = "Range"
        '
        'txtDecimals
        '
        Me.txtDecimals.Location = New System.Drawing.Point(165, 97)
        Me.txtDecimals.Name = "txtDecimals"
        Me.txtDecimals.Size = New System.Drawing.Size(41, 20)
        Me.txtDecimals.TabIndex = 9
        Me.txtDecimals.Text = "0"
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(165, 118)
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(41, 20)
        Me.txtMask.TabIndex = 11
        Me.txtMask.Text = "FFFF"
        '
        'txtFieldFullScale
        '
        Me.txtFieldFullScale.Location = New System.Drawing.Point(165, 76)
        Me.txtFieldFullScale.Name = "txtFieldFullScale"
        Me.txtFieldFullScale.Size = New System.Drawing.Size(41, 20)
        Me.txtFieldFullScale.TabIndex = 7
        Me.txtFieldFullScale.Text = "65535"
        '
        'txtFieldZero
        '
        Me.txtFieldZero.Location = New System.Drawing.Point(165, 55)
        Me.txtFieldZero.Name = "txtFieldZero"
        Me.txtFieldZero.Size = New System.Drawing.Size(41, 20)
        Me.txtFieldZero.TabIndex = 5
        Me.txtFieldZero.Text = "0"
        '
        'txtZero
        '
        Me.txtZero.Location = New System.Drawing.Point(165, 13)
        Me.txtZero.Name = "txtZero"
        Me.txtZero.Size = New System.Drawing.Size(40, 20)
        Me.txtZero.TabIndex = 1
        Me.txtZero.Text = "0"
        '
        'txtFullScale
        '
        Me.txtFullScale.Location = New System.Drawing.Point(165, 34)
        Me.txtFullScale.Name = "txtFullScale"
        Me.txtFullScale.Size = New System.Drawing.Size(40, 20)
        Me.txtFullScale.TabIndex = 3
        Me.txtFullScale.Text = "65535"
        '
        'lblDecimals
        '
        Me.lblDecimals.Location = New System.Drawing.Point(45, 101)
        Me.lblDecimals.Name = "lblDecimals"
        Me.lblDecimals.Size = New System.Drawing.Size(119, 13)
        Me.lblDecimals.TabIndex = 8
        Me.lblDecimals.Text = "No. of Decimals:"
        Me.lblDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMask
        '
        Me.lblMask.Location = New System.Drawing.Point(30, 122)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(134, 13)
        Me.lblMask.TabIndex = 10
        Me.lblMask.Text = "Mask (HEX):"
        Me.lblMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZero
        '
        Me.lblZero.Location = New System.Drawing.Point(43, 17)
        Me.lblZero.Name = "lblZero"
        Me.lblZero.Size = New System.Drawing.Size(121, 12)
        Me.lblZero.TabIndex = 0
        Me.lblZero.Text = "Minimum Value:"
        Me.lblZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFullScale
        '
        Me.lblFullScale.Location = New System.Drawing.Point(44, 38)
        Me.lblFullScale.Name = "lblFullScale"
        Me.lblFullScale.Size = New System.Drawing.Size(120, 13)
        Me.lblFullScale.TabIndex = 2
        Me.lblFullScale.Text = "Maximum Value:"
        Me.lblFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFieldZero
        '
        Me.lblFieldZero.Location = New System.Drawing.Point(30, 59)
        Me.lblFieldZero.Name = "lblFieldZero"
        Me.lblFieldZero.Size = New System.Drawing.Size(134, 12)
        Me.lblFieldZero.TabIndex = 4
        Me.lblFieldZero.Text = "Field Minimum Value:"
        Me.lblFieldZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFieldFullScale
        '
        Me.lblFieldFullScale.Location = New System.Drawing.Point(31, 80)
        Me.lblFieldFullScale.Name = "lblFieldFullScale"
        Me.lblFieldFullScale.Size = New System.Drawing.Size(133, 13)
        Me.lblFieldFullScale.TabIndex = 6
        Me.lblFieldFullScale.Text = "Field Maximum Value:"
        Me.lblFieldFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(134, 331)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpCommand
        '
        Me.grpCommand.Controls.Add(Me.optBitToggle)
        Me.grpCommand.Controls.Add(Me.optPresetDlg)
        Me.grpCommand.Controls.Add(Me.txtValue)
        Me.grpCommand.Controls.Add(Me.optNoComm)
        Me.grpCommand.Controls.Add(Me.optPreset)
        Me.grpCommand.Controls.Add(Me.optDecrement)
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
        Me.grpCommand.Location = New System.Drawing.Point(247, 6)
        Me.grpCommand.Name = "grpCommand"
        Me.grpCommand.Size = New System.Drawing.Size(154, 318)
        Me.grpCommand.TabIndex = 10
        Me.grpCommand.TabStop = False
        Me.grpCommand.Text = "Commands"
        '
        'optBitToggle
        '
        Me.optBitToggle.AutoSize = True
        Me.optBitToggle.Location = New System.Drawing.Point(10, 284)
        Me.optBitToggle.Name = "optBitToggle"
        Me.optBitToggle.Size = New System.Drawing.Size(98, 17)
        Me.optBitToggle.TabIndex = 16
        Me.optBitToggle.TabStop = True
        Me.optBitToggle.Tag = "16"
        Me.optBitToggle.Text = "Bit Complement"
        Me.optBitToggle.UseVisualStyleBackColor = True
        '
        'optPresetDlg
        '
        Me.optPresetDlg.AutoSize = True
        Me.optPresetDlg.Location = New System.Drawing.Point(10, 266)
        Me.optPresetDlg.Name = "optPresetDlg"
        Me.optPresetDlg.Size = New System.Drawing.Size(82, 17)
        Me.optPresetDlg.TabIndex = 15
        Me.optPresetDlg.TabStop = True
        Me.optPresetDlg.Tag = "13"
        Me.optPresetDlg.Text = "Preset to ??"
        Me.optPresetDlg.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(104, 230)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(40, 20)
        Me.txtValue.TabIndex = 13
        Me.txtValue.Text = "0"
        '
        'optNoComm
        '
        Me.optNoComm.AutoSize = True
        Me.optNoComm.Location = New System.Drawing.Point(10, 14)
        Me.optNoComm.Name = "optNoComm"
        Me.optNoComm.Size = New System.Drawing.Size(51, 17)
        Me.optNoComm.TabIndex = 0
        Me.optNoComm.TabStop = True
        Me.optNoComm.Tag = "0"
        Me.optNoComm.Text = "None"
        Me.optNoComm.UseVisualStyleBackColor = True
        '
        'optPreset
        '
        Me.optPreset.AutoSize = True
        Me.optPreset.Location = New System.Drawing.Point(10, 248)
        Me.optPreset.Name = "optPreset"
        Me.optPreset.Size = New System.Drawing.Size(67, 17)
        Me.optPreset.TabIndex = 14
        Me.optPreset.TabStop = True
        Me.optPreset.Tag = "12"
        Me.optPreset.Text = "Preset to"
        Me.optPreset.UseVisualStyleBackColor = True
        '
        'optDecrement
        '
        Me.optDecrement.AutoSize = True
        Me.optDecrement.Location = New System.Drawing.Point(10, 230)
        Me.optDecrement.Name = "optDecrement"
        Me.optDecrement.Size = New System.Drawing.Size(91, 17)
        Me.optDecrement.TabIndex = 12
        Me.optDecrement.TabStop = True
        Me.optDecrement.Tag = "11"
        Me.optDecrement.Text = "Decrement by"
        Me.optDecrement.UseVisualStyleBackColor = True
        '
        'optIncrement
        '
        Me.optIncrement.AutoSize = True
        Me.optIncrement.Location = New System.Drawing.Point(10, 212)
        Me.optIncrement.Name = "optIncrement"
        Me.optIncrement.Size = New System.Drawing.Size(86, 17)
        Me.optIncrement.TabIndex = 11
        Me.optIncrement.TabStop = True
        Me.optIncrement.Tag = "10"
        Me.optIncrement.Text = "Increment by"
        Me.optIncrement.UseVisualStyleBackColor = True
        '
        'optManClose
        '
        Me.optManClose.AutoSize = True
        Me.optManClose.Location = New System.Drawing.Point(10, 140)
        Me.optManClose.Name = "optManClose"
        Me.optManClose.Size = New System.Drawing.Size(89, 17)
        Me.optManClose.TabIndex = 7
        Me.optManClose.TabStop = True
        Me.optManClose.Tag = "9"
        Me.optManClose.Text = "Manual Close"
        Me.optManClose.UseVisualStyleBackColor = True
        '
        'optManOpen
        '
        Me.optManOpen.AutoSize = True
        Me.optManOpen.Location = New System.Drawing.Point(10, 122)
        Me.optManOpen.Name = "optManOpen"
        Me.optManOpen.Size = New System.Drawing.Size(89, 17)
        Me.optManOpen.TabIndex = 6
        Me.optManOpen.TabStop = True
        Me.optManOpen.Tag = "8"
        Me.optManOpen.Text = "Manual Open"
        Me.optManOpen.UseVisualStyleBackColor = True
        '
        'optStop
        '
        Me.optStop.AutoSize = True
        Me.optStop.Location = New System.Drawing.Point(10, 194)
        Me.optStop.Name = "optStop"
        Me.optStop.Size = New System.Drawing.Size(47, 17)
        Me.optStop.TabIndex = 10
        Me.optStop.TabStop = True
        Me.optStop.Tag = "7"
        Me.optStop.Text = "Stop"
        Me.optStop.UseVisualStyleBackColor = True
        '
        'optClose
        '
        Me.optClose.AutoSize = True
        Me.optClose.Location = New System.Drawing.Point(10, 176)
        Me.optClose.Name = "optClose"
        Me.optClose.Size = New System.Drawing.Size(51, 17)
        Me.optClose.TabIndex = 9
        Me.optClose.TabStop = True
        Me.optClose.Tag = "6"
        Me.optClose.Text = "Close"
        Me.optClose.UseVisualStyleBackColor = True
        '
        'optOpen
        '
        Me.optOpen.AutoSize = True
        Me.optOpen.Location = New System.Drawing.Point(10, 158)
        Me.optOpen.Name = "optOpen"
        Me.optOpen.Size = New System.Drawing.Size(51, 17)
        Me.optOpen.TabIndex = 8
        Me.optOpen.TabStop = True
        Me.optOpen.Tag = "5"
        Me.optOpen.Text = "Open"
        Me.optOpen.UseVisualStyleBackColor = True
        '
        'optReset
        '
        Me.optReset.AutoSize = True
        Me.optReset.Location = New System.Drawing.Point(10, 104)
        Me.optReset.Name = "optReset"
        Me.optReset.Size = New System.Drawing.Size(53, 17)
        Me.optReset.TabIndex = 5
        Me.optReset.TabStop = True
        Me.optReset.Tag = "4"
        Me.optReset.Text = "Reset"
        Me.optReset.UseVisualStyleBackColor = True
        '
        'optSet
        '
        Me.optSet.AutoSize = True
        Me.optSet.Location = New System.Drawing.Point(10, 86)
        Me.optSet.Name = "optSet"
        Me.optSet.Size = New System.Drawing.Size(41, 17)
        Me.optSet.TabIndex = 4
        Me.optSet.TabStop = True
        Me.optSet.Tag = "3"
        Me.optSet.Text = "Set"
        Me.optSet.UseVisualStyleBackColor = True
        '
        'optPulse
        '
        Me.optPulse.AutoSize = True
        Me.optPulse.Location = New System.Drawing.Point(10, 68)
        Me.optPulse.Name = "optPulse"
        Me.optPulse.Size = New System.Drawing.Size(51, 17)
        Me.optPulse.TabIndex = 3
        Me.optPulse.TabStop = True
        Me.optPulse.Tag = "14"
        Me.optPulse.Text = "Pulse"
        Me.optPulse.UseVisualStyleBackColor = True
        '
        'optTemporary
        '
        Me.optTemporary.AutoSize = True
        Me.optTemporary.Location = New System.Drawing.Point(10, 50)
        Me.optTemporary.Name = "optTemporary"
        Me.optTemporary.Size = New System.Drawing.Size(72, 17)
        Me.optTemporary.TabIndex = 2
        Me.optTemporary.TabStop = True
        Me.optTemporary.Tag = "2"
        Me.optTemporary.Text = "Temporay"
        Me.optTemporary.UseVisualStyleBackColor = True
        '
        'optToggle
        '
        Me.optToggle.AutoSize = True
        Me.optToggle.Location = New System.Drawing.Point(10, 32)
        Me.optToggle.Name = "optToggle"
        Me.optToggle.Size = New System.Drawing.Size(58, 17)
        Me.optToggle.TabIndex = 1
        Me.optToggle.TabStop = True
        Me.optToggle.Tag = "1"
        Me.optToggle.Text = "Toggle"
        Me.optToggle.UseVisualStyleBackColor = True
        '
        'txtChannel
        '
        Me.txtChannel.Enabled = False
        Me.txtChannel.Location = New System.Drawing.Point(162, 10)
        Me.txtChannel.MaxLength = 1
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(14, 20)
        Me.txtChannel.TabIndex = 5
        Me.txtChannel.Text = "1"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(195, 331)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(126, 10)
        Me.txtAddress.MaxLength = 5
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(31, 20)
        Me.txtAddress.TabIndex = 3
        Me.txtAddress.Text = "1"
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCommon
        '
        Me.lblCommon.AutoSize = True
        Me.lblCommon.Location = New System.Drawing.Point(155, 14)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(10, 13)
        Me.lblCommon.TabIndex = 4
        Me.lblCommon.Text = ":"
        Me.lblCommon.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(182, 10)
        Me.txtPoint.MaxLength = 2
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(22, 20)
        Me.txtPoint.TabIndex = 7
        Me.txtPoint.Text = "1"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(17, 15)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(111, 13)
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "Address and Point:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPoint
        '
        Me.lblPoint.AutoSize = True
        Me.lblPoint.Location = New System.Drawing.Point(174, 13)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(10, 13)
        Me.lblPoint.TabIndex = 6
        Me.lblPoint.Text = "."
        Me.lblPoint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.optDF8RIT)
        Me.grpType.Controls.Add(Me.optMemory)
        Me.grpType.Controls.Add(Me.chkPopup)
        Me.grpType.Controls.Add(Me.optScene)
        Me.grpType.Controls.Add(Me.optOpenMap)
        Me.grpType.Controls.Add(Me.optRegister)
        Me.grpType.Controls.Add(Me.optVirtual)
        Me.grpType.Controls.Add(Me.optDFTR)
        Me.grpType.Controls.Add(Me.optDFCT)
        Me.grpType.Controls.Add(Me.optDFDV)
        Me.grpType.Controls.Add(Me.optDFTP)
        Me.grpType.Controls.Add(Me.optAO)
        Me.grpType.Controls.Add(Me.optDO)
        Me.grpType.Location = New System.Drawing.Point(6, 28)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(234, 146)
        Me.grpType.TabIndex = 8
        Me.grpType.TabStop = False
        Me.grpType.Text = "Type"
        '
        'optDF8RIT
        '
        Me.optDF8RIT.AutoSize = True
        Me.optDF8RIT.Location = New System.Drawing.Point(116, 46)
        Me.optDF8RIT.Name = "optDF8RIT"
        Me.optDF8RIT.Size = New System.Drawing.Size(77, 17)
        Me.optDF8RIT.TabIndex = 12
        Me.optDF8RIT.TabStop = True
        Me.optDF8RIT.Tag = "10"
        Me.optDF8RIT.Text = "8RIT / 4RI"
        Me.optDF8RIT.UseVisualStyleBackColor = True
        '
        'optMemory
        '
        Me.optMemory.AutoSize = True
        Me.optMemory.Location = New System.Drawing.Point(7, 78)
        Me.optMemory.Name = "optMemory"
        Me.optMemory.Size = New System.Drawing.Size(96, 17)
        Me.optMemory.TabIndex = 11
        Me.optMemory.TabStop = True
        Me.optMemory.Tag = "176"
        Me.optMemory.Text = "Generic Words"
        Me.optMemory.UseVisualStyleBackColor = True
        '
        'chkPopup
        '
        Me.chkPopup.AutoSize = True
        Me.chkPopup.Enabled = False
        Me.chkPopup.Location = New System.Drawing.Point(117, 119)
        Me.chkPopup.Name = "chkPopup"
        Me.chkPopup.Size = New System.Drawing.Size(57, 17)
        Me.chkPopup.TabIndex = 10
        Me.chkPopup.Text = "Popup"
        Me.chkPopup.UseVisualStyleBackColor = True
        '
        'optScene
        '
        Me.optScene.AutoSize = True
        Me.optScene.Location = New System.Drawing.Point(116, 94)
        Me.optScene.Name = "optScene"
        Me.optScene.Size = New System.Drawing.Size(56, 17)
        Me.optScene.TabIndex = 9
        Me.optScene.TabStop = True
        Me.optScene.Tag = "144"
        Me.optScene.Text = "Scene"
        Me.optScene.UseVisualStyleBackColor = True
        '
        'optOpenMap
        '
        Me.optOpenMap.AutoSize = True
        Me.optOpenMap.Location = New System.Drawing.Point(7, 119)
        Me.optOpenMap.Name = "optOpenMap"
        Me.optOpenMap.Size = New System.Drawing.Size(75, 17)
        Me.optOpenMap.TabIndex = 8
        Me.optOpenMap.TabStop = True
        Me.optOpenMap.Tag = "96"
        Me.optOpenMap.Text = "Open Map"
        Me.optOpenMap.UseVisualStyleBackColor = True
        '
        'optRegister
        '
        Me.optRegister.AutoSize = True
        Me.optRegister.Location = New System.Drawing.Point(7, 62)
        Me.optRegister.Name = "optRegister"
        Me.optRegister.Size = New System.Drawing.Size(64, 17)
        Me.optRegister.TabIndex = 3
        Me.optRegister.TabStop = True
        Me.optRegister.Tag = "128"
        Me.optRegister.Text = "Register"
        Me.optRegister.UseVisualStyleBackColor = True
        '
        'optVirtual
        '
        Me.optVirtual.AutoSize = True
        Me.optVirtual.Location = New System.Drawing.Point(7, 46)
        Me.optVirtual.Name = "optVirtual"
        Me.optVirtual.Size = New System.Drawing.Size(81, 17)
        Me.optVirtual.TabIndex = 2
        Me.optVirtual.TabStop = True
        Me.optVirtual.Tag = "112"
        Me.optVirtual.Text = "Virtual Point"
        Me.optVirtual.UseVisualStyleBackColor = True
        '
        'optDFTR
        '
        Me.optDFTR.AutoSize = True
        Me.optDFTR.Location = New System.Drawing.Point(116, 30)
        Me.optDFTR.Name = "optDFTR"
        Me.optDFTR.Size = New System.Drawing.Size(40, 17)
        Me.optDFTR.TabIndex = 5
        Me.optDFTR.TabStop = True
        Me.optDFTR.Tag = "52"
        Me.optDFTR.Text = "TR"
        Me.optDFTR.UseVisualStyleBackColor = True
        '
        'optDFCT
        '
        Me.optDFCT.AutoSize = True
        Me.optDFCT.Location = New System.Drawing.Point(116, 78)
        Me.optDFCT.Name = "optDFCT"
        Me.optDFCT.Size = New System.Drawing.Size(112, 17)
        Me.optDFCT.TabIndex = 7
        Me.optDFCT.TabStop = True
        Me.optDFCT.Tag = "175"
        Me.optDFCT.Text = "CT (Dig) / iGLASS"
        Me.optDFCT.UseVisualStyleBackColor = True
        '
        'optDFDV
        '
        Me.optDFDV.AutoSize = True
        Me.optDFDV.Location = New System.Drawing.Point(116, 62)
        Me.optDFDV.Name = "optDFDV"
        Me.optDFDV.Size = New System.Drawing.Size(40, 17)
        Me.optDFDV.TabIndex = 6
        Me.optDFDV.TabStop = True
        Me.optDFDV.Tag = "243"
        Me.optDFDV.Text = "DV"
        Me.optDFDV.UseVisualStyleBackColor = True
        '
        'optDFTP
        '
        Me.optDFTP.AutoSize = True
        Me.optDFTP.Location = New System.Drawing.Point(116, 14)
        Me.optDFTP.Name = "optDFTP"
        Me.optDFTP.Size = New System.Drawing.Size(39, 17)
        Me.optDFTP.TabIndex = 4
        Me.optDFTP.TabStop = True
        Me.optDFTP.Tag = "36"
        Me.optDFTP.Text = "TP"
        Me.optDFTP.UseVisualStyleBackColor = True
        '
        'optAO
        '
        Me.optAO.AutoSize = True
        Me.optAO.Location = New System.Drawing.Point(7, 30)
        Me.optAO.Name = "optAO"
        Me.optAO.Size = New System.Drawing.Size(93, 17)
        Me.optAO.TabIndex = 1
        Me.optAO.TabStop = True
        Me.optAO.Tag = "64"
        Me.optAO.Text = "Analog Output"
        Me.optAO.UseVisualStyleBackColor = True
        '
        'optDO
        '
        Me.optDO.AutoSize = True
        Me.optDO.Location = New System.Drawing.Point(7, 14)
        Me.optDO.Name = "optDO"
        Me.optDO.Size = New System.Drawing.Size(89, 17)
        Me.optDO.TabIndex = 0
        Me.optDO.TabStop = True
        Me.optDO.Tag = "32"
        Me.optDO.Text = "Digital Output"
        Me.optDO.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(339, 331)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(60, 25)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmAuxCommand
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(407, 362)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grpRange)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpCommand)
        Me.Controls.Add(Me.txtChannel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblCommon)
        Me.Controls.Add(Me.txtPoint)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblPoint)
        Me.Controls.Add(Me.grpType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAuxCommand"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alternative Command"
        Me.grpRange.ResumeLayout(False)
        Me.grpRange.PerformLayout()
        Me.grpCommand.ResumeLayout(False)
        Me.grpCommand.PerformLayout()
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpRange As System.Windows.Forms.GroupBox
    Friend WithEvents txtDecimals As System.Windows.Forms.TextBox
    Friend WithEvents txtMask As System.Windows.Forms.TextBox
    Friend WithEvents txtFieldFullScale As System.Windows.Forms.TextBox
    Friend WithEvents txtFieldZero As System.Windows.Forms.TextBox
    Friend WithEvents txtZero As System.Windows.Forms.TextBox
    Friend WithEvents txtFullScale As System.Windows.Forms.TextBox
    Friend WithEvents lblDecimals As System.Windows.Forms.Label
    Friend WithEvents lblMask As System.Windows.Forms.Label
    Friend WithEvents lblZero As System.Windows.Forms.Label
    Friend WithEvents lblFullScale As System.Windows.Forms.Label
    Friend WithEvents lblFieldZero As System.Windows.Forms.Label
    Friend WithEvents lblFieldFullScale As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpCommand As System.Windows.Forms.GroupBox
    Friend WithEvents optPresetDlg As System.Windows.Forms.RadioButton
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents optNoComm As System.Windows.Forms.RadioButton
    Friend WithEvents optPreset As System.Windows.Forms.RadioButton
    Friend WithEvents optDecrement As System.Windows.Forms.RadioButton
    Friend WithEvents optIncrement As System.Windows.Forms.RadioButton
    Friend WithEvents optManClose As System.Windows.Forms.RadioButton
    Friend WithEvents optManOpen As System.Windows.Forms.RadioButton
    Friend WithEvents optStop As System.Windows.Forms.RadioButton
    Friend WithEvents optClose As System.Windows.Forms.RadioButton
    Friend WithEvents optOpen As System.Windows.Forms.RadioButton
    Friend WithEvents optReset As System.Windows.Forms.RadioButton
    Friend WithEvents optSet As System.Windows.Forms.RadioButton
    Friend WithEvents optPulse As System.Windows.Forms.RadioButton
    Friend WithEvents optTemporary As System.Windows.Forms.RadioButton
    Friend WithEvents optToggle As System.Windows.Forms.RadioButton
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPoint As System.Windows.Forms.Label
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents optRegister As System.Windows.Forms.RadioButton
    Friend WithEvents optVirtual As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTR As System.Windows.Forms.RadioButton
    Friend WithEvents optDFCT As System.Windows.Forms.RadioButton
    Friend WithEvents optDFDV As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTP As System.Windows.Forms.RadioButton
    Friend WithEvents optAO As System.Windows.Forms.RadioButton
    Friend WithEvents optDO As System.Windows.Forms.RadioButton
    Friend WithEvents optScene As System.Windows.Forms.RadioButton
    Friend WithEvents optOpenMap As System.Windows.Forms.RadioButton
    Friend WithEvents chkPopup As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents optMemory As System.Windows.Forms.RadioButton
    Friend WithEvents optBitToggle As System.Windows.Forms.RadioButton
    Friend WithEvents optDF8RIT As System.Windows.Forms.RadioButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDFTouchProgram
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
        Me.components = New System.ComponentModel.Container
        Me.btnClose = New System.Windows.Forms.Button
        Me.spCom = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrRx = New System.Windows.Forms.Timer(Me.components)
        Me.btnResetSystem = New System.Windows.Forms.Button
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.dlgBrowse = New System.Windows.Forms.FolderBrowserDialog
        Me.btnWrite = New System.Windows.Forms.Button
        Me.pbSend = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnCOM = New System.Windows.Forms.Button
        Me.lblCOM = New System.Windows.Forms.Label
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnResetNAND = New System.Windows.Forms.Button
        Me.lstProject = New System.Windows.Forms.ListBox
        Me.btnCheck = New System.Windows.Forms.Button
        Me.lstNAND = New System.Windows.Forms.ListBox
        Me.btnProgram = New System.Windows.Forms.Button
        Me.tmrTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.cmbPort = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnResetE2 = New System.Windows.Forms.Button
        Me.btnStandBy = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnDebug = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.chkSysFile = New System.Windows.Forms.CheckBox
        Me.btnCopy = New System.Windows.Forms.Button
        Me.btnDeleteSD = New System.Windows.Forms.Button
        Me.btnResetNANDMNU = New System.Windows.Forms.Button
        Me.btnResetNANDLIB = New System.Windows.Forms.Button
        Me.btnFirmware = New System.Windows.Forms.Button
        Me.btnUpload = New System.Windows.Forms.Button
        Me.btnCalibrate = New System.Windows.Forms.Button
        Me.btnLogger = New System.Windows.Forms.Button
        Me.rtbLogger = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(419, 497)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 26)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'spCom
        '
        Me.spCom.ReadBufferSize = 8192
        '
        'tmrRx
        '
        Me.tmrRx.Enabled = True
        '
        'btnResetSystem
        '
        Me.btnResetSystem.Location = New System.Drawing.Point(420, 241)
        Me.btnResetSystem.Name = "btnResetSystem"
        Me.btnResetSystem.Size = New System.Drawing.Size(90, 26)
        Me.btnResetSystem.TabIndex = 11
        Me.btnResetSystem.Text = "Reset System"
        Me.btnResetSystem.UseVisualStyleBackColor = True
        '
        'txtDir
        '
        Me.txtDir.Location = New System.Drawing.Point(6, 6)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.Size = New System.Drawing.Size(411, 20)
        Me.txtDir.TabIndex = 23
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(420, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(90, 26)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "&Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(514, 224)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(90, 26)
        Me.btnWrite.TabIndex = 10
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = True
        Me.btnWrite.Visible = False
        '
        'pbSend
        '
        Me.pbSend.Location = New System.Drawing.Point(6, 504)
        Me.pbSend.Name = "pbSend"
        Me.pbSend.Size = New System.Drawing.Size(408, 16)
        Me.pbSend.TabIndex = 28
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(6, 482)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 26
        '
        'btnCOM
        '
        Me.btnCOM.Location = New System.Drawing.Point(514, 57)
        Me.btnCOM.Name = "btnCOM"
        Me.btnCOM.Size = New System.Drawing.Size(90, 26)
        Me.btnCOM.TabIndex = 2
        Me.btnCOM.Text = "Open COM"
        Me.btnCOM.UseVisualStyleBackColor = True
        Me.btnCOM.Visible = False
        '
        'lblCOM
        '
        Me.lblCOM.Location = New System.Drawing.Point(423, 44)
        Me.lblCOM.Name = "lblCOM"
        Me.lblCOM.Size = New System.Drawing.Size(81, 13)
        Me.lblCOM.TabIndex = 1
        Me.lblCOM.Text = "- - -"
        Me.lblCOM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(514, 149)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(90, 26)
        Me.btnRead.TabIndex = 7
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        Me.btnRead.Visible = False
        '
        'btnResetNAND
        '
        Me.btnResetNAND.Location = New System.Drawing.Point(514, 294)
        Me.btnResetNAND.Name = "btnResetNAND"
        Me.btnResetNAND.Size = New System.Drawing.Size(90, 26)
        Me.btnResetNAND.TabIndex = 12
        Me.btnResetNAND.Text = "Reset NAND"
        Me.btnResetNAND.UseVisualStyleBackColor = True
        Me.btnResetNAND.Visible = False
        '
        'lstProject
        '
        Me.lstProject.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProject.FormattingEnabled = True
        Me.lstProject.ItemHeight = 15
        Me.lstProject.Location = New System.Drawing.Point(8, 32)
        Me.lstProject.Name = "lstProject"
        Me.lstProject.ScrollAlwaysVisible = True
        Me.lstProject.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstProject.Size = New System.Drawing.Size(408, 439)
        Me.lstProject.TabIndex = 24
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(514, 174)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(90, 26)
        Me.btnCheck.TabIndex = 8
        Me.btnCheck.Text = "Check"
        Me.btnCheck.UseVisualStyleBackColor = True
        Me.btnCheck.Visible = False
        '
        'lstNAND
        '
        Me.lstNAND.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNAND.FormattingEnabled = True
        Me.lstNAND.ItemHeight = 15
        Me.lstNAND.Location = New System.Drawing.Point(612, 39)
        Me.lstNAND.Name = "lstNAND"
        Me.lstNAND.ScrollAlwaysVisible = True
        Me.lstNAND.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstNAND.Size = New System.Drawing.Size(408, 424)
        Me.lstNAND.TabIndex = 25
        '
        'btnProgram
        '
        Me.btnProgram.Location = New System.Drawing.Point(420, 90)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(90, 26)
        Me.btnProgram.TabIndex = 4
        Me.btnProgram.Text = "Program"
        Me.btnProgram.UseVisualStyleBackColor = True
        '
        'tmrTimeout
        '
        Me.tmrTimeout.Interval = 3000
        '
        'cmbPort
        '
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(420, 59)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(88, 21)
        Me.cmbPort.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(419, 445)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 26)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnResetE2
        '
        Me.btnResetE2.Location = New System.Drawing.Point(514, 369)
        Me.btnResetE2.Name = "btnResetE2"
        Me.btnResetE2.Size = New System.Drawing.Size(90, 26)
        Me.btnResetE2.TabIndex = 16
        Me.btnResetE2.Text = "Reset E2"
        Me.btnResetE2.UseVisualStyleBackColor = True
        Me.btnResetE2.Visible = False
        '
        'btnStandBy
        '
        Me.btnStandBy.Location = New System.Drawing.Point(514, 124)
        Me.btnStandBy.Name = "btnStandBy"
        Me.btnStandBy.Size = New System.Drawing.Size(90, 26)
        Me.btnStandBy.TabIndex = 6
        Me.btnStandBy.Text = "PIC StandBy"
        Me.btnStandBy.UseVisualStyleBackColor = True
        Me.btnStandBy.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(419, 471)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 26)
        Me.btnHelp.TabIndex = 21
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnDebug
        '
        Me.btnDebug.Location = New System.Drawing.Point(514, 98)
        Me.btnDebug.Name = "btnDebug"
        Me.btnDebug.Size = New System.Drawing.Size(90, 26)
        Me.btnDebug.TabIndex = 19
        Me.btnDebug.Text = "Debug"
        Me.btnDebug.UseVisualStyleBackColor = True
        Me.btnDebug.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(514, 199)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 26)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnDelete.Visible = False
        '
        'chkSysFile
        '
        Me.chkSysFile.AutoSize = True
        Me.chkSysFile.Location = New System.Drawing.Point(311, 481)
        Me.chkSysFile.Name = "chkSysFile"
        Me.chkSysFile.Size = New System.Drawing.Size(84, 17)
        Me.chkSysFile.TabIndex = 27
        Me.chkSysFile.Text = "System Files"
        Me.chkSysFile.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(514, 394)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(90, 26)
        Me.btnCopy.TabIndex = 17
        Me.btnCopy.Text = "NAND->SDHC"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnDeleteSD
        '
        Me.btnDeleteSD.Location = New System.Drawing.Point(514, 419)
        Me.btnDeleteSD.Name = "btnDeleteSD"
        Me.btnDeleteSD.Size = New System.Drawing.Size(90, 26)
        Me.btnDeleteSD.TabIndex = 18
        Me.btnDeleteSD.Text = "Clear SD"
        Me.btnDeleteSD.UseVisualStyleBackColor = True
        '
        'btnResetNANDMNU
        '
        Me.btnResetNANDMNU.Location = New System.Drawing.Point(514, 319)
        Me.btnResetNANDMNU.Name = "btnResetNANDMNU"
        Me.btnResetNANDMNU.Size = New System.Drawing.Size(90, 26)
        Me.btnResetNANDMNU.TabIndex = 13
        Me.btnResetNANDMNU.Text = "Reset SYS"
        Me.btnResetNANDMNU.UseVisualStyleBackColor = True
        Me.btnResetNANDMNU.Visible = False
        '
        'btnResetNANDLIB
        '
        Me.btnResetNANDLIB.Location = New System.Drawing.Point(514, 344)
        Me.btnResetNANDLIB.Name = "btnResetNANDLIB"
        Me.btnResetNANDLIB.Size = New System.Drawing.Size(90, 26)
        Me.btnResetNANDLIB.TabIndex = 14
        Me.btnResetNANDLIB.Text = "Reset USER"
        Me.btnResetNANDLIB.UseVisualStyleBackColor = True
        Me.btnResetNANDLIB.Visible = False
        '
        'btnFirmware
        '
        Me.btnFirmware.Location = New System.Drawing.Point(420, 166)
        Me.btnFirmware.Name = "btnFirmware"
        Me.btnFirmware.Size = New System.Drawing.Size(90, 26)
        Me.btnFirmware.TabIndex = 5
        Me.btnFirmware.Text = "Update FW"
        Me.btnFirmware.UseVisualStyleBackColor = True
        '
        'btnUpload
        '
        Me.btnUpload.Location = New System.Drawing.Point(420, 116)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(90, 26)
        Me.btnUpload.TabIndex = 4
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'btnCalibrate
        '
        Me.btnCalibrate.Location = New System.Drawing.Point(420, 191)
        Me.btnCalibrate.Name = "btnCalibrate"
        Me.btnCalibrate.Size = New System.Drawing.Size(90, 26)
        Me.btnCalibrate.TabIndex = 29
        Me.btnCalibrate.Text = "Calibrate"
        Me.btnCalibrate.UseVisualStyleBackColor = True
        '
        'btnLogger
        '
        Me.btnLogger.Location = New System.Drawing.Point(515, 257)
        Me.btnLogger.Name = "btnLogger"
        Me.btnLogger.Size = New System.Drawing.Size(90, 26)
        Me.btnLogger.TabIndex = 30
        Me.btnLogger.Text = "Logger"
        Me.btnLogger.UseVisualStyleBackColor = True
        '
        'rtbLogger
        '
        Me.rtbLogger.DetectUrls = False
        Me.rtbLogger.Location = New System.Drawing.Point(9, 69)
        Me.rtbLogger.Name = "rtbLogger"
        Me.rtbLogger.Size = New System.Drawing.Size(405, 369)
        Me.rtbLogger.TabIndex = 31
        Me.rtbLogger.Text = ""
        Me.rtbLogger.Visible = False
        '
        'frmDFTouchProgram
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(607, 525)
        Me.Controls.Add(Me.rtbLogger)
        Me.Controls.Add(Me.btnLogger)
        Me.Controls.Add(Me.btnCalibrate)
        Me.Controls.Add(Me.btnFirmware)
        Me.Controls.Add(Me.btnDeleteSD)
        Me.Controls.Add(Me.chkSysFile)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.cmbPort)
        Me.Controls.Add(Me.lstNAND)
        Me.Controls.Add(Me.lstProject)
        Me.Controls.Add(Me.lblCOM)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbSend)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtDir)
        Me.Controls.Add(Me.btnCOM)
        Me.Controls.Add(Me.btnStandBy)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnDebug)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.btnProgram)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnResetE2)
        Me.Controls.Add(Me.btnResetNANDLIB)
        Me.Controls.Add(Me.btnResetNANDMNU)
        Me.Controls.Add(Me.btnResetNAND)
        Me.Controls.Add(Me.btnResetSystem)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDFTouchProgram"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program DFTouch"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents spCom As System.IO.Ports.SerialPort
    Friend WithEvents tmrRx As System.Windows.Forms.Timer
    Friend WithEvents btnResetSystem As System.Windows.Forms.Button
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents dlgBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents pbSend As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnCOM As System.Windows.Forms.Button
    Friend WithEvents lblCOM As System.Windows.Forms.Label
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnResetNAND As System.Windows.Forms.Button
    Friend WithEvents lstProject As System.Windows.Forms.ListBox
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents lstNAND As System.Windows.Forms.ListBox
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents tmrTimeout As System.Windows.Forms.Timer
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnResetE2 As System.Windows.Forms.Button
    Friend WithEvents btnStandBy As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnDebug As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents chkSysFile As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSD As System.Windows.Forms.Button
    Friend WithEvents btnResetNANDMNU As System.Windows.Forms.Button
    Friend WithEvents btnResetNANDLIB As System.Windows.Forms.Button
    Friend WithEvents btnFirmware As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnCalibrate As System.Windows.Forms.Button
    Friend WithEvents btnLogger As System.Windows.Forms.Button
    Friend WithEvents rtbLogger As System.Windows.Forms.RichTextBox
End Class

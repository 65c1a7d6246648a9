<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriver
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
        Me.grpInterface = New System.Windows.Forms.GroupBox
        Me.optDFRS = New System.Windows.Forms.RadioButton
        Me.optDFUSB = New System.Windows.Forms.RadioButton
        Me.optDFAPP = New System.Windows.Forms.RadioButton
        Me.optDFTS = New System.Windows.Forms.RadioButton
        Me.optDFCP = New System.Windows.Forms.RadioButton
        Me.optDFPRO = New System.Windows.Forms.RadioButton
        Me.optDFWEB = New System.Windows.Forms.RadioButton
        Me.optDFH = New System.Windows.Forms.RadioButton
        Me.optWEBCON = New System.Windows.Forms.RadioButton
        Me.grpSerial = New System.Windows.Forms.GroupBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.cmbPort = New System.Windows.Forms.ComboBox
        Me.lblBaud = New System.Windows.Forms.Label
        Me.cmbBaud = New System.Windows.Forms.ComboBox
        Me.btnAuto = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.grpIP = New System.Windows.Forms.GroupBox
        Me.chkIP = New System.Windows.Forms.CheckBox
        Me.lblIP = New System.Windows.Forms.Label
        Me.txtIP0 = New System.Windows.Forms.TextBox
        Me.txtIP1 = New System.Windows.Forms.TextBox
        Me.txtIP2 = New System.Windows.Forms.TextBox
        Me.txtIP3 = New System.Windows.Forms.TextBox
        Me.lblIPPort = New System.Windows.Forms.Label
        Me.txtIPPort = New System.Windows.Forms.TextBox
        Me.chkServerName = New System.Windows.Forms.CheckBox
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.mtbPassword = New System.Windows.Forms.MaskedTextBox
        Me.lblIOServer = New System.Windows.Forms.Label
        Me.txtIOServer = New System.Windows.Forms.TextBox
        Me.lblTimeout = New System.Windows.Forms.Label
        Me.txtTimeout = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.spCOM = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrDXP = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.tmrIPRx = New System.Windows.Forms.Timer(Me.components)
        Me.grpInterface.SuspendLayout()
        Me.grpSerial.SuspendLayout()
        Me.grpIP.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpInterface
        '
        Me.grpInterface.Controls.Add(Me.optDFRS)
        Me.grpInterface.Controls.Add(Me.optDFUSB)
        Me.grpInterface.Controls.Add(Me.optDFAPP)
        Me.grpInterface.Controls.Add(Me.optDFTS)
        Me.grpInterface.Controls.Add(Me.optDFCP)
        Me.grpInterface.Controls.Add(Me.optDFPRO)
        Me.grpInterface.Controls.Add(Me.optDFWEB)
        Me.grpInterface.Controls.Add(Me.optDFH)
        Me.grpInterface.Controls.Add(Me.optWEBCON)
        Me.grpInterface.Location = New System.Drawing.Point(12, 12)
        Me.grpInterface.Name = "grpInterface"
        Me.grpInterface.Size = New System.Drawing.Size(150, 300)
        Me.grpInterface.TabIndex = 0
        Me.grpInterface.TabStop = False
        Me.grpInterface.Text = "Interface"
        '
        'optDFRS
        '
        Me.optDFRS.AutoSize = True
        Me.optDFRS.Location = New System.Drawing.Point(14, 22)
        Me.optDFRS.Name = "optDFRS"
        Me.optDFRS.Size = New System.Drawing.Size(120, 24)
        Me.optDFRS.TabIndex = 0
        Me.optDFRS.Text = "DFRS"
        Me.optDFRS.UseVisualStyleBackColor = True
        '
        'optDFUSB
        '
        Me.optDFUSB.AutoSize = True
        Me.optDFUSB.Location = New System.Drawing.Point(14, 52)
        Me.optDFUSB.Name = "optDFUSB"
        Me.optDFUSB.Size = New System.Drawing.Size(120, 24)
        Me.optDFUSB.TabIndex = 1
        Me.optDFUSB.Text = "DFUSB"
        Me.optDFUSB.UseVisualStyleBackColor = True
        '
        'optDFAPP
        '
        Me.optDFAPP.AutoSize = True
        Me.optDFAPP.Location = New System.Drawing.Point(14, 82)
        Me.optDFAPP.Name = "optDFAPP"
        Me.optDFAPP.Size = New System.Drawing.Size(120, 24)
        Me.optDFAPP.TabIndex = 2
        Me.optDFAPP.Text = "DFAPP"
        Me.optDFAPP.UseVisualStyleBackColor = True
        '
        'optDFTS
        '
        Me.optDFTS.AutoSize = True
        Me.optDFTS.Location = New System.Drawing.Point(14, 112)
        Me.optDFTS.Name = "optDFTS"
        Me.optDFTS.Size = New System.Drawing.Size(120, 24)
        Me.optDFTS.TabIndex = 3
        Me.optDFTS.Text = "DFTS"
        Me.optDFTS.UseVisualStyleBackColor = True
        '
        'optDFCP
        '
        Me.optDFCP.AutoSize = True
        Me.optDFCP.Location = New System.Drawing.Point(14, 142)
        Me.optDFCP.Name = "optDFCP"
        Me.optDFCP.Size = New System.Drawing.Size(120, 24)
        Me.optDFCP.TabIndex = 4
        Me.optDFCP.Text = "DFCP"
        Me.optDFCP.UseVisualStyleBackColor = True
        '
        'optDFPRO
        '
        Me.optDFPRO.AutoSize = True
        Me.optDFPRO.Location = New System.Drawing.Point(14, 172)
        Me.optDFPRO.Name = "optDFPRO"
        Me.optDFPRO.Size = New System.Drawing.Size(120, 24)
        Me.optDFPRO.TabIndex = 5
        Me.optDFPRO.Text = "DFPRO"
        Me.optDFPRO.UseVisualStyleBackColor = True
        '
        'optDFWEB
        '
        Me.optDFWEB.AutoSize = True
        Me.optDFWEB.Location = New System.Drawing.Point(14, 202)
        Me.optDFWEB.Name = "optDFWEB"
        Me.optDFWEB.Size = New System.Drawing.Size(120, 24)
        Me.optDFWEB.TabIndex = 6
        Me.optDFWEB.Text = "DFWEB"
        Me.optDFWEB.UseVisualStyleBackColor = True
        '
        'optDFH
        '
        Me.optDFH.AutoSize = True
        Me.optDFH.Location = New System.Drawing.Point(14, 232)
        Me.optDFH.Name = "optDFH"
        Me.optDFH.Size = New System.Drawing.Size(120, 24)
        Me.optDFH.TabIndex = 7
        Me.optDFH.Text = "DFH"
        Me.optDFH.UseVisualStyleBackColor = True
        '
        'optWEBCON
        '
        Me.optWEBCON.AutoSize = True
        Me.optWEBCON.Location = New System.Drawing.Point(14, 262)
        Me.optWEBCON.Name = "optWEBCON"
        Me.optWEBCON.Size = New System.Drawing.Size(120, 24)
        Me.optWEBCON.TabIndex = 8
        Me.optWEBCON.Text = "WEBCON"
        Me.optWEBCON.UseVisualStyleBackColor = True
        '
        'grpSerial
        '
        Me.grpSerial.Controls.Add(Me.lblPort)
        Me.grpSerial.Controls.Add(Me.cmbPort)
        Me.grpSerial.Controls.Add(Me.lblBaud)
        Me.grpSerial.Controls.Add(Me.cmbBaud)
        Me.grpSerial.Controls.Add(Me.btnAuto)
        Me.grpSerial.Controls.Add(Me.lblStatus)
        Me.grpSerial.Location = New System.Drawing.Point(172, 12)
        Me.grpSerial.Name = "grpSerial"
        Me.grpSerial.Size = New System.Drawing.Size(300, 112)
        Me.grpSerial.TabIndex = 1
        Me.grpSerial.TabStop = False
        Me.grpSerial.Text = "Serial port"
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(10, 25)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(70, 16)
        Me.lblPort.TabIndex = 0
        Me.lblPort.Text = "Port"
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(84, 22)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(120, 21)
        Me.cmbPort.TabIndex = 1
        '
        'lblBaud
        '
        Me.lblBaud.Location = New System.Drawing.Point(10, 53)
        Me.lblBaud.Name = "lblBaud"
        Me.lblBaud.Size = New System.Drawing.Size(70, 16)
        Me.lblBaud.TabIndex = 2
        Me.lblBaud.Text = "Baud rate"
        '
        'cmbBaud
        '
        Me.cmbBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaud.FormattingEnabled = True
        Me.cmbBaud.Location = New System.Drawing.Point(84, 50)
        Me.cmbBaud.Name = "cmbBaud"
        Me.cmbBaud.Size = New System.Drawing.Size(120, 21)
        Me.cmbBaud.TabIndex = 3
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(212, 21)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(78, 24)
        Me.btnAuto.TabIndex = 4
        Me.btnAuto.Text = "Auto"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(10, 82)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(280, 18)
        Me.lblStatus.TabIndex = 5
        '
        'grpIP
        '
        Me.grpIP.Controls.Add(Me.chkIP)
        Me.grpIP.Controls.Add(Me.lblIP)
        Me.grpIP.Controls.Add(Me.txtIP0)
        Me.grpIP.Controls.Add(Me.txtIP1)
        Me.grpIP.Controls.Add(Me.txtIP2)
        Me.grpIP.Controls.Add(Me.txtIP3)
        Me.grpIP.Controls.Add(Me.lblIPPort)
        Me.grpIP.Controls.Add(Me.txtIPPort)
        Me.grpIP.Controls.Add(Me.chkServerName)
        Me.grpIP.Controls.Add(Me.txtServerName)
        Me.grpIP.Controls.Add(Me.lblPassword)
        Me.grpIP.Controls.Add(Me.mtbPassword)
        Me.grpIP.Controls.Add(Me.lblIOServer)
        Me.grpIP.Controls.Add(Me.txtIOServer)
        Me.grpIP.Location = New System.Drawing.Point(172, 130)
        Me.grpIP.Name = "grpIP"
        Me.grpIP.Size = New System.Drawing.Size(300, 182)
        Me.grpIP.TabIndex = 2
        Me.grpIP.TabStop = False
        Me.grpIP.Text = "Remote IP"
        '
        'chkIP
        '
        Me.chkIP.Location = New System.Drawing.Point(10, 20)
        Me.chkIP.Name = "chkIP"
        Me.chkIP.Size = New System.Drawing.Size(200, 20)
        Me.chkIP.TabIndex = 0
        Me.chkIP.Text = "Remote IP enabled"
        Me.chkIP.UseVisualStyleBackColor = True
        '
        'lblIP
        '
        Me.lblIP.Location = New System.Drawing.Point(10, 49)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(80, 16)
        Me.lblIP.TabIndex = 1
        Me.lblIP.Text = "IP address"
        '
        'txtIP0
        '
        Me.txtIP0.Location = New System.Drawing.Point(96, 46)
        Me.txtIP0.MaxLength = 3
        Me.txtIP0.Name = "txtIP0"
        Me.txtIP0.Size = New System.Drawing.Size(38, 20)
        Me.txtIP0.TabIndex = 2
        '
        'txtIP1
        '
        Me.txtIP1.Location = New System.Drawing.Point(140, 46)
        Me.txtIP1.MaxLength = 3
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(38, 20)
        Me.txtIP1.TabIndex = 3
        '
        'txtIP2
        '
        Me.txtIP2.Location = New System.Drawing.Point(184, 46)
        Me.txtIP2.MaxLength = 3
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(38, 20)
        Me.txtIP2.TabIndex = 4
        '
        'txtIP3
        '
        Me.txtIP3.Location = New System.Drawing.Point(228, 46)
        Me.txtIP3.MaxLength = 3
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(38, 20)
        Me.txtIP3.TabIndex = 5
        '
        'lblIPPort
        '
        Me.lblIPPort.Location = New System.Drawing.Point(10, 75)
        Me.lblIPPort.Name = "lblIPPort"
        Me.lblIPPort.Size = New System.Drawing.Size(80, 16)
        Me.lblIPPort.TabIndex = 6
        Me.lblIPPort.Text = "Port"
        '
        'txtIPPort
        '
        Me.txtIPPort.Location = New System.Drawing.Point(96, 72)
        Me.txtIPPort.MaxLength = 5
        Me.txtIPPort.Name = "txtIPPort"
        Me.txtIPPort.Size = New System.Drawing.Size(60, 20)
        Me.txtIPPort.TabIndex = 7
        '
        'chkServerName
        '
        Me.chkServerName.Location = New System.Drawing.Point(10, 98)
        Me.chkServerName.Name = "chkServerName"
        Me.chkServerName.Size = New System.Drawing.Size(84, 20)
        Me.chkServerName.TabIndex = 8
        Me.chkServerName.Text = "Host name"
        Me.chkServerName.UseVisualStyleBackColor = True
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(96, 98)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(194, 20)
        Me.txtServerName.TabIndex = 9
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(10, 127)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "Password"
        '
        'mtbPassword
        '
        Me.mtbPassword.Location = New System.Drawing.Point(96, 124)
        Me.mtbPassword.Name = "mtbPassword"
        Me.mtbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.mtbPassword.Size = New System.Drawing.Size(194, 20)
        Me.mtbPassword.TabIndex = 11
        '
        'lblIOServer
        '
        Me.lblIOServer.Location = New System.Drawing.Point(10, 153)
        Me.lblIOServer.Name = "lblIOServer"
        Me.lblIOServer.Size = New System.Drawing.Size(80, 16)
        Me.lblIOServer.TabIndex = 12
        Me.lblIOServer.Text = "IO server"
        '
        'txtIOServer
        '
        Me.txtIOServer.Location = New System.Drawing.Point(96, 150)
        Me.txtIOServer.Name = "txtIOServer"
        Me.txtIOServer.Size = New System.Drawing.Size(194, 20)
        Me.txtIOServer.TabIndex = 13
        '
        'lblTimeout
        '
        Me.lblTimeout.Location = New System.Drawing.Point(12, 327)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(90, 16)
        Me.lblTimeout.TabIndex = 3
        Me.lblTimeout.Text = "Timeout (ms)"
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(104, 324)
        Me.txtTimeout.MaxLength = 5
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(58, 20)
        Me.txtTimeout.TabIndex = 4
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(182, 327)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(110, 16)
        Me.lblAddress.TabIndex = 5
        Me.lblAddress.Text = "Interface address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(296, 324)
        Me.txtAddress.MaxLength = 3
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(40, 20)
        Me.txtAddress.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(300, 360)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 26)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(390, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 26)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'spCOM
        '
        Me.spCOM.ReadBufferSize = 8192
        '
        'tmrDXP
        '
        Me.tmrDXP.Interval = 20
        '
        'tmrTimeout
        '
        Me.tmrTimeout.Interval = 1000
        '
        'tmrIPRx
        '
        Me.tmrIPRx.Interval = 10
        '
        'frmDriver
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(486, 398)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtTimeout)
        Me.Controls.Add(Me.lblTimeout)
        Me.Controls.Add(Me.grpIP)
        Me.Controls.Add(Me.grpSerial)
        Me.Controls.Add(Me.grpInterface)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDriver"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Communication"
        Me.grpInterface.ResumeLayout(False)
        Me.grpInterface.PerformLayout()
        Me.grpSerial.ResumeLayout(False)
        Me.grpSerial.PerformLayout()
        Me.grpIP.ResumeLayout(False)
        Me.grpIP.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpInterface As System.Windows.Forms.GroupBox
    Friend WithEvents optDFRS As System.Windows.Forms.RadioButton
    Friend WithEvents optDFUSB As System.Windows.Forms.RadioButton
    Friend WithEvents optDFAPP As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTS As System.Windows.Forms.RadioButton
    Friend WithEvents optDFCP As System.Windows.Forms.RadioButton
    Friend WithEvents optDFPRO As System.Windows.Forms.RadioButton
    Friend WithEvents optDFWEB As System.Windows.Forms.RadioButton
    Friend WithEvents optDFH As System.Windows.Forms.RadioButton
    Friend WithEvents optWEBCON As System.Windows.Forms.RadioButton
    Friend WithEvents grpSerial As System.Windows.Forms.GroupBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaud As System.Windows.Forms.Label
    Friend WithEvents cmbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents btnAuto As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents grpIP As System.Windows.Forms.GroupBox
    Friend WithEvents chkIP As System.Windows.Forms.CheckBox
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents txtIP0 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP3 As System.Windows.Forms.TextBox
    Friend WithEvents lblIPPort As System.Windows.Forms.Label
    Friend WithEvents txtIPPort As System.Windows.Forms.TextBox
    Friend WithEvents chkServerName As System.Windows.Forms.CheckBox
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents mtbPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblIOServer As System.Windows.Forms.Label
    Friend WithEvents txtIOServer As System.Windows.Forms.TextBox
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents spCOM As System.IO.Ports.SerialPort
    Friend WithEvents tmrDXP As System.Windows.Forms.Timer
    Friend WithEvents tmrTimeout As System.Windows.Forms.Timer
    Friend WithEvents tmrIPRx As System.Windows.Forms.Timer
End Class

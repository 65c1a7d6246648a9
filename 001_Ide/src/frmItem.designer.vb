<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItem
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.optSeparator = New System.Windows.Forms.RadioButton
        Me.chkRGBI = New System.Windows.Forms.CheckBox
        Me.chkRGB = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.optRegister = New System.Windows.Forms.RadioButton
        Me.optVirtual = New System.Windows.Forms.RadioButton
        Me.optDFTR = New System.Windows.Forms.RadioButton
        Me.optDFCT = New System.Windows.Forms.RadioButton
        Me.optDFDV = New System.Windows.Forms.RadioButton
        Me.optDFTP = New System.Windows.Forms.RadioButton
        Me.grpType = New System.Windows.Forms.GroupBox
        Me.optDF8RIT = New System.Windows.Forms.RadioButton
        Me.optMemory = New System.Windows.Forms.RadioButton
        Me.chkGoto = New System.Windows.Forms.CheckBox
        Me.optAO = New System.Windows.Forms.RadioButton
        Me.optDO = New System.Windows.Forms.RadioButton
        Me.txtChannel = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblCommon = New System.Windows.Forms.Label
        Me.txtPoint = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPoint = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(6, 7)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(80, 13)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(97, 5)
        Me.txtDescription.MaxLength = 31
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(291, 20)
        Me.txtDescription.TabIndex = 1
        '
        'optSeparator
        '
        Me.optSeparator.AutoSize = True
        Me.optSeparator.Location = New System.Drawing.Point(13, 188)
        Me.optSeparator.Name = "optSeparator"
        Me.optSeparator.Size = New System.Drawing.Size(71, 17)
        Me.optSeparator.TabIndex = 6
        Me.optSeparator.TabStop = True
        Me.optSeparator.Tag = "80"
        Me.optSeparator.Text = "Separator"
        Me.optSeparator.UseVisualStyleBackColor = True
        '
        'chkRGBI
        '
        Me.chkRGBI.AutoSize = True
        Me.chkRGBI.Location = New System.Drawing.Point(124, 44)
        Me.chkRGBI.Name = "chkRGBI"
        Me.chkRGBI.Size = New System.Drawing.Size(58, 17)
        Me.chkRGBI.TabIndex = 8
        Me.chkRGBI.Text = "RGB+I"
        Me.chkRGBI.UseVisualStyleBackColor = True
        '
        'chkRGB
        '
        Me.chkRGB.AutoSize = True
        Me.chkRGB.Location = New System.Drawing.Point(124, 29)
        Me.chkRGB.Name = "chkRGB"
        Me.chkRGB.Size = New System.Drawing.Size(49, 17)
        Me.chkRGB.TabIndex = 8
        Me.chkRGB.Text = "RGB"
        Me.chkRGB.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(197, 177)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 25)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(262, 177)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 25)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'optRegister
        '
        Me.optRegister.AutoSize = True
        Me.optRegister.Location = New System.Drawing.Point(13, 154)
        Me.optRegister.Name = "optRegister"
        Me.optRegister.Size = New System.Drawing.Size(64, 17)
        Me.optRegister.TabIndex = 1
        Me.optRegister.TabStop = True
        Me.optRegister.Tag = "128"
        Me.optRegister.Text = "Register"
        Me.optRegister.UseVisualStyleBackColor = True
        '
        'optVirtual
        '
        Me.optVirtual.AutoSize = True
        Me.optVirtual.Location = New System.Drawing.Point(13, 137)
        Me.optVirtual.Name = "optVirtual"
        Me.optVirtual.Size = New System.Drawing.Size(81, 17)
        Me.optVirtual.TabIndex = 0
        Me.optVirtual.TabStop = True
        Me.optVirtual.Tag = "112"
        Me.optVirtual.Text = "Virtual Point"
        Me.optVirtual.UseVisualStyleBackColor = True
        '
        'optDFTR
        '
        Me.optDFTR.AutoSize = True
        Me.optDFTR.Location = New System.Drawing.Point(13, 69)
        Me.optDFTR.Name = "optDFTR"
        Me.optDFTR.Size = New System.Drawing.Size(54, 17)
        Me.optDFTR.TabIndex = 1
        Me.optDFTR.TabStop = True
        Me.optDFTR.Tag = "52"
        Me.optDFTR.Text = "DFTR"
        Me.optDFTR.UseVisualStyleBackColor = True
        '
        'optDFCT
        '
        Me.optDFCT.AutoSize = True
        Me.optDFCT.Location = New System.Drawing.Point(13, 120)
        Me.optDFCT.Name = "optDFCT"
        Me.optDFCT.Size = New System.Drawing.Size(129, 17)
        Me.optDFCT.TabIndex = 3
        Me.optDFCT.TabStop = True
        Me.optDFCT.Tag = "175"
        Me.optDFCT.Text = "DFCT (Dig.) / iGLASS"
        Me.optDFCT.UseVisualStyleBackColor = True
        '
        'optDFDV
        '
        Me.optDFDV.AutoSize = True
        Me.optDFDV.Location = New System.Drawing.Point(13, 103)
        Me.optDFDV.Name = "optDFDV"
        Me.optDFDV.Size = New System.Drawing.Size(54, 17)
        Me.optDFDV.TabIndex = 2
        Me.optDFDV.TabStop = True
        Me.optDFDV.Tag = "243"
        Me.optDFDV.Text = "DFDV"
        Me.optDFDV.UseVisualStyleBackColor = True
        '
        'optDFTP
        '
        Me.optDFTP.AutoSize = True
        Me.optDFTP.Location = New System.Drawing.Point(13, 52)
        Me.optDFTP.Name = "optDFTP"
        Me.optDFTP.Size = New System.Drawing.Size(53, 17)
        Me.optDFTP.TabIndex = 0
        Me.optDFTP.TabStop = True
        Me.optDFTP.Tag = "36"
        Me.optDFTP.Text = "DFTP"
        Me.optDFTP.UseVisualStyleBackColor = True
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.optDF8RIT)
        Me.grpType.Controls.Add(Me.optMemory)
        Me.grpType.Controls.Add(Me.optDFTR)
        Me.grpType.Controls.Add(Me.optSeparator)
        Me.grpType.Controls.Add(Me.optDFCT)
        Me.grpType.Controls.Add(Me.optRegister)
        Me.grpType.Controls.Add(Me.optDFDV)
        Me.grpType.Controls.Add(Me.chkGoto)
        Me.grpType.Controls.Add(Me.chkRGBI)
        Me.grpType.Controls.Add(Me.optDFTP)
        Me.grpType.Controls.Add(Me.optVirtual)
        Me.grpType.Controls.Add(Me.optAO)
        Me.grpType.Controls.Add(Me.chkRGB)
        Me.grpType.Controls.Add(Me.optDO)
        Me.grpType.Location = New System.Drawing.Point(5, 27)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(187, 213)
        Me.grpType.TabIndex = 11
        Me.grpType.TabStop = False
        Me.grpType.Text = "Identification"
        '
        'optDF8RIT
        '
        Me.optDF8RIT.AutoSize = True
        Me.optDF8RIT.Location = New System.Drawing.Point(13, 86)
        Me.optDF8RIT.Name = "optDF8RIT"
        Me.optDF8RIT.Size = New System.Drawing.Size(122, 17)
        Me.optDF8RIT.TabIndex = 10
        Me.optDF8RIT.TabStop = True
        Me.optDF8RIT.Tag = "10"
        Me.optDF8RIT.Text = "DF8RIT/DF4RI (TP)"
        Me.optDF8RIT.UseVisualStyleBackColor = True
        '
        'optMemory
        '
        Me.optMemory.AutoSize = True
        Me.optMemory.Location = New System.Drawing.Point(13, 171)
        Me.optMemory.Name = "optMemory"
        Me.optMemory.Size = New System.Drawing.Size(91, 17)
        Me.optMemory.TabIndex = 9
        Me.optMemory.TabStop = True
        Me.optMemory.Tag = "176"
        Me.optMemory.Text = "Generic Word"
        Me.optMemory.UseVisualStyleBackColor = True
        '
        'chkGoto
        '
        Me.chkGoto.AutoSize = True
        Me.chkGoto.Location = New System.Drawing.Point(124, 61)
        Me.chkGoto.Name = "chkGoto"
        Me.chkGoto.Size = New System.Drawing.Size(57, 17)
        Me.chkGoto.TabIndex = 8
        Me.chkGoto.Text = "GOTO"
        Me.chkGoto.UseVisualStyleBackColor = True
        '
        'optAO
        '
        Me.optAO.AutoSize = True
        Me.optAO.Location = New System.Drawing.Point(13, 35)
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
        Me.optDO.Location = New System.Drawing.Point(13, 18)
        Me.optDO.Name = "optDO"
        Me.optDO.Size = New System.Drawing.Size(89, 17)
        Me.optDO.TabIndex = 2
        Me.optDO.TabStop = True
        Me.optDO.Tag = "32"
        Me.optDO.Text = "Digital Output"
        Me.optDO.UseVisualStyleBackColor = True
        '
        'txtChannel
        '
        Me.txtChannel.Enabled = False
        Me.txtChannel.Location = New System.Drawing.Point(346, 47)
        Me.txtChannel.MaxLength = 1
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(14, 20)
        Me.txtChannel.TabIndex = 15
        Me.txtChannel.Text = "1"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(310, 47)
        Me.txtAddress.MaxLength = 5
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(31, 20)
        Me.txtAddress.TabIndex = 13
        Me.txtAddress.Text = "1"
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCommon
        '
        Me.lblCommon.AutoSize = True
        Me.lblCommon.Location = New System.Drawing.Point(339, 51)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(10, 13)
        Me.lblCommon.TabIndex = 14
        Me.lblCommon.Text = ":"
        Me.lblCommon.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(366, 47)
        Me.txtPoint.MaxLength = 2
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(22, 20)
        Me.txtPoint.TabIndex = 17
        Me.txtPoint.Text = "1"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(196, 51)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(114, 13)
        Me.lblAddress.TabIndex = 12
        Me.lblAddress.Text = "Address and Point:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPoint
        '
        Me.lblPoint.AutoSize = True
        Me.lblPoint.Location = New System.Drawing.Point(358, 50)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(10, 13)
        Me.lblPoint.TabIndex = 16
        Me.lblPoint.Text = "."
        Me.lblPoint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(327, 177)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(62, 25)
        Me.btnHelp.TabIndex = 18
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmItem
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(394, 243)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtChannel)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblCommon)
        Me.Controls.Add(Me.txtPoint)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblPoint)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Item Configuration"
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents optSeparator As System.Windows.Forms.RadioButton
    Friend WithEvents chkRGB As System.Windows.Forms.CheckBox
    Friend WithEvents chkRGBI As System.Windows.Forms.CheckBox
    Friend WithEvents optRegister As System.Windows.Forms.RadioButton
    Friend WithEvents optVirtual As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTR As System.Windows.Forms.RadioButton
    Friend WithEvents optDFCT As System.Windows.Forms.RadioButton
    Friend WithEvents optDFDV As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTP As System.Windows.Forms.RadioButton
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents optAO As System.Windows.Forms.RadioButton
    Friend WithEvents optDO As System.Windows.Forms.RadioButton
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPoint As System.Windows.Forms.Label
    Friend WithEvents chkGoto As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents optMemory As System.Windows.Forms.RadioButton
    Friend WithEvents optDF8RIT As System.Windows.Forms.RadioButton
End Class

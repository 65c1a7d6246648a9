<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvent
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPoint As System.Windows.Forms.Label
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents optVirtual As System.Windows.Forms.RadioButton
    Friend WithEvents optDI As System.Windows.Forms.RadioButton
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents txtAudio As System.Windows.Forms.TextBox
    Friend WithEvents lblAudio As System.Windows.Forms.Label
    Friend WithEvents btnBrowseDestination As System.Windows.Forms.Button
    Friend WithEvents btnBrowseAudio As System.Windows.Forms.Button
    Friend WithEvents grpEdge As System.Windows.Forms.GroupBox
    Friend WithEvents chkFallingEdge As System.Windows.Forms.CheckBox
    Friend WithEvents chkRisingEdge As System.Windows.Forms.CheckBox
    Friend WithEvents grpAction As System.Windows.Forms.GroupBox
    Friend WithEvents optScenery As System.Windows.Forms.RadioButton
    Friend WithEvents optOpenMap As System.Windows.Forms.RadioButton
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtChannel = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblCommon = New System.Windows.Forms.Label
        Me.txtPoint = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPoint = New System.Windows.Forms.Label
        Me.grpType = New System.Windows.Forms.GroupBox
        Me.optVirtual = New System.Windows.Forms.RadioButton
        Me.optDI = New System.Windows.Forms.RadioButton
        Me.lblDestination = New System.Windows.Forms.Label
        Me.txtDestination = New System.Windows.Forms.TextBox
        Me.txtAudio = New System.Windows.Forms.TextBox
        Me.lblAudio = New System.Windows.Forms.Label
        Me.btnBrowseDestination = New System.Windows.Forms.Button
        Me.btnBrowseAudio = New System.Windows.Forms.Button
        Me.grpEdge = New System.Windows.Forms.GroupBox
        Me.chkFallingEdge = New System.Windows.Forms.CheckBox
        Me.chkRisingEdge = New System.Windows.Forms.CheckBox
        Me.grpAction = New System.Windows.Forms.GroupBox
        Me.optScenery = New System.Windows.Forms.RadioButton
        Me.optOpenMap = New System.Windows.Forms.RadioButton
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpType.SuspendLayout()
        Me.grpEdge.SuspendLayout()
        Me.grpAction.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(206, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 26)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(334, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtChannel
        '
        Me.txtChannel.Enabled = False
        Me.txtChannel.Location = New System.Drawing.Point(158, 8)
        Me.txtChannel.MaxLength = 1
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(14, 20)
        Me.txtChannel.TabIndex = 5
        Me.txtChannel.Text = "1"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(122, 8)
        Me.txtAddress.MaxLength = 4
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(31, 20)
        Me.txtAddress.TabIndex = 3
        Me.txtAddress.Text = "1"
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCommon
        '
        Me.lblCommon.AutoSize = True
        Me.lblCommon.Location = New System.Drawing.Point(151, 12)
        Me.lblCommon.Name = "lblCommon"
        Me.lblCommon.Size = New System.Drawing.Size(10, 13)
        Me.lblCommon.TabIndex = 4
        Me.lblCommon.Text = ":"
        Me.lblCommon.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(178, 8)
        Me.txtPoint.MaxLength = 2
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(22, 20)
        Me.txtPoint.TabIndex = 7
        Me.txtPoint.Text = "1"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(13, 13)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(111, 13)
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "Address and Point:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPoint
        '
        Me.lblPoint.AutoSize = True
        Me.lblPoint.Location = New System.Drawing.Point(170, 11)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(10, 13)
        Me.lblPoint.TabIndex = 6
        Me.lblPoint.Text = "."
        Me.lblPoint.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.optVirtual)
        Me.grpType.Controls.Add(Me.optDI)
        Me.grpType.Location = New System.Drawing.Point(6, 34)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(127, 62)
        Me.grpType.TabIndex = 8
        Me.grpType.TabStop = False
        Me.grpType.Text = "Type"
        '
        'optVirtual
        '
        Me.optVirtual.AutoSize = True
        Me.optVirtual.Location = New System.Drawing.Point(10, 35)
        Me.optVirtual.Name = "optVirtual"
        Me.optVirtual.Size = New System.Drawing.Size(81, 17)
        Me.optVirtual.TabIndex = 1
        Me.optVirtual.TabStop = True
        Me.optVirtual.Tag = "112"
        Me.optVirtual.Text = "Virtual Point"
        Me.optVirtual.UseVisualStyleBackColor = True
        '
        'optDI
        '
        Me.optDI.AutoSize = True
        Me.optDI.Location = New System.Drawing.Point(10, 18)
        Me.optDI.Name = "optDI"
        Me.optDI.Size = New System.Drawing.Size(81, 17)
        Me.optDI.TabIndex = 0
        Me.optDI.TabStop = True
        Me.optDI.Tag = "16"
        Me.optDI.Text = "Digital Input"
        Me.optDI.UseVisualStyleBackColor = True
        '
        'lblDestination
        '
        Me.lblDestination.Location = New System.Drawing.Point(30, 108)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(80, 14)
        Me.lblDestination.TabIndex = 11
        Me.lblDestination.Text = "Destination:"
        Me.lblDestination.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDestination
        '
        Me.txtDestination.Location = New System.Drawing.Point(113, 105)
        Me.txtDestination.MaxLength = 31
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.Size = New System.Drawing.Size(175, 20)
        Me.txtDestination.TabIndex = 12
        '
        'txtAudio
        '
        Me.txtAudio.Location = New System.Drawing.Point(113, 132)
        Me.txtAudio.MaxLength = 31
        Me.txtAudio.Name = "txtAudio"
        Me.txtAudio.Size = New System.Drawing.Size(175, 20)
        Me.txtAudio.TabIndex = 15
        '
        'lblAudio
        '
        Me.lblAudio.Location = New System.Drawing.Point(30, 135)
        Me.lblAudio.Name = "lblAudio"
        Me.lblAudio.Size = New System.Drawing.Size(80, 14)
        Me.lblAudio.TabIndex = 14
        Me.lblAudio.Text = "Audio:"
        Me.lblAudio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBrowseDestination
        '
        Me.btnBrowseDestination.Location = New System.Drawing.Point(292, 104)
        Me.btnBrowseDestination.Name = "btnBrowseDestination"
        Me.btnBrowseDestination.Size = New System.Drawing.Size(71, 26)
        Me.btnBrowseDestination.TabIndex = 13
        Me.btnBrowseDestination.Text = "&Browse..."
        Me.btnBrowseDestination.UseVisualStyleBackColor = True
        '
        'btnBrowseAudio
        '
        Me.btnBrowseAudio.Location = New System.Drawing.Point(292, 129)
        Me.btnBrowseAudio.Name = "btnBrowseAudio"
        Me.btnBrowseAudio.Size = New System.Drawing.Size(71, 26)
        Me.btnBrowseAudio.TabIndex = 16
        Me.btnBrowseAudio.Text = "&Browse..."
        Me.btnBrowseAudio.UseVisualStyleBackColor = True
        '
        'grpEdge
        '
        Me.grpEdge.Controls.Add(Me.chkFallingEdge)
        Me.grpEdge.Controls.Add(Me.chkRisingEdge)
        Me.grpEdge.Location = New System.Drawing.Point(136, 34)
        Me.grpEdge.Name = "grpEdge"
        Me.grpEdge.Size = New System.Drawing.Size(127, 62)
        Me.grpEdge.TabIndex = 9
        Me.grpEdge.TabStop = False
        Me.grpEdge.Text = "Edge"
        '
        'chkFallingEdge
        '
        Me.chkFallingEdge.AutoSize = True
        Me.chkFallingEdge.Location = New System.Drawing.Point(10, 35)
        Me.chkFallingEdge.Name = "chkFallingEdge"
        Me.chkFallingEdge.Size = New System.Drawing.Size(56, 17)
        Me.chkFallingEdge.TabIndex = 1
        Me.chkFallingEdge.Text = "Falling"
        Me.chkFallingEdge.UseVisualStyleBackColor = True
        '
        'chkRisingEdge
        '
        Me.chkRisingEdge.AutoSize = True
        Me.chkRisingEdge.Location = New System.Drawing.Point(10, 18)
        Me.chkRisingEdge.Name = "chkRisingEdge"
        Me.chkRisingEdge.Size = New System.Drawing.Size(55, 17)
        Me.chkRisingEdge.TabIndex = 0
        Me.chkRisingEdge.Text = "Rising"
        Me.chkRisingEdge.UseVisualStyleBackColor = True
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.optScenery)
        Me.grpAction.Controls.Add(Me.optOpenMap)
        Me.grpAction.Location = New System.Drawing.Point(266, 34)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(127, 62)
        Me.grpAction.TabIndex = 10
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Action"
        '
        'optScenery
        '
        Me.optScenery.AutoSize = True
        Me.optScenery.Location = New System.Drawing.Point(10, 35)
        Me.optScenery.Name = "optScenery"
        Me.optScenery.Size = New System.Drawing.Size(56, 17)
        Me.optScenery.TabIndex = 1
        Me.optScenery.TabStop = True
        Me.optScenery.Tag = "144"
        Me.optScenery.Text = "Scene"
        Me.optScenery.UseVisualStyleBackColor = True
        '
        'optOpenMap
        '
        Me.optOpenMap.AutoSize = True
        Me.optOpenMap.Location = New System.Drawing.Point(10, 18)
        Me.optOpenMap.Name = "optOpenMap"
        Me.optOpenMap.Size = New System.Drawing.Size(75, 17)
        Me.optOpenMap.TabIndex = 0
        Me.optOpenMap.TabStop = True
        Me.optOpenMap.Tag = "96"
        Me.optOpenMap.Text = "Open Map"
        Me.optOpenMap.UseVisualStyleBackColor = True
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(270, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(62, 26)
        Me.btnHelp.TabIndex = 17
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmEvent
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(401, 166)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnBrowseAudio)
        Me.Controls.Add(Me.btnBrowseDestination)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtChannel)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblCommon)
        Me.Controls.Add(Me.txtPoint)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblPoint)
        Me.Controls.Add(Me.grpAction)
        Me.Controls.Add(Me.grpEdge)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.lblAudio)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.txtAudio)
        Me.Controls.Add(Me.txtDestination)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvent"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Event"
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.grpEdge.ResumeLayout(False)
        Me.grpEdge.PerformLayout()
        Me.grpAction.ResumeLayout(False)
        Me.grpAction.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class

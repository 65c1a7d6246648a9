<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFeedback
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
        Me.grpRange = New System.Windows.Forms.GroupBox()
        Me.txtDecimals = New System.Windows.Forms.TextBox()
        Me.txtMask = New System.Windows.Forms.TextBox()
        Me.txtFieldFullScale = New System.Windows.Forms.TextBox()
        Me.txtFieldZero = New System.Windows.Forms.TextBox()
        Me.txtZero = New System.Windows.Forms.TextBox()
        Me.txtFullScale = New System.Windows.Forms.TextBox()
        Me.lblDecimals = New System.Windows.Forms.Label()
        Me.lblMask = New System.Windows.Forms.Label()
        Me.lblZero = New System.Windows.Forms.Label()
        Me.lblFullScale = New System.Windows.Forms.Label()
        Me.lblFieldZero = New System.Windows.Forms.Label()
        Me.lblFieldFullScale = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtChannel = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblCommon = New System.Windows.Forms.Label()
        Me.txtPoint = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblPoint = New System.Windows.Forms.Label()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.optMemory = New System.Windows.Forms.RadioButton()
        Me.optAI = New System.Windows.Forms.RadioButton()
        Me.optRegister = New System.Windows.Forms.RadioButton()
        Me.optAO = New System.Windows.Forms.RadioButton()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpRange.SuspendLayout()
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
        Me.grpRange.Location = New System.Drawing.Point(6, 129)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Size = New System.Drawing.Size(192, 155)
        Me.grpRange.TabIndex = 9
        Me.grpRange.TabStop = False
        Me.grpRange.Text = "Range"
        Me.grpRange.Visible = False
        '
        'txtDecimals
        '
        Me.txtDecimals.Location = New System.Drawing.Point(144, 101)
        Me.txtDecimals.Name = "txtDecimals"
        Me.txtDecimals.Size = New System.Drawing.Size(41, 20)
        Me.txtDecimals.TabIndex = 9
        Me.txtDecimals.Text = "0"
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(144, 122)
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(41, 20)
        Me.txtMask.TabIndex = 11
        Me.txtMask.Text = "FFFF"
        '
        'txtFieldFullScale
        '
        Me.txtFieldFullScale.Location = New System.Drawing.Point(144, 80)
        Me.txtFieldFullScale.Name = "txtFieldFullScale"
        Me.txtFieldFullScale.Size = New System.Drawing.Size(41, 20)
        Me.txtFieldFullScale.TabIndex = 7
        Me.txtFieldFullScale.Text = "65535"
        '
        'txtFieldZero
        '
        Me.txtFieldZero.Location = New System.Drawing.Point(144, 59)
        Me.txtFieldZero.Name = "txtFieldZero"
        Me.txtFieldZero.Size = New System.Drawing.Size(41, 20)
        Me.txtFieldZero.TabIndex = 5
        Me.txtFieldZero.Text = "0"
        '
        'txtZero
        '
        Me.txtZero.Location = New System.Drawing.Point(144, 17)
        Me.txtZero.Name = "txtZero"
        Me.txtZero.Size = New System.Drawing.Size(40, 20)
        Me.txtZero.TabIndex = 1
        Me.txtZero.Text = "0"
        '
        'txtFullScale
        '
        Me.txtFullScale.Location = New System.Drawing.Point(144, 38)
        Me.txtFullScale.Name = "txtFullScale"
        Me.txtFullScale.Size = New System.Drawing.Size(40, 20)
        Me.txtFullScale.TabIndex = 3
        Me.txtFullScale.Text = "65535"
        '
        'lblDecimals
        '
        Me.lblDecimals.Location = New System.Drawing.Point(24, 105)
        Me.lblDecimals.Name = "lblDecimals"
        Me.lblDecimals.Size = New System.Drawing.Size(119, 13)
        Me.lblDecimals.TabIndex = 8
        Me.lblDecimals.Text = "No. of Decimals:"
        Me.lblDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMask
        '
        Me.lblMask.Location = New System.Drawing.Point(9, 126)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(134, 13)
        Me.lblMask.TabIndex = 10
        Me.lblMask.Text = "Mask (HEX):"
        Me.lblMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZero
        '
        Me.lblZero.Location = New System.Drawing.Point(22, 21)
        Me.lblZero.Name = "lblZero"
        Me.lblZero.Size = New System.Drawing.Size(121, 12)
        Me.lblZero.TabIndex = 0
        Me.lblZero.Text = "Minimum Value:"
        Me.lblZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFullScale
        '
        Me.lblFullScale.Location = New System.Drawing.Point(23, 42)
        Me.lblFullScale.Name = "lblFullScale"
        Me.lblFullScale.Size = New System.Drawing.Size(120, 13)
        Me.lblFullScale.TabIndex = 2
        Me.lblFullScale.Text = "Maximum Value:"
        Me.lblFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFieldZero
        '
        Me.lblFieldZero.Location = New System.Drawing.Point(9, 63)
        Me.lblFieldZero.Name = "lblFieldZero"
        Me.lblFieldZero.Size = New System.Drawing.Size(134, 12)
        Me.lblFieldZero.TabIndex = 4
        Me.lblFieldZero.Text = "Field Minimum Value:"
        Me.lblFieldZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFieldFullScale
        '
        Me.lblFieldFullScale.Location = New System.Drawing.Point(10, 84)
        Me.lblFieldFullScale.Name = "lblFieldFullScale"
        Me.lblFieldFullScale.Size = New System.Drawing.Size(133, 13)
        Me.lblFieldFullScale.TabIndex = 6
        Me.lblFieldFullScale.Text = "Field Maximum Value:"
        Me.lblFieldFullScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(150, 36)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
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
        Me.btnCancel.Location = New System.Drawing.Point(150, 64)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 25)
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
        Me.lblAddress.ImageAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.grpType.Controls.Add(Me.optMemory)
        Me.grpType.Controls.Add(Me.optAI)
        Me.grpType.Controls.Add(Me.optRegister)
        Me.grpType.Controls.Add(Me.optAO)
        Me.grpType.Location = New System.Drawing.Point(6, 30)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(137, 92)
        Me.grpType.TabIndex = 8
        Me.grpType.TabStop = False
        Me.grpType.Text = "Type"
        '
        'optMemory
        '
        Me.optMemory.AutoSize = True
        Me.optMemory.Location = New System.Drawing.Point(7, 70)
        Me.optMemory.Name = "optMemory"
        Me.optMemory.Size = New System.Drawing.Size(91, 17)
        Me.optMemory.TabIndex = 5
        Me.optMemory.TabStop = True
        Me.optMemory.Tag = "176"
        Me.optMemory.Text = "Generic Word"
        Me.optMemory.UseVisualStyleBackColor = True
        '
        'optAI
        '
        Me.optAI.AutoSize = True
        Me.optAI.Location = New System.Drawing.Point(7, 16)
        Me.optAI.Name = "optAI"
        Me.optAI.Size = New System.Drawing.Size(85, 17)
        Me.optAI.TabIndex = 4
        Me.optAI.TabStop = True
        Me.optAI.Tag = "48"
        Me.optAI.Text = "Analog Input"
        Me.optAI.UseVisualStyleBackColor = True
        '
        'optRegister
        '
        Me.optRegister.AutoSize = True
        Me.optRegister.Location = New System.Drawing.Point(7, 52)
        Me.optRegister.Name = "optRegister"
        Me.optRegister.Size = New System.Drawing.Size(64, 17)
        Me.optRegister.TabIndex = 3
        Me.optRegister.TabStop = True
        Me.optRegister.Tag = "128"
        Me.optRegister.Text = "Register"
        Me.optRegister.UseVisualStyleBackColor = True
        '
        'optAO
        '
        Me.optAO.AutoSize = True
        Me.optAO.Location = New System.Drawing.Point(7, 34)
        Me.optAO.Name = "optAO"
        Me.optAO.Size = New System.Drawing.Size(93, 17)
        Me.optAO.TabIndex = 1
        Me.optAO.TabStop = True
        Me.optAO.Tag = "64"
        Me.optAO.Text = "Analog Output"
        Me.optAO.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(150, 92)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(62, 25)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmFeedback
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(218, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grpRange)
        Me.Controls.Add(Me.btnOK)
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
        Me.Name = "frmFeedback"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Feedback"
        Me.grpRange.ResumeLayout(False)
        Me.grpRange.PerformLayout()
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
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPoint As System.Windows.Forms.Label
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents optRegister As System.Windows.Forms.RadioButton
    Friend WithEvents optAO As System.Windows.Forms.RadioButton
    Friend WithEvents optAI As System.Windows.Forms.RadioButton
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents optMemory As System.Windows.Forms.RadioButton
End Class

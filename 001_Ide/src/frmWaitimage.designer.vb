<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaitImage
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
        Me.grpCurrent = New System.Windows.Forms.GroupBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.optDisable = New System.Windows.Forms.RadioButton
        Me.optWaitImage = New System.Windows.Forms.RadioButton
        Me.optNullImage = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'grpCurrent
        '
        Me.grpCurrent.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.grpCurrent.Location = New System.Drawing.Point(6, 5)
        Me.grpCurrent.Name = "grpCurrent"
        Me.grpCurrent.Size = New System.Drawing.Size(126, 112)
        Me.grpCurrent.TabIndex = 11
        Me.grpCurrent.TabStop = False
        Me.grpCurrent.Text = "Current Wait Icon"
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(31, 129)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 25)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "&Ok"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(160, 89)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(90, 25)
        Me.btnBrowse.TabIndex = 12
        Me.btnBrowse.Text = "&Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "index.htm"
        '
        'optDisable
        '
        Me.optDisable.AutoSize = True
        Me.optDisable.Location = New System.Drawing.Point(143, 17)
        Me.optDisable.Name = "optDisable"
        Me.optDisable.Size = New System.Drawing.Size(117, 17)
        Me.optDisable.TabIndex = 13
        Me.optDisable.TabStop = True
        Me.optDisable.Text = "Disable Wait Image"
        Me.optDisable.UseVisualStyleBackColor = True
        '
        'optWaitImage
        '
        Me.optWaitImage.AutoSize = True
        Me.optWaitImage.Location = New System.Drawing.Point(143, 35)
        Me.optWaitImage.Name = "optWaitImage"
        Me.optWaitImage.Size = New System.Drawing.Size(101, 17)
        Me.optWaitImage.TabIndex = 13
        Me.optWaitImage.TabStop = True
        Me.optWaitImage.Text = "Use Wait Image"
        Me.optWaitImage.UseVisualStyleBackColor = True
        '
        'optNullImage
        '
        Me.optNullImage.AutoSize = True
        Me.optNullImage.Location = New System.Drawing.Point(143, 53)
        Me.optNullImage.Name = "optNullImage"
        Me.optNullImage.Size = New System.Drawing.Size(97, 17)
        Me.optNullImage.TabIndex = 13
        Me.optNullImage.TabStop = True
        Me.optNullImage.Text = "Use Null Image"
        Me.optNullImage.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(121, 129)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(211, 129)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(80, 25)
        Me.btnHelp.TabIndex = 14
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmWaitImage
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 166)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.optNullImage)
        Me.Controls.Add(Me.optWaitImage)
        Me.Controls.Add(Me.optDisable)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.grpCurrent)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWaitImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wait Icon"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpCurrent As System.Windows.Forms.GroupBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents optDisable As System.Windows.Forms.RadioButton
    Friend WithEvents optWaitImage As System.Windows.Forms.RadioButton
    Friend WithEvents optNullImage As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class

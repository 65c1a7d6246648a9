<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibrary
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
        Me.components = New System.ComponentModel.Container()
        Me.grp1 = New System.Windows.Forms.GroupBox()
        Me.hsb1 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup1 = New System.Windows.Forms.PictureBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grp2 = New System.Windows.Forms.GroupBox()
        Me.hsb2 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup2 = New System.Windows.Forms.PictureBox()
        Me.grp3 = New System.Windows.Forms.GroupBox()
        Me.hsb3 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup3 = New System.Windows.Forms.PictureBox()
        Me.grp4 = New System.Windows.Forms.GroupBox()
        Me.hsb4 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup4 = New System.Windows.Forms.PictureBox()
        Me.grp5 = New System.Windows.Forms.GroupBox()
        Me.hsb5 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup5 = New System.Windows.Forms.PictureBox()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.lblPictureFile = New System.Windows.Forms.Label()
        Me.grp6 = New System.Windows.Forms.GroupBox()
        Me.hsb6 = New System.Windows.Forms.HScrollBar()
        Me.pctGroup6 = New System.Windows.Forms.PictureBox()
        Me.grpUser = New System.Windows.Forms.GroupBox()
        Me.hsbUser = New System.Windows.Forms.HScrollBar()
        Me.pctGroupUser = New System.Windows.Forms.PictureBox()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnReloadUser = New System.Windows.Forms.Button()
        Me.optTypeJPG = New System.Windows.Forms.RadioButton()
        Me.optTypeBMP = New System.Windows.Forms.RadioButton()
        Me.optTypeICO = New System.Windows.Forms.RadioButton()
        Me.optTypePNG = New System.Windows.Forms.RadioButton()
        Me.optTypeGIF = New System.Windows.Forms.RadioButton()
        Me.optTypeAll = New System.Windows.Forms.RadioButton()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smnuPopupDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        Me.optColorDefault = New System.Windows.Forms.RadioButton()
        Me.optColorWhite = New System.Windows.Forms.RadioButton()
        Me.optColorBlack = New System.Windows.Forms.RadioButton()
        Me.optColorGray = New System.Windows.Forms.RadioButton()
        Me.grp1.SuspendLayout()
        CType(Me.pctGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp2.SuspendLayout()
        CType(Me.pctGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp3.SuspendLayout()
        CType(Me.pctGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp4.SuspendLayout()
        CType(Me.pctGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp5.SuspendLayout()
        CType(Me.pctGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreview.SuspendLayout()
        Me.grp6.SuspendLayout()
        CType(Me.pctGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        CType(Me.pctGroupUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        Me.mnuPopup.SuspendLayout()
        Me.grpColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.hsb1)
        Me.grp1.Controls.Add(Me.pctGroup1)
        Me.grp1.Location = New System.Drawing.Point(7, 2)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(508, 89)
        Me.grp1.TabIndex = 0
        Me.grp1.TabStop = False
        Me.grp1.Text = "1"
        '
        'hsb1
        '
        Me.hsb1.LargeChange = 1
        Me.hsb1.Location = New System.Drawing.Point(6, 67)
        Me.hsb1.Maximum = 255
        Me.hsb1.Name = "hsb1"
        Me.hsb1.Size = New System.Drawing.Size(496, 18)
        Me.hsb1.TabIndex = 0
        '
        'pctGroup1
        '
        Me.pctGroup1.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup1.Name = "pctGroup1"
        Me.pctGroup1.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup1.TabIndex = 0
        Me.pctGroup1.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(175, 105)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        '
        'grp2
        '
        Me.grp2.Controls.Add(Me.hsb2)
        Me.grp2.Controls.Add(Me.pctGroup2)
        Me.grp2.Location = New System.Drawing.Point(7, 93)
        Me.grp2.Name = "grp2"
        Me.grp2.Size = New System.Drawing.Size(508, 89)
        Me.grp2.TabIndex = 1
        Me.grp2.TabStop = False
        Me.grp2.Text = "2"
        '
        'hsb2
        '
        Me.hsb2.LargeChange = 1
        Me.hsb2.Location = New System.Drawing.Point(6, 67)
        Me.hsb2.Maximum = 255
        Me.hsb2.Name = "hsb2"
        Me.hsb2.Size = New System.Drawing.Size(496, 18)
        Me.hsb2.TabIndex = 0
        '
        'pctGroup2
        '
        Me.pctGroup2.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup2.Name = "pctGroup2"
        Me.pctGroup2.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup2.TabIndex = 0
        Me.pctGroup2.TabStop = False
        '
        'grp3
        '
        Me.grp3.Controls.Add(Me.hsb3)
        Me.grp3.Controls.Add(Me.pctGroup3)
        Me.grp3.Location = New System.Drawing.Point(7, 184)
        Me.grp3.Name = "grp3"
        Me.grp3.Size = New System.Drawing.Size(508, 89)
        Me.grp3.TabIndex = 2
        Me.grp3.TabStop = False
        Me.grp3.Text = "3"
        '
        'hsb3
        '
        Me.hsb3.LargeChange = 1
        Me.hsb3.Location = New System.Drawing.Point(6, 67)
        Me.hsb3.Maximum = 255
        Me.hsb3.Name = "hsb3"
        Me.hsb3.Size = New System.Drawing.Size(496, 18)
        Me.hsb3.TabIndex = 0
        '
        'pctGroup3
        '
        Me.pctGroup3.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup3.Name = "pctGroup3"
        Me.pctGroup3.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup3.TabIndex = 0
        Me.pctGroup3.TabStop = False
        '
        'grp4
        '
        Me.grp4.Controls.Add(Me.hsb4)
        Me.grp4.Controls.Add(Me.pctGroup4)
        Me.grp4.Location = New System.Drawing.Point(7, 275)
        Me.grp4.Name = "grp4"
        Me.grp4.Size = New System.Drawing.Size(508, 89)
        Me.grp4.TabIndex = 3
        Me.grp4.TabStop = False
        Me.grp4.Text = "4"
        '
        'hsb4
        '
        Me.hsb4.LargeChange = 1
        Me.hsb4.Location = New System.Drawing.Point(6, 67)
        Me.hsb4.Maximum = 255
        Me.hsb4.Name = "hsb4"
        Me.hsb4.Size = New System.Drawing.Size(496, 18)
        Me.hsb4.TabIndex = 0
        '
        'pctGroup4
        '
        Me.pctGroup4.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup4.Name = "pctGroup4"
        Me.pctGroup4.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup4.TabIndex = 0
        Me.pctGroup4.TabStop = False
        '
        'grp5
        '
        Me.grp5.Controls.Add(Me.hsb5)
        Me.grp5.Controls.Add(Me.pctGroup5)
        Me.grp5.Location = New System.Drawing.Point(7, 366)
        Me.grp5.Name = "grp5"
        Me.grp5.Size = New System.Drawing.Size(508, 89)
        Me.grp5.TabIndex = 4
        Me.grp5.TabStop = False
        Me.grp5.Text = "5"
        '
        'hsb5
        '
        Me.hsb5.LargeChange = 1
        Me.hsb5.Location = New System.Drawing.Point(6, 67)
        Me.hsb5.Maximum = 255
        Me.hsb5.Name = "hsb5"
        Me.hsb5.Size = New System.Drawing.Size(496, 18)
        Me.hsb5.TabIndex = 0
        '
        'pctGroup5
        '
        Me.pctGroup5.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup5.Name = "pctGroup5"
        Me.pctGroup5.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup5.TabIndex = 0
        Me.pctGroup5.TabStop = False
        '
        'btnReload
        '
        Me.btnReload.Location = New System.Drawing.Point(175, 30)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(89, 23)
        Me.btnReload.TabIndex = 8
        Me.btnReload.Text = "&Reload All"
        '
        'grpPreview
        '
        Me.grpPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.grpPreview.Controls.Add(Me.lblPictureFile)
        Me.grpPreview.Location = New System.Drawing.Point(520, 2)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(270, 360)
        Me.grpPreview.TabIndex = 7
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "Preview"
        '
        'lblPictureFile
        '
        Me.lblPictureFile.Location = New System.Drawing.Point(10, 18)
        Me.lblPictureFile.Name = "lblPictureFile"
        Me.lblPictureFile.Size = New System.Drawing.Size(250, 13)
        Me.lblPictureFile.TabIndex = 0
        Me.lblPictureFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grp6
        '
        Me.grp6.Controls.Add(Me.hsb6)
        Me.grp6.Controls.Add(Me.pctGroup6)
        Me.grp6.Location = New System.Drawing.Point(7, 452)
        Me.grp6.Name = "grp6"
        Me.grp6.Size = New System.Drawing.Size(508, 89)
        Me.grp6.TabIndex = 5
        Me.grp6.TabStop = False
        Me.grp6.Text = "6"
        '
        'hsb6
        '
        Me.hsb6.LargeChange = 1
        Me.hsb6.Location = New System.Drawing.Point(6, 67)
        Me.hsb6.Maximum = 255
        Me.hsb6.Name = "hsb6"
        Me.hsb6.Size = New System.Drawing.Size(496, 18)
        Me.hsb6.TabIndex = 0
        '
        'pctGroup6
        '
        Me.pctGroup6.Location = New System.Drawing.Point(0, 14)
        Me.pctGroup6.Name = "pctGroup6"
        Me.pctGroup6.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroup6.TabIndex = 0
        Me.pctGroup6.TabStop = False
        '
        'grpUser
        '
        Me.grpUser.Controls.Add(Me.hsbUser)
        Me.grpUser.Controls.Add(Me.pctGroupUser)
        Me.grpUser.Location = New System.Drawing.Point(8, 544)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(508, 89)
        Me.grpUser.TabIndex = 6
        Me.grpUser.TabStop = False
        Me.grpUser.Text = "7"
        '
        'hsbUser
        '
        Me.hsbUser.LargeChange = 1
        Me.hsbUser.Location = New System.Drawing.Point(6, 67)
        Me.hsbUser.Maximum = 255
        Me.hsbUser.Name = "hsbUser"
        Me.hsbUser.Size = New System.Drawing.Size(496, 18)
        Me.hsbUser.TabIndex = 0
        '
        'pctGroupUser
        '
        Me.pctGroupUser.Location = New System.Drawing.Point(0, 14)
        Me.pctGroupUser.Name = "pctGroupUser"
        Me.pctGroupUser.Size = New System.Drawing.Size(32767, 50)
        Me.pctGroupUser.TabIndex = 0
        Me.pctGroupUser.TabStop = False
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.btnHelp)
        Me.grpType.Controls.Add(Me.btnReloadUser)
        Me.grpType.Controls.Add(Me.optTypeJPG)
        Me.grpType.Controls.Add(Me.optTypeBMP)
        Me.grpType.Controls.Add(Me.optTypeICO)
        Me.grpType.Controls.Add(Me.optTypePNG)
        Me.grpType.Controls.Add(Me.optTypeGIF)
        Me.grpType.Controls.Add(Me.optTypeAll)
        Me.grpType.Controls.Add(Me.btnReload)
        Me.grpType.Controls.Add(Me.btnCancel)
        Me.grpType.Location = New System.Drawing.Point(520, 472)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(270, 158)
        Me.grpType.TabIndex = 10
        Me.grpType.TabStop = False
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(175, 80)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(89, 23)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnReloadUser
        '
        Me.btnReloadUser.Location = New System.Drawing.Point(175, 55)
        Me.btnReloadUser.Name = "btnReloadUser"
        Me.btnReloadUser.Size = New System.Drawing.Size(89, 23)
        Me.btnReloadUser.TabIndex = 11
        Me.btnReloadUser.Text = "Reload &User"
        '
        'optTypeJPG
        '
        Me.optTypeJPG.AccessibleDescription = "*.jpg"
        Me.optTypeJPG.AutoSize = True
        Me.optTypeJPG.Location = New System.Drawing.Point(12, 80)
        Me.optTypeJPG.Name = "optTypeJPG"
        Me.optTypeJPG.Size = New System.Drawing.Size(72, 17)
        Me.optTypeJPG.TabIndex = 10
        Me.optTypeJPG.Text = ".JPG Files"
        Me.optTypeJPG.UseVisualStyleBackColor = True
        '
        'optTypeBMP
        '
        Me.optTypeBMP.AccessibleDescription = "*.bmp"
        Me.optTypeBMP.AutoSize = True
        Me.optTypeBMP.Location = New System.Drawing.Point(12, 120)
        Me.optTypeBMP.Name = "optTypeBMP"
        Me.optTypeBMP.Size = New System.Drawing.Size(75, 17)
        Me.optTypeBMP.TabIndex = 10
        Me.optTypeBMP.Text = ".BMP Files"
        Me.optTypeBMP.UseVisualStyleBackColor = True
        '
        'optTypeICO
        '
        Me.optTypeICO.AccessibleDescription = "*.ico"
        Me.optTypeICO.AutoSize = True
        Me.optTypeICO.Location = New System.Drawing.Point(12, 100)
        Me.optTypeICO.Name = "optTypeICO"
        Me.optTypeICO.Size = New System.Drawing.Size(70, 17)
        Me.optTypeICO.TabIndex = 10
        Me.optTypeICO.Text = ".ICO Files"
        Me.optTypeICO.UseVisualStyleBackColor = True
        '
        'optTypePNG
        '
        Me.optTypePNG.AccessibleDescription = "*.png"
        Me.optTypePNG.AutoSize = True
        Me.optTypePNG.Location = New System.Drawing.Point(12, 60)
        Me.optTypePNG.Name = "optTypePNG"
        Me.optTypePNG.Size = New System.Drawing.Size(75, 17)
        Me.optTypePNG.TabIndex = 10
        Me.optTypePNG.Text = ".PNG Files"
        Me.optTypePNG.UseVisualStyleBackColor = True
        '
        'optTypeGIF
        '
        Me.optTypeGIF.AccessibleDescription = "*.gif"
        Me.optTypeGIF.AutoSize = True
        Me.optTypeGIF.Location = New System.Drawing.Point(12, 40)
        Me.optTypeGIF.Name = "optTypeGIF"
        Me.optTypeGIF.Size = New System.Drawing.Size(69, 17)
        Me.optTypeGIF.TabIndex = 10
        Me.optTypeGIF.Text = ".GIF Files"
        Me.optTypeGIF.UseVisualStyleBackColor = True
        '
        'optTypeAll
        '
        Me.optTypeAll.AccessibleDescription = "*.*"
        Me.optTypeAll.AutoSize = True
        Me.optTypeAll.Location = New System.Drawing.Point(12, 21)
        Me.optTypeAll.Name = "optTypeAll"
        Me.optTypeAll.Size = New System.Drawing.Size(97, 17)
        Me.optTypeAll.TabIndex = 10
        Me.optTypeAll.Text = "All Images Files"
        Me.optTypeAll.UseVisualStyleBackColor = True
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuPopupDelete})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(108, 26)
        '
        'smnuPopupDelete
        '
        Me.smnuPopupDelete.Name = "smnuPopupDelete"
        Me.smnuPopupDelete.Size = New System.Drawing.Size(107, 22)
        Me.smnuPopupDelete.Text = "Delete"
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.optColorGray)
        Me.grpColor.Controls.Add(Me.optColorBlack)
        Me.grpColor.Controls.Add(Me.optColorWhite)
        Me.grpColor.Controls.Add(Me.optColorDefault)
        Me.grpColor.Location = New System.Drawing.Point(520, 365)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(270, 107)
        Me.grpColor.TabIndex = 11
        Me.grpColor.TabStop = False
        '
        'optColorDefault
        '
        Me.optColorDefault.AutoSize = True
        Me.optColorDefault.Location = New System.Drawing.Point(12, 21)
        Me.optColorDefault.Name = "optColorDefault"
        Me.optColorDefault.Size = New System.Drawing.Size(59, 17)
        Me.optColorDefault.TabIndex = 0
        Me.optColorDefault.TabStop = True
        Me.optColorDefault.Text = "Default"
        Me.optColorDefault.UseVisualStyleBackColor = True
        '
        'optColorWhite
        '
        Me.optColorWhite.AutoSize = True
        Me.optColorWhite.Location = New System.Drawing.Point(12, 40)
        Me.optColorWhite.Name = "optColorWhite"
        Me.optColorWhite.Size = New System.Drawing.Size(53, 17)
        Me.optColorWhite.TabIndex = 1
        Me.optColorWhite.TabStop = True
        Me.optColorWhite.Text = "White"
        Me.optColorWhite.UseVisualStyleBackColor = True
        '
        'optColorBlack
        '
        Me.optColorBlack.AutoSize = True
        Me.optColorBlack.Location = New System.Drawing.Point(12, 80)
        Me.optColorBlack.Name = "optColorBlack"
        Me.optColorBlack.Size = New System.Drawing.Size(52, 17)
        Me.optColorBlack.TabIndex = 2
        Me.optColorBlack.TabStop = True
        Me.optColorBlack.Text = "Black"
        Me.optColorBlack.UseVisualStyleBackColor = True
        '
        'optColorGray
        '
        Me.optColorGray.AutoSize = True
        Me.optColorGray.Location = New System.Drawing.Point(12, 60)
        Me.optColorGray.Name = "optColorGray"
        Me.optColorGray.Size = New System.Drawing.Size(47, 17)
        Me.optColorGray.TabIndex = 3
        Me.optColorGray.TabStop = True
        Me.optColorGray.Text = "Gray"
        Me.optColorGray.UseVisualStyleBackColor = True
        '
        'frmLibrary
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(794, 638)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpColor)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.grpUser)
        Me.Controls.Add(Me.grp6)
        Me.Controls.Add(Me.grp5)
        Me.Controls.Add(Me.grp4)
        Me.Controls.Add(Me.grp3)
        Me.Controls.Add(Me.grp2)
        Me.Controls.Add(Me.grp1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Library"
        Me.grp1.ResumeLayout(False)
        CType(Me.pctGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp2.ResumeLayout(False)
        CType(Me.pctGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp3.ResumeLayout(False)
        CType(Me.pctGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp4.ResumeLayout(False)
        CType(Me.pctGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp5.ResumeLayout(False)
        CType(Me.pctGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreview.ResumeLayout(False)
        Me.grp6.ResumeLayout(False)
        CType(Me.pctGroup6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        CType(Me.pctGroupUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.mnuPopup.ResumeLayout(False)
        Me.grpColor.ResumeLayout(False)
        Me.grpColor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents pctGroup1 As System.Windows.Forms.PictureBox
    Friend WithEvents hsb1 As System.Windows.Forms.HScrollBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents hsb2 As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroup2 As System.Windows.Forms.PictureBox
    Friend WithEvents grp3 As System.Windows.Forms.GroupBox
    Friend WithEvents hsb3 As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroup3 As System.Windows.Forms.PictureBox
    Friend WithEvents grp4 As System.Windows.Forms.GroupBox
    Friend WithEvents hsb4 As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroup4 As System.Windows.Forms.PictureBox
    Friend WithEvents grp5 As System.Windows.Forms.GroupBox
    Friend WithEvents hsb5 As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroup5 As System.Windows.Forms.PictureBox
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents lblPictureFile As System.Windows.Forms.Label
    Friend WithEvents grp6 As System.Windows.Forms.GroupBox
    Friend WithEvents hsb6 As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroup6 As System.Windows.Forms.PictureBox
    Friend WithEvents grpUser As System.Windows.Forms.GroupBox
    Friend WithEvents hsbUser As System.Windows.Forms.HScrollBar
    Friend WithEvents pctGroupUser As System.Windows.Forms.PictureBox
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents optTypeJPG As System.Windows.Forms.RadioButton
    Friend WithEvents optTypeBMP As System.Windows.Forms.RadioButton
    Friend WithEvents optTypeICO As System.Windows.Forms.RadioButton
    Friend WithEvents optTypePNG As System.Windows.Forms.RadioButton
    Friend WithEvents optTypeGIF As System.Windows.Forms.RadioButton
    Friend WithEvents optTypeAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnReloadUser As System.Windows.Forms.Button
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents smnuPopupDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents grpColor As System.Windows.Forms.GroupBox
    Friend WithEvents optColorBlack As System.Windows.Forms.RadioButton
    Friend WithEvents optColorWhite As System.Windows.Forms.RadioButton
    Friend WithEvents optColorDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optColorGray As System.Windows.Forms.RadioButton
End Class

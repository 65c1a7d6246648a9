<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTree))
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtDir = New System.Windows.Forms.TextBox
        Me.treProject = New System.Windows.Forms.TreeView
        Me.imlTree = New System.Windows.Forms.ImageList(Me.components)
        Me.btnBuildTree = New System.Windows.Forms.Button
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnCollapse = New System.Windows.Forms.Button
        Me.btnExpand = New System.Windows.Forms.Button
        Me.btnFind = New System.Windows.Forms.Button
        Me.grpButton = New System.Windows.Forms.GroupBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lstFileOut = New System.Windows.Forms.ListBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnClearAll = New System.Windows.Forms.Button
        Me.lstFileIn = New System.Windows.Forms.ListBox
        Me.lblNumOut = New System.Windows.Forms.Label
        Me.lblNumIn = New System.Windows.Forms.Label
        Me.btnDatabase = New System.Windows.Forms.Button
        Me.grpButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(279, 10)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 25)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(6, 10)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(90, 25)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "&Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtDir
        '
        Me.txtDir.Location = New System.Drawing.Point(4, 6)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.Size = New System.Drawing.Size(672, 20)
        Me.txtDir.TabIndex = 0
        '
        'treProject
        '
        Me.treProject.ImageIndex = 1
        Me.treProject.ImageList = Me.imlTree
        Me.treProject.Location = New System.Drawing.Point(3, 30)
        Me.treProject.Name = "treProject"
        Me.treProject.SelectedImageIndex = 0
        Me.treProject.Size = New System.Drawing.Size(296, 366)
        Me.treProject.TabIndex = 1
        '
        'imlTree
        '
        Me.imlTree.ImageStream = CType(resources.GetObject("imlTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTree.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTree.Images.SetKeyName(0, "HOME")
        Me.imlTree.Images.SetKeyName(1, "PLAY")
        Me.imlTree.Images.SetKeyName(2, "STOP")
        Me.imlTree.Images.SetKeyName(3, "ROTATE")
        Me.imlTree.Images.SetKeyName(4, "NOTEXIST")
        '
        'btnBuildTree
        '
        Me.btnBuildTree.Location = New System.Drawing.Point(97, 10)
        Me.btnBuildTree.Name = "btnBuildTree"
        Me.btnBuildTree.Size = New System.Drawing.Size(90, 25)
        Me.btnBuildTree.TabIndex = 3
        Me.btnBuildTree.Text = "&Build"
        Me.btnBuildTree.UseVisualStyleBackColor = True
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "index.htm"
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(279, 38)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(90, 25)
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "&Export All"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(188, 38)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(90, 25)
        Me.btnOpen.TabIndex = 5
        Me.btnOpen.Text = "&Open All"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnCollapse
        '
        Me.btnCollapse.Location = New System.Drawing.Point(97, 38)
        Me.btnCollapse.Name = "btnCollapse"
        Me.btnCollapse.Size = New System.Drawing.Size(90, 25)
        Me.btnCollapse.TabIndex = 4
        Me.btnCollapse.Text = "&Collapse"
        Me.btnCollapse.UseVisualStyleBackColor = True
        '
        'btnExpand
        '
        Me.btnExpand.Location = New System.Drawing.Point(6, 38)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(90, 25)
        Me.btnExpand.TabIndex = 1
        Me.btnExpand.Text = "E&xpand"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(6, 66)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(90, 25)
        Me.btnFind.TabIndex = 2
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'grpButton
        '
        Me.grpButton.Controls.Add(Me.btnDatabase)
        Me.grpButton.Controls.Add(Me.btnHelp)
        Me.grpButton.Controls.Add(Me.lstFileOut)
        Me.grpButton.Controls.Add(Me.btnClear)
        Me.grpButton.Controls.Add(Me.btnClearAll)
        Me.grpButton.Controls.Add(Me.lstFileIn)
        Me.grpButton.Controls.Add(Me.lblNumOut)
        Me.grpButton.Controls.Add(Me.lblNumIn)
        Me.grpButton.Controls.Add(Me.btnFind)
        Me.grpButton.Controls.Add(Me.btnBrowse)
        Me.grpButton.Controls.Add(Me.btnExpand)
        Me.grpButton.Controls.Add(Me.btnCollapse)
        Me.grpButton.Controls.Add(Me.btnOpen)
        Me.grpButton.Controls.Add(Me.btnExport)
        Me.grpButton.Controls.Add(Me.btnBuildTree)
        Me.grpButton.Controls.Add(Me.btnClose)
        Me.grpButton.Location = New System.Drawing.Point(303, 27)
        Me.grpButton.Name = "grpButton"
        Me.grpButton.Size = New System.Drawing.Size(374, 370)
        Me.grpButton.TabIndex = 2
        Me.grpButton.TabStop = False
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(188, 10)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 25)
        Me.btnHelp.TabIndex = 14
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lstFileOut
        '
        Me.lstFileOut.FormattingEnabled = True
        Me.lstFileOut.HorizontalScrollbar = True
        Me.lstFileOut.Location = New System.Drawing.Point(188, 113)
        Me.lstFileOut.Name = "lstFileOut"
        Me.lstFileOut.Size = New System.Drawing.Size(181, 251)
        Me.lstFileOut.Sorted = True
        Me.lstFileOut.TabIndex = 13
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(188, 66)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(90, 25)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "Delete"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(279, 66)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(90, 25)
        Me.btnClearAll.TabIndex = 9
        Me.btnClearAll.Text = "Delete &All"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'lstFileIn
        '
        Me.lstFileIn.FormattingEnabled = True
        Me.lstFileIn.HorizontalScrollbar = True
        Me.lstFileIn.Location = New System.Drawing.Point(4, 113)
        Me.lstFileIn.Name = "lstFileIn"
        Me.lstFileIn.Size = New System.Drawing.Size(181, 251)
        Me.lstFileIn.Sorted = True
        Me.lstFileIn.TabIndex = 11
        '
        'lblNumOut
        '
        Me.lblNumOut.AutoSize = True
        Me.lblNumOut.Location = New System.Drawing.Point(191, 94)
        Me.lblNumOut.Name = "lblNumOut"
        Me.lblNumOut.Size = New System.Drawing.Size(43, 13)
        Me.lblNumOut.TabIndex = 12
        Me.lblNumOut.Text = "0 File(s)"
        '
        'lblNumIn
        '
        Me.lblNumIn.AutoSize = True
        Me.lblNumIn.Location = New System.Drawing.Point(7, 94)
        Me.lblNumIn.Name = "lblNumIn"
        Me.lblNumIn.Size = New System.Drawing.Size(43, 13)
        Me.lblNumIn.TabIndex = 10
        Me.lblNumIn.Text = "0 File(s)"
        '
        'btnDatabase
        '
        Me.btnDatabase.Location = New System.Drawing.Point(97, 66)
        Me.btnDatabase.Name = "btnDatabase"
        Me.btnDatabase.Size = New System.Drawing.Size(90, 25)
        Me.btnDatabase.TabIndex = 15
        Me.btnDatabase.Text = "&Database"
        Me.btnDatabase.UseVisualStyleBackColor = True
        '
        'frmTree
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(681, 401)
        Me.Controls.Add(Me.grpButton)
        Me.Controls.Add(Me.treProject)
        Me.Controls.Add(Me.txtDir)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTree"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Tree"
        Me.grpButton.ResumeLayout(False)
        Me.grpButton.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents treProject As System.Windows.Forms.TreeView
    Friend WithEvents btnBuildTree As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnCollapse As System.Windows.Forms.Button
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents grpButton As System.Windows.Forms.GroupBox
    Friend WithEvents lblNumIn As System.Windows.Forms.Label
    Friend WithEvents lstFileIn As System.Windows.Forms.ListBox
    Friend WithEvents lstFileOut As System.Windows.Forms.ListBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnClearAll As System.Windows.Forms.Button
    Friend WithEvents lblNumOut As System.Windows.Forms.Label
    Friend WithEvents imlTree As System.Windows.Forms.ImageList
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnDatabase As System.Windows.Forms.Button
End Class

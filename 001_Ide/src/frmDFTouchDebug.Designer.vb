<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDFTouchDebug
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDir = New System.Windows.Forms.Button()
        Me.treDir = New System.Windows.Forms.TreeView()
        Me.rtbValue = New System.Windows.Forms.RichTextBox()
        Me.lblDir = New System.Windows.Forms.Label()
        Me.btnVar = New System.Windows.Forms.Button()
        Me.cmbVar = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnValue = New System.Windows.Forms.Button()
        Me.txtCmd = New System.Windows.Forms.TextBox()
        Me.btnCmd = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(382, 331)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 26)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnDir
        '
        Me.btnDir.Location = New System.Drawing.Point(379, 5)
        Me.btnDir.Name = "btnDir"
        Me.btnDir.Size = New System.Drawing.Size(90, 24)
        Me.btnDir.TabIndex = 20
        Me.btnDir.Text = "Dir"
        Me.btnDir.UseVisualStyleBackColor = True
        '
        'treDir
        '
        Me.treDir.Location = New System.Drawing.Point(4, 78)
        Me.treDir.Name = "treDir"
        Me.treDir.Size = New System.Drawing.Size(185, 277)
        Me.treDir.TabIndex = 21
        '
        'rtbValue
        '
        Me.rtbValue.Location = New System.Drawing.Point(192, 78)
        Me.rtbValue.Name = "rtbValue"
        Me.rtbValue.Size = New System.Drawing.Size(185, 277)
        Me.rtbValue.TabIndex = 22
        Me.rtbValue.Text = ""
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.Location = New System.Drawing.Point(5, 61)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(74, 13)
        Me.lblDir.TabIndex = 23
        Me.lblDir.Text = "SD Card Files:"
        '
        'btnVar
        '
        Me.btnVar.Location = New System.Drawing.Point(193, 4)
        Me.btnVar.Name = "btnVar"
        Me.btnVar.Size = New System.Drawing.Size(90, 22)
        Me.btnVar.TabIndex = 25
        Me.btnVar.Text = "Var List"
        Me.btnVar.UseVisualStyleBackColor = True
        '
        'cmbVar
        '
        Me.cmbVar.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbVar.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVar.FormattingEnabled = True
        Me.cmbVar.Location = New System.Drawing.Point(4, 4)
        Me.cmbVar.Name = "cmbVar"
        Me.cmbVar.Size = New System.Drawing.Size(185, 21)
        Me.cmbVar.Sorted = True
        Me.cmbVar.TabIndex = 27
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Location = New System.Drawing.Point(195, 61)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(37, 13)
        Me.lblValue.TabIndex = 28
        Me.lblValue.Text = "Value:"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(382, 304)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 26)
        Me.btnHelp.TabIndex = 29
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        Me.btnHelp.Visible = False
        '
        'btnValue
        '
        Me.btnValue.Location = New System.Drawing.Point(285, 5)
        Me.btnValue.Name = "btnValue"
        Me.btnValue.Size = New System.Drawing.Size(90, 22)
        Me.btnValue.TabIndex = 25
        Me.btnValue.Text = "Var Value"
        Me.btnValue.UseVisualStyleBackColor = True
        '
        'txtCmd
        '
        Me.txtCmd.Location = New System.Drawing.Point(5, 31)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(277, 20)
        Me.txtCmd.TabIndex = 30
        '
        'btnCmd
        '
        Me.btnCmd.Location = New System.Drawing.Point(285, 30)
        Me.btnCmd.Name = "btnCmd"
        Me.btnCmd.Size = New System.Drawing.Size(90, 22)
        Me.btnCmd.TabIndex = 31
        Me.btnCmd.Text = "Send Cmd"
        Me.btnCmd.UseVisualStyleBackColor = True
        '
        'frmDFTouchDebug
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(473, 361)
        Me.Controls.Add(Me.btnCmd)
        Me.Controls.Add(Me.txtCmd)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.cmbVar)
        Me.Controls.Add(Me.btnValue)
        Me.Controls.Add(Me.btnVar)
        Me.Controls.Add(Me.lblDir)
        Me.Controls.Add(Me.rtbValue)
        Me.Controls.Add(Me.treDir)
        Me.Controls.Add(Me.btnDir)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDFTouchDebug"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DFTouch2 Debug"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDir As System.Windows.Forms.Button
    Friend WithEvents treDir As System.Windows.Forms.TreeView
    Friend WithEvents rtbValue As System.Windows.Forms.RichTextBox
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents btnVar As System.Windows.Forms.Button
    Friend WithEvents cmbVar As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnValue As System.Windows.Forms.Button
    Friend WithEvents txtCmd As System.Windows.Forms.TextBox
    Friend WithEvents btnCmd As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSnap
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkSnap = New System.Windows.Forms.CheckBox
        Me.lblSnapX = New System.Windows.Forms.Label
        Me.nudSnapX = New System.Windows.Forms.NumericUpDown
        Me.lblSnapY = New System.Windows.Forms.Label
        Me.nudSnapY = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudSnapX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSnapY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSnap
        '
        Me.chkSnap.AutoSize = True
        Me.chkSnap.Location = New System.Drawing.Point(12, 12)
        Me.chkSnap.Name = "chkSnap"
        Me.chkSnap.Size = New System.Drawing.Size(80, 17)
        Me.chkSnap.TabIndex = 0
        Me.chkSnap.Text = "Snap to grid"
        Me.chkSnap.UseVisualStyleBackColor = True
        '
        'lblSnapX
        '
        Me.lblSnapX.AutoSize = True
        Me.lblSnapX.Location = New System.Drawing.Point(12, 42)
        Me.lblSnapX.Name = "lblSnapX"
        Me.lblSnapX.Size = New System.Drawing.Size(14, 13)
        Me.lblSnapX.TabIndex = 1
        Me.lblSnapX.Text = "X"
        '
        'nudSnapX
        '
        Me.nudSnapX.Location = New System.Drawing.Point(36, 40)
        Me.nudSnapX.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudSnapX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSnapX.Name = "nudSnapX"
        Me.nudSnapX.Size = New System.Drawing.Size(60, 20)
        Me.nudSnapX.TabIndex = 2
        Me.nudSnapX.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblSnapY
        '
        Me.lblSnapY.AutoSize = True
        Me.lblSnapY.Location = New System.Drawing.Point(110, 42)
        Me.lblSnapY.Name = "lblSnapY"
        Me.lblSnapY.Size = New System.Drawing.Size(14, 13)
        Me.lblSnapY.TabIndex = 3
        Me.lblSnapY.Text = "Y"
        '
        'nudSnapY
        '
        Me.nudSnapY.Location = New System.Drawing.Point(134, 40)
        Me.nudSnapY.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudSnapY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSnapY.Name = "nudSnapY"
        Me.nudSnapY.Size = New System.Drawing.Size(60, 20)
        Me.nudSnapY.TabIndex = 4
        Me.nudSnapY.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(38, 74)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 25)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(118, 74)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSnap
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(206, 108)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudSnapY)
        Me.Controls.Add(Me.lblSnapY)
        Me.Controls.Add(Me.nudSnapX)
        Me.Controls.Add(Me.lblSnapX)
        Me.Controls.Add(Me.chkSnap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSnap"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drawing aid"
        CType(Me.nudSnapX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSnapY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkSnap As System.Windows.Forms.CheckBox
    Friend WithEvents lblSnapX As System.Windows.Forms.Label
    Friend WithEvents nudSnapX As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSnapY As System.Windows.Forms.Label
    Friend WithEvents nudSnapY As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWait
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
        Me.lblID = New System.Windows.Forms.Label
        Me.pbWait = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblWait = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblID
        '
        Me.lblID.Location = New System.Drawing.Point(100, 12)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(245, 14)
        Me.lblID.TabIndex = 1
        Me.lblID.Text = "ID"
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbWait
        '
        Me.pbWait.ForeColor = System.Drawing.Color.Red
        Me.pbWait.Location = New System.Drawing.Point(13, 36)
        Me.pbWait.Name = "pbWait"
        Me.pbWait.Size = New System.Drawing.Size(406, 18)
        Me.pbWait.Step = 1
        Me.pbWait.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbWait.TabIndex = 2
        Me.pbWait.Value = 50
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(348, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 22)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.Location = New System.Drawing.Point(14, 13)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(72, 13)
        Me.lblWait.TabIndex = 0
        Me.lblWait.Text = "Wait please..."
        '
        'frmWait
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(433, 65)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblWait)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pbWait)
        Me.Controls.Add(Me.lblID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmWait"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents pbWait As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblWait As System.Windows.Forms.Label
End Class

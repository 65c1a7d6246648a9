<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLinearColorPicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucLinearColorPicker))
        Me.pctColorPicker = New System.Windows.Forms.PictureBox
        Me.lblColorPicker = New System.Windows.Forms.Label
        CType(Me.pctColorPicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctColorPicker
        '
        Me.pctColorPicker.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctColorPicker.Enabled = False
        Me.pctColorPicker.Image = CType(resources.GetObject("pctColorPicker.Image"), System.Drawing.Image)
        Me.pctColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.pctColorPicker.Name = "pctColorPicker"
        Me.pctColorPicker.Size = New System.Drawing.Size(240, 240)
        Me.pctColorPicker.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctColorPicker.TabIndex = 0
        Me.pctColorPicker.TabStop = False
        '
        'lblColorPicker
        '
        Me.lblColorPicker.BackColor = System.Drawing.Color.White
        Me.lblColorPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorPicker.Location = New System.Drawing.Point(75, 1)
        Me.lblColorPicker.Name = "lblColorPicker"
        Me.lblColorPicker.Size = New System.Drawing.Size(94, 12)
        Me.lblColorPicker.TabIndex = 1
        Me.lblColorPicker.Text = "255,255,255"
        Me.lblColorPicker.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucLinearColorPicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblColorPicker)
        Me.Controls.Add(Me.pctColorPicker)
        Me.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Name = "ucLinearColorPicker"
        Me.Size = New System.Drawing.Size(240, 240)
        CType(Me.pctColorPicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pctColorPicker As System.Windows.Forms.PictureBox
    Friend WithEvents lblColorPicker As System.Windows.Forms.Label

End Class

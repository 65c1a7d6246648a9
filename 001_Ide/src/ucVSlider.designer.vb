<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucVSlider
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucVSlider))
        Me.pctSlider = New System.Windows.Forms.PictureBox()
        Me.pctSliderGray = New System.Windows.Forms.PictureBox()
        Me.pctKnob = New System.Windows.Forms.PictureBox()
        Me.lblValue = New System.Windows.Forms.Label()
        CType(Me.pctSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSliderGray, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctKnob, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctSlider
        '
        Me.pctSlider.Enabled = False
        Me.pctSlider.Image = CType(resources.GetObject("pctSlider.Image"), System.Drawing.Image)
        Me.pctSlider.Location = New System.Drawing.Point(10, 0)
        Me.pctSlider.Name = "pctSlider"
        Me.pctSlider.Size = New System.Drawing.Size(12, 232)
        Me.pctSlider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSlider.TabIndex = 1
        Me.pctSlider.TabStop = False
        '
        'pctSliderGray
        '
        Me.pctSliderGray.BackColor = System.Drawing.Color.Transparent
        Me.pctSliderGray.Enabled = False
        Me.pctSliderGray.Image = CType(resources.GetObject("pctSliderGray.Image"), System.Drawing.Image)
        Me.pctSliderGray.Location = New System.Drawing.Point(10, 5)
        Me.pctSliderGray.Name = "pctSliderGray"
        Me.pctSliderGray.Size = New System.Drawing.Size(12, 10)
        Me.pctSliderGray.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSliderGray.TabIndex = 3
        Me.pctSliderGray.TabStop = False
        '
        'pctKnob
        '
        Me.pctKnob.BackColor = System.Drawing.Color.Transparent
        Me.pctKnob.Image = CType(resources.GetObject("pctKnob.Image"), System.Drawing.Image)
        Me.pctKnob.Location = New System.Drawing.Point(0, 120)
        Me.pctKnob.Name = "pctKnob"
        Me.pctKnob.Size = New System.Drawing.Size(32, 32)
        Me.pctKnob.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctKnob.TabIndex = 4
        Me.pctKnob.TabStop = False
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.BackColor = System.Drawing.Color.Transparent
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.ForeColor = System.Drawing.Color.White
        Me.lblValue.Location = New System.Drawing.Point(0, 240)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(32, 16)
        Me.lblValue.TabIndex = 5
        Me.lblValue.Text = "100"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucVSlider
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.pctKnob)
        Me.Controls.Add(Me.pctSliderGray)
        Me.Controls.Add(Me.pctSlider)
        Me.Name = "ucVSlider"
        Me.Size = New System.Drawing.Size(32, 273)
        CType(Me.pctSlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSliderGray, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctKnob, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pctSlider As System.Windows.Forms.PictureBox
    Friend WithEvents pctSliderGray As System.Windows.Forms.PictureBox
    Friend WithEvents pctKnob As System.Windows.Forms.PictureBox
    Friend WithEvents lblValue As System.Windows.Forms.Label

End Class

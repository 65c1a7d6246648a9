<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHSlider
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucHSlider))
        Me.pctSlider = New System.Windows.Forms.PictureBox
        Me.pctKnob = New System.Windows.Forms.PictureBox
        Me.pctSliderBlue = New System.Windows.Forms.PictureBox
        Me.lblValue = New System.Windows.Forms.Label
        CType(Me.pctSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctKnob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSliderBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctSlider
        '
        Me.pctSlider.Enabled = False
        Me.pctSlider.Image = CType(resources.GetObject("pctSlider.Image"), System.Drawing.Image)
        Me.pctSlider.Location = New System.Drawing.Point(0, 10)
        Me.pctSlider.Name = "pctSlider"
        Me.pctSlider.Size = New System.Drawing.Size(232, 12)
        Me.pctSlider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSlider.TabIndex = 0
        Me.pctSlider.TabStop = False
        '
        'pctKnob
        '
        Me.pctKnob.BackColor = System.Drawing.Color.Transparent
        Me.pctKnob.ErrorImage = CType(resources.GetObject("pctKnob.ErrorImage"), System.Drawing.Image)
        Me.pctKnob.Image = CType(resources.GetObject("pctKnob.Image"), System.Drawing.Image)
        Me.pctKnob.InitialImage = CType(resources.GetObject("pctKnob.InitialImage"), System.Drawing.Image)
        Me.pctKnob.Location = New System.Drawing.Point(40, 0)
        Me.pctKnob.Name = "pctKnob"
        Me.pctKnob.Size = New System.Drawing.Size(32, 32)
        Me.pctKnob.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctKnob.TabIndex = 1
        Me.pctKnob.TabStop = False
        '
        'pctSliderBlue
        '
        Me.pctSliderBlue.BackColor = System.Drawing.Color.Transparent
        Me.pctSliderBlue.Enabled = False
        Me.pctSliderBlue.Image = CType(resources.GetObject("pctSliderBlue.Image"), System.Drawing.Image)
        Me.pctSliderBlue.Location = New System.Drawing.Point(5, 10)
        Me.pctSliderBlue.Name = "pctSliderBlue"
        Me.pctSliderBlue.Size = New System.Drawing.Size(10, 12)
        Me.pctSliderBlue.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctSliderBlue.TabIndex = 2
        Me.pctSliderBlue.TabStop = False
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.BackColor = System.Drawing.Color.Transparent
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValue.ForeColor = System.Drawing.Color.White
        Me.lblValue.Location = New System.Drawing.Point(233, 8)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(32, 16)
        Me.lblValue.TabIndex = 3
        Me.lblValue.Text = "100"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ucHSlider
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.pctKnob)
        Me.Controls.Add(Me.pctSliderBlue)
        Me.Controls.Add(Me.pctSlider)
        Me.Controls.Add(Me.lblValue)
        Me.Name = "ucHSlider"
        Me.Size = New System.Drawing.Size(273, 32)
        CType(Me.pctSlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctKnob, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSliderBlue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pctSlider As System.Windows.Forms.PictureBox
    Friend WithEvents pctKnob As System.Windows.Forms.PictureBox
    Friend WithEvents pctSliderBlue As System.Windows.Forms.PictureBox
    Friend WithEvents lblValue As System.Windows.Forms.Label

End Class

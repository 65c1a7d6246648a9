<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucHBarGraph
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
        Me.shpBackground = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.shpForeground = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.SuspendLayout()
        '
        'shpBackground
        '
        Me.shpBackground.BackColor = System.Drawing.Color.DarkGreen
        Me.shpBackground.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.shpBackground.Enabled = False
        Me.shpBackground.Location = New System.Drawing.Point(1, 1)
        Me.shpBackground.Name = "shpBackground"
        Me.shpBackground.Size = New System.Drawing.Size(57, 17)
        '
        'shpForeground
        '
        Me.shpForeground.BackColor = System.Drawing.Color.Lime
        Me.shpForeground.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.shpForeground.Enabled = False
        Me.shpForeground.FillColor = System.Drawing.Color.Lime
        Me.shpForeground.FillGradientColor = System.Drawing.Color.Black
        Me.shpForeground.FillGradientStyle = Microsoft.VisualBasic.PowerPacks.FillGradientStyle.Vertical
        Me.shpForeground.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.shpForeground.Location = New System.Drawing.Point(1, 1)
        Me.shpForeground.Name = "shpForeground"
        Me.shpForeground.Size = New System.Drawing.Size(18, 17)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.shpForeground, Me.shpBackground})
        Me.ShapeContainer1.Size = New System.Drawing.Size(60, 20)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'ucHBarGraph
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Enabled = False
        Me.Name = "ucHBarGraph"
        Me.Size = New System.Drawing.Size(60, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents shpBackground As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents shpForeground As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer

End Class

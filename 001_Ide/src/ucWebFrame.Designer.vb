<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucWebFrame
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.shpBackground = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.webFrame = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'shpBackground
        '
        Me.shpBackground.BackColor = System.Drawing.Color.Black
        Me.shpBackground.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.shpBackground.Location = New System.Drawing.Point(0, 0)
        Me.shpBackground.Name = "shpBackground"
        Me.shpBackground.Size = New System.Drawing.Size(240, 240)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.shpBackground})
        Me.ShapeContainer1.Size = New System.Drawing.Size(240, 240)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'webFrame
        '
        Me.webFrame.Location = New System.Drawing.Point(BORDERWIDTH, BORDERWIDTH)
        Me.webFrame.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webFrame.Name = "webFrame"
        Me.webFrame.ScriptErrorsSuppressed = True
        Me.webFrame.Size = New System.Drawing.Size(220, 220)
        Me.webFrame.TabIndex = 1
        '
        'ucWebFrame
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.webFrame)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "ucWebFrame"
        Me.Size = New System.Drawing.Size(240, 240)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents shpBackground As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents webFrame As System.Windows.Forms.WebBrowser

End Class

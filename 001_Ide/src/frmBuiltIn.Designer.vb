<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuiltIn
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuiltIn))
        Me.pctVBBackcolor = New System.Windows.Forms.PictureBox
        Me.pctVBBarcolor = New System.Windows.Forms.PictureBox
        Me.lblVBBordercolor = New System.Windows.Forms.Label
        Me.lblVBBarcolor = New System.Windows.Forms.Label
        Me.lblVBBackcolor = New System.Windows.Forms.Label
        Me.pctVBBordercolor = New System.Windows.Forms.PictureBox
        Me.dlgColor = New System.Windows.Forms.ColorDialog
        Me.cmbBuiltin = New System.Windows.Forms.ComboBox
        Me.lblHBBarcolor = New System.Windows.Forms.Label
        Me.pctHBBarcolor = New System.Windows.Forms.PictureBox
        Me.lblHBBackcolor = New System.Windows.Forms.Label
        Me.lblHBBordercolor = New System.Windows.Forms.Label
        Me.pctHBBordercolor = New System.Windows.Forms.PictureBox
        Me.lblHSTextcolor = New System.Windows.Forms.Label
        Me.pctHSTextcolor = New System.Windows.Forms.PictureBox
        Me.tabBuiltIn = New System.Windows.Forms.TabControl
        Me.tabVBar = New System.Windows.Forms.TabPage
        Me.txtVBY = New System.Windows.Forms.TextBox
        Me.txtVBX = New System.Windows.Forms.TextBox
        Me.lblVBx = New System.Windows.Forms.Label
        Me.lblVBSize = New System.Windows.Forms.Label
        Me.trkVBGradientBarcolor = New System.Windows.Forms.TrackBar
        Me.lblVBGradientBarcolor = New System.Windows.Forms.Label
        Me.pctVBGradientBarcolor = New System.Windows.Forms.PictureBox
        Me.trkVBBackcolor = New System.Windows.Forms.TrackBar
        Me.pnlVTrasparency = New System.Windows.Forms.Panel
        Me.ucVBar = New Ide.ucVBarGraph
        Me.trkVBBarcolor = New System.Windows.Forms.TrackBar
        Me.trkVBBordercolor = New System.Windows.Forms.TrackBar
        Me.lblVBTrasparency = New System.Windows.Forms.Label
        Me.tabHBar = New System.Windows.Forms.TabPage
        Me.txtHBY = New System.Windows.Forms.TextBox
        Me.txtHBX = New System.Windows.Forms.TextBox
        Me.lblHBx = New System.Windows.Forms.Label
        Me.lblHBSize = New System.Windows.Forms.Label
        Me.trkHBGradientBarcolor = New System.Windows.Forms.TrackBar
        Me.pctHBGradientBarcolor = New System.Windows.Forms.PictureBox
        Me.lblHBGradientBarcolor = New System.Windows.Forms.Label
        Me.lblHBTrasparency = New System.Windows.Forms.Label
        Me.trkHBBackcolor = New System.Windows.Forms.TrackBar
        Me.pnlHBar = New System.Windows.Forms.Panel
        Me.ucHBar = New Ide.ucHBarGraph
        Me.trkHBBarcolor = New System.Windows.Forms.TrackBar
        Me.pctHBBackcolor = New System.Windows.Forms.PictureBox
        Me.trkHBBordercolor = New System.Windows.Forms.TrackBar
        Me.tabHSlider = New System.Windows.Forms.TabPage
        Me.btnHSFeedback = New System.Windows.Forms.Button
        Me.chkHSFeedback = New System.Windows.Forms.CheckBox
        Me.chkHSRealTime = New System.Windows.Forms.CheckBox
        Me.lblHSTrasparency = New System.Windows.Forms.Label
        Me.trkHSliderBackcolor = New System.Windows.Forms.TrackBar
        Me.pnlHSlider = New System.Windows.Forms.Panel
        Me.ucHSlider = New Ide.ucHSlider
        Me.pctHSBackcolor = New System.Windows.Forms.PictureBox
        Me.optHSSize48 = New System.Windows.Forms.RadioButton
        Me.optHSSize64 = New System.Windows.Forms.RadioButton
        Me.optHSSize32 = New System.Windows.Forms.RadioButton
        Me.lblHSBackcolor = New System.Windows.Forms.Label
        Me.optHSSize16 = New System.Windows.Forms.RadioButton
        Me.tabVSlider = New System.Windows.Forms.TabPage
        Me.btnVSFeedback = New System.Windows.Forms.Button
        Me.chkVSFeedback = New System.Windows.Forms.CheckBox
        Me.chkVSRealTime = New System.Windows.Forms.CheckBox
        Me.lblVSTrasparency = New System.Windows.Forms.Label
        Me.pnlVSlider = New System.Windows.Forms.Panel
        Me.ucVSlider = New Ide.ucVSlider
        Me.trkVSBackcolor = New System.Windows.Forms.TrackBar
        Me.lblVSBackcolor = New System.Windows.Forms.Label
        Me.lblVSTextcolor = New System.Windows.Forms.Label
        Me.optVSSize48 = New System.Windows.Forms.RadioButton
        Me.optVSSize64 = New System.Windows.Forms.RadioButton
        Me.optVSSize32 = New System.Windows.Forms.RadioButton
        Me.optVSSize16 = New System.Windows.Forms.RadioButton
        Me.pctVSBackcolor = New System.Windows.Forms.PictureBox
        Me.pctVSTextcolor = New System.Windows.Forms.PictureBox
        Me.tabLinearColorPicker = New System.Windows.Forms.TabPage
        Me.optLCPDoubleSize = New System.Windows.Forms.RadioButton
        Me.optLCPNormalSize = New System.Windows.Forms.RadioButton
        Me.ucLinearPicker = New Ide.ucLinearColorPicker
        Me.tabCircularColorPicker = New System.Windows.Forms.TabPage
        Me.optCCPDoubleSize = New System.Windows.Forms.RadioButton
        Me.optCCPNormalSize = New System.Windows.Forms.RadioButton
        Me.ucCircularPicker = New Ide.ucCircularColorPicker
        Me.tabFrame = New System.Windows.Forms.TabPage
        Me.chkFrameScroll = New System.Windows.Forms.CheckBox
        Me.chkFrameBorder = New System.Windows.Forms.CheckBox
        Me.txtFrameY = New System.Windows.Forms.TextBox
        Me.txtFrameX = New System.Windows.Forms.TextBox
        Me.pctFrameColor = New System.Windows.Forms.PictureBox
        Me.lblFramex = New System.Windows.Forms.Label
        Me.lblFrameSize = New System.Windows.Forms.Label
        Me.lblFrame = New System.Windows.Forms.Label
        Me.ucFrame = New Ide.ucWebFrame
        Me.lblNone = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        CType(Me.pctVBBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctVBBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctVBBordercolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHBBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHBBordercolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHSTextcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBuiltIn.SuspendLayout()
        Me.tabVBar.SuspendLayout()
        CType(Me.trkVBGradientBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctVBGradientBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVBBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVTrasparency.SuspendLayout()
        CType(Me.trkVBBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVBBordercolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHBar.SuspendLayout()
        CType(Me.trkHBGradientBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHBGradientBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkHBBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHBar.SuspendLayout()
        CType(Me.trkHBBarcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHBBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkHBBordercolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHSlider.SuspendLayout()
        CType(Me.trkHSliderBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHSlider.SuspendLayout()
        CType(Me.pctHSBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVSlider.SuspendLayout()
        Me.pnlVSlider.SuspendLayout()
        CType(Me.trkVSBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctVSBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctVSTextcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLinearColorPicker.SuspendLayout()
        Me.tabCircularColorPicker.SuspendLayout()
        Me.tabFrame.SuspendLayout()
        CType(Me.pctFrameColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctVBBackcolor
        '
        Me.pctVBBackcolor.BackColor = System.Drawing.Color.DarkGreen
        Me.pctVBBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVBBackcolor.Location = New System.Drawing.Point(60, 90)
        Me.pctVBBackcolor.Name = "pctVBBackcolor"
        Me.pctVBBackcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctVBBackcolor.TabIndex = 17
        Me.pctVBBackcolor.TabStop = False
        '
        'pctVBBarcolor
        '
        Me.pctVBBarcolor.BackColor = System.Drawing.Color.Lime
        Me.pctVBBarcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVBBarcolor.Location = New System.Drawing.Point(60, 120)
        Me.pctVBBarcolor.Name = "pctVBBarcolor"
        Me.pctVBBarcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctVBBarcolor.TabIndex = 17
        Me.pctVBBarcolor.TabStop = False
        '
        'lblVBBordercolor
        '
        Me.lblVBBordercolor.AutoSize = True
        Me.lblVBBordercolor.BackColor = System.Drawing.Color.Transparent
        Me.lblVBBordercolor.Location = New System.Drawing.Point(90, 155)
        Me.lblVBBordercolor.Name = "lblVBBordercolor"
        Me.lblVBBordercolor.Size = New System.Drawing.Size(64, 13)
        Me.lblVBBordercolor.TabIndex = 6
        Me.lblVBBordercolor.Text = "Border color"
        '
        'lblVBBarcolor
        '
        Me.lblVBBarcolor.AutoSize = True
        Me.lblVBBarcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblVBBarcolor.Location = New System.Drawing.Point(90, 125)
        Me.lblVBBarcolor.Name = "lblVBBarcolor"
        Me.lblVBBarcolor.Size = New System.Drawing.Size(49, 13)
        Me.lblVBBarcolor.TabIndex = 4
        Me.lblVBBarcolor.Text = "Bar color"
        '
        'lblVBBackcolor
        '
        Me.lblVBBackcolor.AutoSize = True
        Me.lblVBBackcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblVBBackcolor.Location = New System.Drawing.Point(90, 95)
        Me.lblVBBackcolor.Name = "lblVBBackcolor"
        Me.lblVBBackcolor.Size = New System.Drawing.Size(55, 13)
        Me.lblVBBackcolor.TabIndex = 2
        Me.lblVBBackcolor.Text = "Backcolor"
        '
        'pctVBBordercolor
        '
        Me.pctVBBordercolor.BackColor = System.Drawing.Color.Black
        Me.pctVBBordercolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVBBordercolor.Location = New System.Drawing.Point(60, 150)
        Me.pctVBBordercolor.Name = "pctVBBordercolor"
        Me.pctVBBordercolor.Size = New System.Drawing.Size(28, 24)
        Me.pctVBBordercolor.TabIndex = 17
        Me.pctVBBordercolor.TabStop = False
        '
        'cmbBuiltin
        '
        Me.cmbBuiltin.FormattingEnabled = True
        Me.cmbBuiltin.Location = New System.Drawing.Point(3, 4)
        Me.cmbBuiltin.Name = "cmbBuiltin"
        Me.cmbBuiltin.Size = New System.Drawing.Size(296, 21)
        Me.cmbBuiltin.TabIndex = 0
        '
        'lblHBBarcolor
        '
        Me.lblHBBarcolor.AutoSize = True
        Me.lblHBBarcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblHBBarcolor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBBarcolor.Location = New System.Drawing.Point(62, 155)
        Me.lblHBBarcolor.Name = "lblHBBarcolor"
        Me.lblHBBarcolor.Size = New System.Drawing.Size(49, 13)
        Me.lblHBBarcolor.TabIndex = 2
        Me.lblHBBarcolor.Text = "Bar color"
        '
        'pctHBBarcolor
        '
        Me.pctHBBarcolor.BackColor = System.Drawing.Color.Lime
        Me.pctHBBarcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHBBarcolor.Location = New System.Drawing.Point(30, 150)
        Me.pctHBBarcolor.Name = "pctHBBarcolor"
        Me.pctHBBarcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctHBBarcolor.TabIndex = 17
        Me.pctHBBarcolor.TabStop = False
        '
        'lblHBBackcolor
        '
        Me.lblHBBackcolor.AutoSize = True
        Me.lblHBBackcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblHBBackcolor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBBackcolor.Location = New System.Drawing.Point(62, 125)
        Me.lblHBBackcolor.Name = "lblHBBackcolor"
        Me.lblHBBackcolor.Size = New System.Drawing.Size(55, 13)
        Me.lblHBBackcolor.TabIndex = 18
        Me.lblHBBackcolor.Text = "Backcolor"
        '
        'lblHBBordercolor
        '
        Me.lblHBBordercolor.AutoSize = True
        Me.lblHBBordercolor.BackColor = System.Drawing.Color.Transparent
        Me.lblHBBordercolor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBBordercolor.Location = New System.Drawing.Point(62, 185)
        Me.lblHBBordercolor.Name = "lblHBBordercolor"
        Me.lblHBBordercolor.Size = New System.Drawing.Size(64, 13)
        Me.lblHBBordercolor.TabIndex = 4
        Me.lblHBBordercolor.Text = "Border color"
        '
        'pctHBBordercolor
        '
        Me.pctHBBordercolor.BackColor = System.Drawing.Color.Black
        Me.pctHBBordercolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHBBordercolor.Location = New System.Drawing.Point(30, 180)
        Me.pctHBBordercolor.Name = "pctHBBordercolor"
        Me.pctHBBordercolor.Size = New System.Drawing.Size(28, 24)
        Me.pctHBBordercolor.TabIndex = 17
        Me.pctHBBordercolor.TabStop = False
        '
        'lblHSTextcolor
        '
        Me.lblHSTextcolor.AutoSize = True
        Me.lblHSTextcolor.Location = New System.Drawing.Point(60, 126)
        Me.lblHSTextcolor.Name = "lblHSTextcolor"
        Me.lblHSTextcolor.Size = New System.Drawing.Size(54, 13)
        Me.lblHSTextcolor.TabIndex = 3
        Me.lblHSTextcolor.Text = "Text color"
        '
        'pctHSTextcolor
        '
        Me.pctHSTextcolor.BackColor = System.Drawing.Color.Black
        Me.pctHSTextcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHSTextcolor.Location = New System.Drawing.Point(30, 121)
        Me.pctHSTextcolor.Name = "pctHSTextcolor"
        Me.pctHSTextcolor.Size = New System.Drawing.Size(28, 21)
        Me.pctHSTextcolor.TabIndex = 19
        Me.pctHSTextcolor.TabStop = False
        '
        'tabBuiltIn
        '
        Me.tabBuiltIn.Controls.Add(Me.tabVBar)
        Me.tabBuiltIn.Controls.Add(Me.tabHBar)
        Me.tabBuiltIn.Controls.Add(Me.tabHSlider)
        Me.tabBuiltIn.Controls.Add(Me.tabVSlider)
        Me.tabBuiltIn.Controls.Add(Me.tabLinearColorPicker)
        Me.tabBuiltIn.Controls.Add(Me.tabCircularColorPicker)
        Me.tabBuiltIn.Controls.Add(Me.tabFrame)
        Me.tabBuiltIn.Location = New System.Drawing.Point(4, 4)
        Me.tabBuiltIn.Name = "tabBuiltIn"
        Me.tabBuiltIn.SelectedIndex = 0
        Me.tabBuiltIn.Size = New System.Drawing.Size(297, 301)
        Me.tabBuiltIn.TabIndex = 3
        '
        'tabVBar
        '
        Me.tabVBar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabVBar.Controls.Add(Me.txtVBY)
        Me.tabVBar.Controls.Add(Me.txtVBX)
        Me.tabVBar.Controls.Add(Me.lblVBx)
        Me.tabVBar.Controls.Add(Me.lblVBSize)
        Me.tabVBar.Controls.Add(Me.trkVBGradientBarcolor)
        Me.tabVBar.Controls.Add(Me.lblVBGradientBarcolor)
        Me.tabVBar.Controls.Add(Me.pctVBGradientBarcolor)
        Me.tabVBar.Controls.Add(Me.trkVBBackcolor)
        Me.tabVBar.Controls.Add(Me.pnlVTrasparency)
        Me.tabVBar.Controls.Add(Me.trkVBBarcolor)
        Me.tabVBar.Controls.Add(Me.pctVBBackcolor)
        Me.tabVBar.Controls.Add(Me.trkVBBordercolor)
        Me.tabVBar.Controls.Add(Me.lblVBTrasparency)
        Me.tabVBar.Controls.Add(Me.lblVBBackcolor)
        Me.tabVBar.Controls.Add(Me.lblVBBarcolor)
        Me.tabVBar.Controls.Add(Me.pctVBBarcolor)
        Me.tabVBar.Controls.Add(Me.pctVBBordercolor)
        Me.tabVBar.Controls.Add(Me.lblVBBordercolor)
        Me.tabVBar.Location = New System.Drawing.Point(4, 22)
        Me.tabVBar.Name = "tabVBar"
        Me.tabVBar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVBar.Size = New System.Drawing.Size(289, 275)
        Me.tabVBar.TabIndex = 0
        '
        'txtVBY
        '
        Me.txtVBY.Location = New System.Drawing.Point(195, 224)
        Me.txtVBY.MaxLength = 4
        Me.txtVBY.Name = "txtVBY"
        Me.txtVBY.Size = New System.Drawing.Size(35, 20)
        Me.txtVBY.TabIndex = 13
        '
        'txtVBX
        '
        Me.txtVBX.Location = New System.Drawing.Point(149, 224)
        Me.txtVBX.MaxLength = 4
        Me.txtVBX.Name = "txtVBX"
        Me.txtVBX.Size = New System.Drawing.Size(35, 20)
        Me.txtVBX.TabIndex = 11
        '
        'lblVBx
        '
        Me.lblVBx.AutoSize = True
        Me.lblVBx.Location = New System.Drawing.Point(184, 228)
        Me.lblVBx.Name = "lblVBx"
        Me.lblVBx.Size = New System.Drawing.Size(12, 13)
        Me.lblVBx.TabIndex = 12
        Me.lblVBx.Text = "x"
        Me.lblVBx.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVBSize
        '
        Me.lblVBSize.Location = New System.Drawing.Point(78, 229)
        Me.lblVBSize.Name = "lblVBSize"
        Me.lblVBSize.Size = New System.Drawing.Size(70, 13)
        Me.lblVBSize.TabIndex = 10
        Me.lblVBSize.Text = "Size:"
        Me.lblVBSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkVBGradientBarcolor
        '
        Me.trkVBGradientBarcolor.AutoSize = False
        Me.trkVBGradientBarcolor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.trkVBGradientBarcolor.LargeChange = 1
        Me.trkVBGradientBarcolor.Location = New System.Drawing.Point(182, 180)
        Me.trkVBGradientBarcolor.Name = "trkVBGradientBarcolor"
        Me.trkVBGradientBarcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkVBGradientBarcolor.TabIndex = 9
        Me.trkVBGradientBarcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVBGradientBarcolor.Value = 10
        '
        'lblVBGradientBarcolor
        '
        Me.lblVBGradientBarcolor.AutoSize = True
        Me.lblVBGradientBarcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblVBGradientBarcolor.Location = New System.Drawing.Point(90, 185)
        Me.lblVBGradientBarcolor.Name = "lblVBGradientBarcolor"
        Me.lblVBGradientBarcolor.Size = New System.Drawing.Size(92, 13)
        Me.lblVBGradientBarcolor.TabIndex = 8
        Me.lblVBGradientBarcolor.Text = "Gradient Bar color"
        '
        'pctVBGradientBarcolor
        '
        Me.pctVBGradientBarcolor.BackColor = System.Drawing.Color.Black
        Me.pctVBGradientBarcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVBGradientBarcolor.Location = New System.Drawing.Point(60, 180)
        Me.pctVBGradientBarcolor.Name = "pctVBGradientBarcolor"
        Me.pctVBGradientBarcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctVBGradientBarcolor.TabIndex = 27
        Me.pctVBGradientBarcolor.TabStop = False
        '
        'trkVBBackcolor
        '
        Me.trkVBBackcolor.AutoSize = False
        Me.trkVBBackcolor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.trkVBBackcolor.LargeChange = 1
        Me.trkVBBackcolor.Location = New System.Drawing.Point(183, 90)
        Me.trkVBBackcolor.Name = "trkVBBackcolor"
        Me.trkVBBackcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkVBBackcolor.TabIndex = 3
        Me.trkVBBackcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVBBackcolor.Value = 10
        '
        'pnlVTrasparency
        '
        Me.pnlVTrasparency.BackgroundImage = CType(resources.GetObject("pnlVTrasparency.BackgroundImage"), System.Drawing.Image)
        Me.pnlVTrasparency.Controls.Add(Me.ucVBar)
        Me.pnlVTrasparency.Location = New System.Drawing.Point(6, 23)
        Me.pnlVTrasparency.Name = "pnlVTrasparency"
        Me.pnlVTrasparency.Size = New System.Drawing.Size(50, 240)
        Me.pnlVTrasparency.TabIndex = 0
        '
        'ucVBar
        '
        Me.ucVBar.BackColor = System.Drawing.Color.Transparent
        Me.ucVBar.BarColor = System.Drawing.Color.Lime
        Me.ucVBar.BorderColor = System.Drawing.SystemColors.ControlText
        Me.ucVBar.Color = System.Drawing.Color.DarkGreen
        Me.ucVBar.Enabled = False
        Me.ucVBar.GradientBarColor = System.Drawing.Color.Black
        Me.ucVBar.Location = New System.Drawing.Point(10, 20)
        Me.ucVBar.Name = "ucVBar"
        Me.ucVBar.Size = New System.Drawing.Size(30, 200)
        Me.ucVBar.TabIndex = 0
        '
        'trkVBBarcolor
        '
        Me.trkVBBarcolor.AutoSize = False
        Me.trkVBBarcolor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.trkVBBarcolor.LargeChange = 1
        Me.trkVBBarcolor.Location = New System.Drawing.Point(183, 120)
        Me.trkVBBarcolor.Name = "trkVBBarcolor"
        Me.trkVBBarcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkVBBarcolor.TabIndex = 5
        Me.trkVBBarcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVBBarcolor.Value = 10
        '
        'trkVBBordercolor
        '
        Me.trkVBBordercolor.AutoSize = False
        Me.trkVBBordercolor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.trkVBBordercolor.LargeChange = 1
        Me.trkVBBordercolor.Location = New System.Drawing.Point(183, 150)
        Me.trkVBBordercolor.Name = "trkVBBordercolor"
        Me.trkVBBordercolor.Size = New System.Drawing.Size(100, 24)
        Me.trkVBBordercolor.TabIndex = 7
        Me.trkVBBordercolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVBBordercolor.Value = 10
        '
        'lblVBTrasparency
        '
        Me.lblVBTrasparency.BackColor = System.Drawing.Color.Transparent
        Me.lblVBTrasparency.Location = New System.Drawing.Point(182, 68)
        Me.lblVBTrasparency.Name = "lblVBTrasparency"
        Me.lblVBTrasparency.Size = New System.Drawing.Size(100, 13)
        Me.lblVBTrasparency.TabIndex = 1
        Me.lblVBTrasparency.Text = "Trasparency"
        Me.lblVBTrasparency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabHBar
        '
        Me.tabHBar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabHBar.Controls.Add(Me.txtHBY)
        Me.tabHBar.Controls.Add(Me.txtHBX)
        Me.tabHBar.Controls.Add(Me.lblHBx)
        Me.tabHBar.Controls.Add(Me.lblHBSize)
        Me.tabHBar.Controls.Add(Me.trkHBGradientBarcolor)
        Me.tabHBar.Controls.Add(Me.pctHBGradientBarcolor)
        Me.tabHBar.Controls.Add(Me.lblHBGradientBarcolor)
        Me.tabHBar.Controls.Add(Me.lblHBTrasparency)
        Me.tabHBar.Controls.Add(Me.trkHBBackcolor)
        Me.tabHBar.Controls.Add(Me.pnlHBar)
        Me.tabHBar.Controls.Add(Me.trkHBBarcolor)
        Me.tabHBar.Controls.Add(Me.pctHBBackcolor)
        Me.tabHBar.Controls.Add(Me.trkHBBordercolor)
        Me.tabHBar.Controls.Add(Me.lblHBBarcolor)
        Me.tabHBar.Controls.Add(Me.pctHBBarcolor)
        Me.tabHBar.Controls.Add(Me.pctHBBordercolor)
        Me.tabHBar.Controls.Add(Me.lblHBBordercolor)
        Me.tabHBar.Controls.Add(Me.lblHBBackcolor)
        Me.tabHBar.Location = New System.Drawing.Point(4, 22)
        Me.tabHBar.Name = "tabHBar"
        Me.tabHBar.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHBar.Size = New System.Drawing.Size(289, 275)
        Me.tabHBar.TabIndex = 1
        '
        'txtHBY
        '
        Me.txtHBY.Location = New System.Drawing.Point(169, 243)
        Me.txtHBY.MaxLength = 4
        Me.txtHBY.Name = "txtHBY"
        Me.txtHBY.Size = New System.Drawing.Size(35, 20)
        Me.txtHBY.TabIndex = 11
        '
        'txtHBX
        '
        Me.txtHBX.Location = New System.Drawing.Point(123, 243)
        Me.txtHBX.MaxLength = 4
        Me.txtHBX.Name = "txtHBX"
        Me.txtHBX.Size = New System.Drawing.Size(35, 20)
        Me.txtHBX.TabIndex = 9
        '
        'lblHBx
        '
        Me.lblHBx.AutoSize = True
        Me.lblHBx.Location = New System.Drawing.Point(158, 247)
        Me.lblHBx.Name = "lblHBx"
        Me.lblHBx.Size = New System.Drawing.Size(12, 13)
        Me.lblHBx.TabIndex = 10
        Me.lblHBx.Text = "x"
        Me.lblHBx.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHBSize
        '
        Me.lblHBSize.Location = New System.Drawing.Point(52, 248)
        Me.lblHBSize.Name = "lblHBSize"
        Me.lblHBSize.Size = New System.Drawing.Size(70, 13)
        Me.lblHBSize.TabIndex = 8
        Me.lblHBSize.Text = "Size:"
        Me.lblHBSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkHBGradientBarcolor
        '
        Me.trkHBGradientBarcolor.AutoSize = False
        Me.trkHBGradientBarcolor.LargeChange = 1
        Me.trkHBGradientBarcolor.Location = New System.Drawing.Point(164, 210)
        Me.trkHBGradientBarcolor.Name = "trkHBGradientBarcolor"
        Me.trkHBGradientBarcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkHBGradientBarcolor.TabIndex = 7
        Me.trkHBGradientBarcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkHBGradientBarcolor.Value = 10
        '
        'pctHBGradientBarcolor
        '
        Me.pctHBGradientBarcolor.BackColor = System.Drawing.Color.Black
        Me.pctHBGradientBarcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHBGradientBarcolor.Location = New System.Drawing.Point(30, 210)
        Me.pctHBGradientBarcolor.Name = "pctHBGradientBarcolor"
        Me.pctHBGradientBarcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctHBGradientBarcolor.TabIndex = 27
        Me.pctHBGradientBarcolor.TabStop = False
        '
        'lblHBGradientBarcolor
        '
        Me.lblHBGradientBarcolor.AutoSize = True
        Me.lblHBGradientBarcolor.BackColor = System.Drawing.Color.Transparent
        Me.lblHBGradientBarcolor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBGradientBarcolor.Location = New System.Drawing.Point(62, 215)
        Me.lblHBGradientBarcolor.Name = "lblHBGradientBarcolor"
        Me.lblHBGradientBarcolor.Size = New System.Drawing.Size(92, 13)
        Me.lblHBGradientBarcolor.TabIndex = 6
        Me.lblHBGradientBarcolor.Text = "Gradient Bar color"
        '
        'lblHBTrasparency
        '
        Me.lblHBTrasparency.BackColor = System.Drawing.Color.Transparent
        Me.lblHBTrasparency.Location = New System.Drawing.Point(164, 99)
        Me.lblHBTrasparency.Name = "lblHBTrasparency"
        Me.lblHBTrasparency.Size = New System.Drawing.Size(100, 13)
        Me.lblHBTrasparency.TabIndex = 0
        Me.lblHBTrasparency.Text = "Trasparency"
        Me.lblHBTrasparency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trkHBBackcolor
        '
        Me.trkHBBackcolor.AutoSize = False
        Me.trkHBBackcolor.LargeChange = 1
        Me.trkHBBackcolor.Location = New System.Drawing.Point(165, 120)
        Me.trkHBBackcolor.Name = "trkHBBackcolor"
        Me.trkHBBackcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkHBBackcolor.TabIndex = 1
        Me.trkHBBackcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkHBBackcolor.Value = 10
        '
        'pnlHBar
        '
        Me.pnlHBar.BackgroundImage = CType(resources.GetObject("pnlHBar.BackgroundImage"), System.Drawing.Image)
        Me.pnlHBar.Controls.Add(Me.ucHBar)
        Me.pnlHBar.Location = New System.Drawing.Point(25, 29)
        Me.pnlHBar.Name = "pnlHBar"
        Me.pnlHBar.Size = New System.Drawing.Size(240, 50)
        Me.pnlHBar.TabIndex = 22
        '
        'ucHBar
        '
        Me.ucHBar.BackColor = System.Drawing.Color.Transparent
        Me.ucHBar.BarColor = System.Drawing.Color.Lime
        Me.ucHBar.BorderColor = System.Drawing.SystemColors.ControlText
        Me.ucHBar.Color = System.Drawing.Color.DarkGreen
        Me.ucHBar.Enabled = False
        Me.ucHBar.GradientBarColor = System.Drawing.Color.Black
        Me.ucHBar.Location = New System.Drawing.Point(22, 10)
        Me.ucHBar.Name = "ucHBar"
        Me.ucHBar.Size = New System.Drawing.Size(200, 30)
        Me.ucHBar.TabIndex = 0
        '
        'trkHBBarcolor
        '
        Me.trkHBBarcolor.AutoSize = False
        Me.trkHBBarcolor.LargeChange = 1
        Me.trkHBBarcolor.Location = New System.Drawing.Point(165, 150)
        Me.trkHBBarcolor.Name = "trkHBBarcolor"
        Me.trkHBBarcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkHBBarcolor.TabIndex = 3
        Me.trkHBBarcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkHBBarcolor.Value = 10
        '
        'pctHBBackcolor
        '
        Me.pctHBBackcolor.BackColor = System.Drawing.Color.DarkGreen
        Me.pctHBBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHBBackcolor.Location = New System.Drawing.Point(30, 120)
        Me.pctHBBackcolor.Name = "pctHBBackcolor"
        Me.pctHBBackcolor.Size = New System.Drawing.Size(28, 24)
        Me.pctHBBackcolor.TabIndex = 17
        Me.pctHBBackcolor.TabStop = False
        '
        'trkHBBordercolor
        '
        Me.trkHBBordercolor.AutoSize = False
        Me.trkHBBordercolor.LargeChange = 1
        Me.trkHBBordercolor.Location = New System.Drawing.Point(165, 180)
        Me.trkHBBordercolor.Name = "trkHBBordercolor"
        Me.trkHBBordercolor.Size = New System.Drawing.Size(100, 24)
        Me.trkHBBordercolor.TabIndex = 5
        Me.trkHBBordercolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkHBBordercolor.Value = 10
        '
        'tabHSlider
        '
        Me.tabHSlider.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabHSlider.Controls.Add(Me.btnHSFeedback)
        Me.tabHSlider.Controls.Add(Me.chkHSFeedback)
        Me.tabHSlider.Controls.Add(Me.chkHSRealTime)
        Me.tabHSlider.Controls.Add(Me.lblHSTrasparency)
        Me.tabHSlider.Controls.Add(Me.trkHSliderBackcolor)
        Me.tabHSlider.Controls.Add(Me.pnlHSlider)
        Me.tabHSlider.Controls.Add(Me.pctHSBackcolor)
        Me.tabHSlider.Controls.Add(Me.optHSSize48)
        Me.tabHSlider.Controls.Add(Me.optHSSize64)
        Me.tabHSlider.Controls.Add(Me.pctHSTextcolor)
        Me.tabHSlider.Controls.Add(Me.lblHSTextcolor)
        Me.tabHSlider.Controls.Add(Me.optHSSize32)
        Me.tabHSlider.Controls.Add(Me.lblHSBackcolor)
        Me.tabHSlider.Controls.Add(Me.optHSSize16)
        Me.tabHSlider.Location = New System.Drawing.Point(4, 22)
        Me.tabHSlider.Name = "tabHSlider"
        Me.tabHSlider.Size = New System.Drawing.Size(289, 275)
        Me.tabHSlider.TabIndex = 2
        '
        'btnHSFeedback
        '
        Me.btnHSFeedback.Location = New System.Drawing.Point(161, 243)
        Me.btnHSFeedback.Name = "btnHSFeedback"
        Me.btnHSFeedback.Size = New System.Drawing.Size(27, 20)
        Me.btnHSFeedback.TabIndex = 10
        Me.btnHSFeedback.UseVisualStyleBackColor = True
        '
        'chkHSFeedback
        '
        Me.chkHSFeedback.AutoSize = True
        Me.chkHSFeedback.Location = New System.Drawing.Point(30, 245)
        Me.chkHSFeedback.Name = "chkHSFeedback"
        Me.chkHSFeedback.Size = New System.Drawing.Size(100, 17)
        Me.chkHSFeedback.TabIndex = 9
        Me.chkHSFeedback.Text = "Feedback from:"
        Me.chkHSFeedback.UseVisualStyleBackColor = True
        '
        'chkHSRealTime
        '
        Me.chkHSRealTime.AutoSize = True
        Me.chkHSRealTime.Location = New System.Drawing.Point(30, 227)
        Me.chkHSRealTime.Name = "chkHSRealTime"
        Me.chkHSRealTime.Size = New System.Drawing.Size(125, 17)
        Me.chkHSRealTime.TabIndex = 8
        Me.chkHSRealTime.Text = "Real Time Feedback"
        Me.chkHSRealTime.UseVisualStyleBackColor = True
        '
        'lblHSTrasparency
        '
        Me.lblHSTrasparency.BackColor = System.Drawing.Color.Transparent
        Me.lblHSTrasparency.Location = New System.Drawing.Point(174, 71)
        Me.lblHSTrasparency.Name = "lblHSTrasparency"
        Me.lblHSTrasparency.Size = New System.Drawing.Size(100, 13)
        Me.lblHSTrasparency.TabIndex = 0
        Me.lblHSTrasparency.Text = "Trasparency"
        Me.lblHSTrasparency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trkHSliderBackcolor
        '
        Me.trkHSliderBackcolor.AutoSize = False
        Me.trkHSliderBackcolor.LargeChange = 1
        Me.trkHSliderBackcolor.Location = New System.Drawing.Point(175, 91)
        Me.trkHSliderBackcolor.Name = "trkHSliderBackcolor"
        Me.trkHSliderBackcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkHSliderBackcolor.TabIndex = 2
        Me.trkHSliderBackcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkHSliderBackcolor.Value = 10
        '
        'pnlHSlider
        '
        Me.pnlHSlider.BackgroundImage = CType(resources.GetObject("pnlHSlider.BackgroundImage"), System.Drawing.Image)
        Me.pnlHSlider.Controls.Add(Me.ucHSlider)
        Me.pnlHSlider.Location = New System.Drawing.Point(4, 11)
        Me.pnlHSlider.Name = "pnlHSlider"
        Me.pnlHSlider.Size = New System.Drawing.Size(280, 57)
        Me.pnlHSlider.TabIndex = 11
        '
        'ucHSlider
        '
        Me.ucHSlider.BackColor = System.Drawing.Color.Transparent
        Me.ucHSlider.Location = New System.Drawing.Point(6, 11)
        Me.ucHSlider.Name = "ucHSlider"
        Me.ucHSlider.Size = New System.Drawing.Size(272, 32)
        Me.ucHSlider.SlideColor = System.Drawing.Color.Transparent
        Me.ucHSlider.TabIndex = 0
        Me.ucHSlider.TextColor = System.Drawing.SystemColors.ControlText
        '
        'pctHSBackcolor
        '
        Me.pctHSBackcolor.BackColor = System.Drawing.Color.White
        Me.pctHSBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHSBackcolor.Location = New System.Drawing.Point(30, 91)
        Me.pctHSBackcolor.Name = "pctHSBackcolor"
        Me.pctHSBackcolor.Size = New System.Drawing.Size(28, 21)
        Me.pctHSBackcolor.TabIndex = 21
        Me.pctHSBackcolor.TabStop = False
        '
        'optHSSize48
        '
        Me.optHSSize48.AutoSize = True
        Me.optHSSize48.Location = New System.Drawing.Point(140, 177)
        Me.optHSSize48.Name = "optHSSize48"
        Me.optHSSize48.Size = New System.Drawing.Size(60, 17)
        Me.optHSSize48.TabIndex = 6
        Me.optHSSize48.Text = "Size 48"
        Me.optHSSize48.UseVisualStyleBackColor = True
        '
        'optHSSize64
        '
        Me.optHSSize64.AutoSize = True
        Me.optHSSize64.Location = New System.Drawing.Point(140, 194)
        Me.optHSSize64.Name = "optHSSize64"
        Me.optHSSize64.Size = New System.Drawing.Size(60, 17)
        Me.optHSSize64.TabIndex = 7
        Me.optHSSize64.Text = "Size 64"
        Me.optHSSize64.UseVisualStyleBackColor = True
        '
        'optHSSize32
        '
        Me.optHSSize32.AutoSize = True
        Me.optHSSize32.Checked = True
        Me.optHSSize32.Location = New System.Drawing.Point(140, 160)
        Me.optHSSize32.Name = "optHSSize32"
        Me.optHSSize32.Size = New System.Drawing.Size(60, 17)
        Me.optHSSize32.TabIndex = 5
        Me.optHSSize32.TabStop = True
        Me.optHSSize32.Text = "Size 32"
        Me.optHSSize32.UseVisualStyleBackColor = True
        '
        'lblHSBackcolor
        '
        Me.lblHSBackcolor.AutoSize = True
        Me.lblHSBackcolor.Location = New System.Drawing.Point(60, 96)
        Me.lblHSBackcolor.Name = "lblHSBackcolor"
        Me.lblHSBackcolor.Size = New System.Drawing.Size(55, 13)
        Me.lblHSBackcolor.TabIndex = 1
        Me.lblHSBackcolor.Text = "Backcolor"
        '
        'optHSSize16
        '
        Me.optHSSize16.AutoSize = True
        Me.optHSSize16.Location = New System.Drawing.Point(140, 143)
        Me.optHSSize16.Name = "optHSSize16"
        Me.optHSSize16.Size = New System.Drawing.Size(60, 17)
        Me.optHSSize16.TabIndex = 4
        Me.optHSSize16.Text = "Size 16"
        Me.optHSSize16.UseVisualStyleBackColor = True
        '
        'tabVSlider
        '
        Me.tabVSlider.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabVSlider.Controls.Add(Me.btnVSFeedback)
        Me.tabVSlider.Controls.Add(Me.chkVSFeedback)
        Me.tabVSlider.Controls.Add(Me.chkVSRealTime)
        Me.tabVSlider.Controls.Add(Me.lblVSTrasparency)
        Me.tabVSlider.Controls.Add(Me.pnlVSlider)
        Me.tabVSlider.Controls.Add(Me.trkVSBackcolor)
        Me.tabVSlider.Controls.Add(Me.lblVSBackcolor)
        Me.tabVSlider.Controls.Add(Me.lblVSTextcolor)
        Me.tabVSlider.Controls.Add(Me.optVSSize48)
        Me.tabVSlider.Controls.Add(Me.optVSSize64)
        Me.tabVSlider.Controls.Add(Me.optVSSize32)
        Me.tabVSlider.Controls.Add(Me.optVSSize16)
        Me.tabVSlider.Controls.Add(Me.pctVSBackcolor)
        Me.tabVSlider.Controls.Add(Me.pctVSTextcolor)
        Me.tabVSlider.Location = New System.Drawing.Point(4, 22)
        Me.tabVSlider.Name = "tabVSlider"
        Me.tabVSlider.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVSlider.Size = New System.Drawing.Size(289, 275)
        Me.tabVSlider.TabIndex = 5
        '
        'btnVSFeedback
        '
        Me.btnVSFeedback.Location = New System.Drawing.Point(191, 243)
        Me.btnVSFeedback.Name = "btnVSFeedback"
        Me.btnVSFeedback.Size = New System.Drawing.Size(27, 20)
        Me.btnVSFeedback.TabIndex = 10
        Me.btnVSFeedback.UseVisualStyleBackColor = True
        '
        'chkVSFeedback
        '
        Me.chkVSFeedback.AutoSize = True
        Me.chkVSFeedback.Location = New System.Drawing.Point(60, 245)
        Me.chkVSFeedback.Name = "chkVSFeedback"
        Me.chkVSFeedback.Size = New System.Drawing.Size(100, 17)
        Me.chkVSFeedback.TabIndex = 9
        Me.chkVSFeedback.Text = "Feedback from:"
        Me.chkVSFeedback.UseVisualStyleBackColor = True
        '
        'chkVSRealTime
        '
        Me.chkVSRealTime.AutoSize = True
        Me.chkVSRealTime.Location = New System.Drawing.Point(60, 227)
        Me.chkVSRealTime.Name = "chkVSRealTime"
        Me.chkVSRealTime.Size = New System.Drawing.Size(125, 17)
        Me.chkVSRealTime.TabIndex = 8
        Me.chkVSRealTime.Text = "Real Time Feedback"
        Me.chkVSRealTime.UseVisualStyleBackColor = True
        '
        'lblVSTrasparency
        '
        Me.lblVSTrasparency.BackColor = System.Drawing.Color.Transparent
        Me.lblVSTrasparency.Location = New System.Drawing.Point(183, 41)
        Me.lblVSTrasparency.Name = "lblVSTrasparency"
        Me.lblVSTrasparency.Size = New System.Drawing.Size(100, 13)
        Me.lblVSTrasparency.TabIndex = 0
        Me.lblVSTrasparency.Text = "Trasparency"
        Me.lblVSTrasparency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlVSlider
        '
        Me.pnlVSlider.BackgroundImage = CType(resources.GetObject("pnlVSlider.BackgroundImage"), System.Drawing.Image)
        Me.pnlVSlider.Controls.Add(Me.ucVSlider)
        Me.pnlVSlider.Location = New System.Drawing.Point(6, 7)
        Me.pnlVSlider.Name = "pnlVSlider"
        Me.pnlVSlider.Size = New System.Drawing.Size(50, 266)
        Me.pnlVSlider.TabIndex = 11
        '
        'ucVSlider
        '
        Me.ucVSlider.BackColor = System.Drawing.Color.Transparent
        Me.ucVSlider.Location = New System.Drawing.Point(9, 2)
        Me.ucVSlider.Name = "ucVSlider"
        Me.ucVSlider.Size = New System.Drawing.Size(32, 273)
        Me.ucVSlider.SlideColor = System.Drawing.Color.Transparent
        Me.ucVSlider.TabIndex = 0
        Me.ucVSlider.TextColor = System.Drawing.Color.Black
        '
        'trkVSBackcolor
        '
        Me.trkVSBackcolor.AutoSize = False
        Me.trkVSBackcolor.LargeChange = 1
        Me.trkVSBackcolor.Location = New System.Drawing.Point(183, 61)
        Me.trkVSBackcolor.Name = "trkVSBackcolor"
        Me.trkVSBackcolor.Size = New System.Drawing.Size(100, 24)
        Me.trkVSBackcolor.TabIndex = 2
        Me.trkVSBackcolor.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVSBackcolor.Value = 10
        '
        'lblVSBackcolor
        '
        Me.lblVSBackcolor.AutoSize = True
        Me.lblVSBackcolor.Location = New System.Drawing.Point(88, 66)
        Me.lblVSBackcolor.Name = "lblVSBackcolor"
        Me.lblVSBackcolor.Size = New System.Drawing.Size(55, 13)
        Me.lblVSBackcolor.TabIndex = 1
        Me.lblVSBackcolor.Text = "Backcolor"
        '
        'lblVSTextcolor
        '
        Me.lblVSTextcolor.AutoSize = True
        Me.lblVSTextcolor.Location = New System.Drawing.Point(88, 96)
        Me.lblVSTextcolor.Name = "lblVSTextcolor"
        Me.lblVSTextcolor.Size = New System.Drawing.Size(54, 13)
        Me.lblVSTextcolor.TabIndex = 3
        Me.lblVSTextcolor.Text = "Text color"
        '
        'optVSSize48
        '
        Me.optVSSize48.AutoSize = True
        Me.optVSSize48.Location = New System.Drawing.Point(131, 165)
        Me.optVSSize48.Name = "optVSSize48"
        Me.optVSSize48.Size = New System.Drawing.Size(60, 17)
        Me.optVSSize48.TabIndex = 6
        Me.optVSSize48.Text = "Size 48"
        Me.optVSSize48.UseVisualStyleBackColor = True
        '
        'optVSSize64
        '
        Me.optVSSize64.AutoSize = True
        Me.optVSSize64.Location = New System.Drawing.Point(131, 182)
        Me.optVSSize64.Name = "optVSSize64"
        Me.optVSSize64.Size = New System.Drawing.Size(60, 17)
        Me.optVSSize64.TabIndex = 7
        Me.optVSSize64.Text = "Size 64"
        Me.optVSSize64.UseVisualStyleBackColor = True
        '
        'optVSSize32
        '
        Me.optVSSize32.AutoSize = True
        Me.optVSSize32.Checked = True
        Me.optVSSize32.Location = New System.Drawing.Point(131, 148)
        Me.optVSSize32.Name = "optVSSize32"
        Me.optVSSize32.Size = New System.Drawing.Size(60, 17)
        Me.optVSSize32.TabIndex = 5
        Me.optVSSize32.TabStop = True
        Me.optVSSize32.Text = "Size 32"
        Me.optVSSize32.UseVisualStyleBackColor = True
        '
        'optVSSize16
        '
        Me.optVSSize16.AutoSize = True
        Me.optVSSize16.Location = New System.Drawing.Point(131, 131)
        Me.optVSSize16.Name = "optVSSize16"
        Me.optVSSize16.Size = New System.Drawing.Size(60, 17)
        Me.optVSSize16.TabIndex = 4
        Me.optVSSize16.Text = "Size 16"
        Me.optVSSize16.UseVisualStyleBackColor = True
        '
        'pctVSBackcolor
        '
        Me.pctVSBackcolor.BackColor = System.Drawing.Color.White
        Me.pctVSBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVSBackcolor.Location = New System.Drawing.Point(60, 61)
        Me.pctVSBackcolor.Name = "pctVSBackcolor"
        Me.pctVSBackcolor.Size = New System.Drawing.Size(28, 21)
        Me.pctVSBackcolor.TabIndex = 26
        Me.pctVSBackcolor.TabStop = False
        '
        'pctVSTextcolor
        '
        Me.pctVSTextcolor.BackColor = System.Drawing.Color.Black
        Me.pctVSTextcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctVSTextcolor.Location = New System.Drawing.Point(60, 91)
        Me.pctVSTextcolor.Name = "pctVSTextcolor"
        Me.pctVSTextcolor.Size = New System.Drawing.Size(28, 21)
        Me.pctVSTextcolor.TabIndex = 25
        Me.pctVSTextcolor.TabStop = False
        '
        'tabLinearColorPicker
        '
        Me.tabLinearColorPicker.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabLinearColorPicker.Controls.Add(Me.optLCPDoubleSize)
        Me.tabLinearColorPicker.Controls.Add(Me.optLCPNormalSize)
        Me.tabLinearColorPicker.Controls.Add(Me.ucLinearPicker)
        Me.tabLinearColorPicker.Location = New System.Drawing.Point(4, 22)
        Me.tabLinearColorPicker.Name = "tabLinearColorPicker"
        Me.tabLinearColorPicker.Size = New System.Drawing.Size(289, 275)
        Me.tabLinearColorPicker.TabIndex = 3
        '
        'optLCPDoubleSize
        '
        Me.optLCPDoubleSize.AutoSize = True
        Me.optLCPDoubleSize.Location = New System.Drawing.Point(165, 252)
        Me.optLCPDoubleSize.Name = "optLCPDoubleSize"
        Me.optLCPDoubleSize.Size = New System.Drawing.Size(82, 17)
        Me.optLCPDoubleSize.TabIndex = 26
        Me.optLCPDoubleSize.Text = "Double Size"
        Me.optLCPDoubleSize.UseVisualStyleBackColor = True
        '
        'optLCPNormalSize
        '
        Me.optLCPNormalSize.AutoSize = True
        Me.optLCPNormalSize.Checked = True
        Me.optLCPNormalSize.Location = New System.Drawing.Point(38, 252)
        Me.optLCPNormalSize.Name = "optLCPNormalSize"
        Me.optLCPNormalSize.Size = New System.Drawing.Size(81, 17)
        Me.optLCPNormalSize.TabIndex = 25
        Me.optLCPNormalSize.TabStop = True
        Me.optLCPNormalSize.Text = "Normal Size"
        Me.optLCPNormalSize.UseVisualStyleBackColor = True
        '
        'ucLinearPicker
        '
        Me.ucLinearPicker.Cursor = System.Windows.Forms.Cursors.Cross
        Me.ucLinearPicker.Location = New System.Drawing.Point(23, 6)
        Me.ucLinearPicker.Name = "ucLinearPicker"
        Me.ucLinearPicker.Picking = False
        Me.ucLinearPicker.Size = New System.Drawing.Size(243, 242)
        Me.ucLinearPicker.TabIndex = 0
        '
        'tabCircularColorPicker
        '
        Me.tabCircularColorPicker.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabCircularColorPicker.Controls.Add(Me.optCCPDoubleSize)
        Me.tabCircularColorPicker.Controls.Add(Me.optCCPNormalSize)
        Me.tabCircularColorPicker.Controls.Add(Me.ucCircularPicker)
        Me.tabCircularColorPicker.Location = New System.Drawing.Point(4, 22)
        Me.tabCircularColorPicker.Name = "tabCircularColorPicker"
        Me.tabCircularColorPicker.Size = New System.Drawing.Size(289, 275)
        Me.tabCircularColorPicker.TabIndex = 4
        '
        'optCCPDoubleSize
        '
        Me.optCCPDoubleSize.AutoSize = True
        Me.optCCPDoubleSize.Location = New System.Drawing.Point(158, 252)
        Me.optCCPDoubleSize.Name = "optCCPDoubleSize"
        Me.optCCPDoubleSize.Size = New System.Drawing.Size(82, 17)
        Me.optCCPDoubleSize.TabIndex = 28
        Me.optCCPDoubleSize.Text = "Double Size"
        Me.optCCPDoubleSize.UseVisualStyleBackColor = True
        '
        'optCCPNormalSize
        '
        Me.optCCPNormalSize.AutoSize = True
        Me.optCCPNormalSize.Checked = True
        Me.optCCPNormalSize.Location = New System.Drawing.Point(24, 252)
        Me.optCCPNormalSize.Name = "optCCPNormalSize"
        Me.optCCPNormalSize.Size = New System.Drawing.Size(81, 17)
        Me.optCCPNormalSize.TabIndex = 27
        Me.optCCPNormalSize.TabStop = True
        Me.optCCPNormalSize.Text = "Normal Size"
        Me.optCCPNormalSize.UseVisualStyleBackColor = True
        '
        'ucCircularPicker
        '
        Me.ucCircularPicker.BackColor = System.Drawing.Color.Transparent
        Me.ucCircularPicker.Location = New System.Drawing.Point(24, 7)
        Me.ucCircularPicker.Name = "ucCircularPicker"
        Me.ucCircularPicker.Picking = False
        Me.ucCircularPicker.Size = New System.Drawing.Size(240, 240)
        Me.ucCircularPicker.TabIndex = 0
        '
        'tabFrame
        '
        Me.tabFrame.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tabFrame.Controls.Add(Me.chkFrameScroll)
        Me.tabFrame.Controls.Add(Me.chkFrameBorder)
        Me.tabFrame.Controls.Add(Me.txtFrameY)
        Me.tabFrame.Controls.Add(Me.txtFrameX)
        Me.tabFrame.Controls.Add(Me.pctFrameColor)
        Me.tabFrame.Controls.Add(Me.lblFramex)
        Me.tabFrame.Controls.Add(Me.lblFrameSize)
        Me.tabFrame.Controls.Add(Me.lblFrame)
        Me.tabFrame.Controls.Add(Me.ucFrame)
        Me.tabFrame.Location = New System.Drawing.Point(4, 22)
        Me.tabFrame.Name = "tabFrame"
        Me.tabFrame.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFrame.Size = New System.Drawing.Size(289, 275)
        Me.tabFrame.TabIndex = 6
        Me.tabFrame.Text = "TabPage1"
        '
        'chkFrameScroll
        '
        Me.chkFrameScroll.AutoSize = True
        Me.chkFrameScroll.Location = New System.Drawing.Point(176, 248)
        Me.chkFrameScroll.Name = "chkFrameScroll"
        Me.chkFrameScroll.Size = New System.Drawing.Size(90, 17)
        Me.chkFrameScroll.TabIndex = 6
        Me.chkFrameScroll.Text = "Disable Scroll"
        Me.chkFrameScroll.UseVisualStyleBackColor = True
        '
        'chkFrameBorder
        '
        Me.chkFrameBorder.AutoSize = True
        Me.chkFrameBorder.Location = New System.Drawing.Point(10, 248)
        Me.chkFrameBorder.Name = "chkFrameBorder"
        Me.chkFrameBorder.Size = New System.Drawing.Size(82, 17)
        Me.chkFrameBorder.TabIndex = 5
        Me.chkFrameBorder.Text = "Hide Border"
        Me.chkFrameBorder.UseVisualStyleBackColor = True
        '
        'txtFrameY
        '
        Me.txtFrameY.Location = New System.Drawing.Point(247, 215)
        Me.txtFrameY.MaxLength = 4
        Me.txtFrameY.Name = "txtFrameY"
        Me.txtFrameY.Size = New System.Drawing.Size(35, 20)
        Me.txtFrameY.TabIndex = 4
        '
        'txtFrameX
        '
        Me.txtFrameX.Location = New System.Drawing.Point(201, 215)
        Me.txtFrameX.MaxLength = 4
        Me.txtFrameX.Name = "txtFrameX"
        Me.txtFrameX.Size = New System.Drawing.Size(35, 20)
        Me.txtFrameX.TabIndex = 3
        '
        'pctFrameColor
        '
        Me.pctFrameColor.BackColor = System.Drawing.Color.Black
        Me.pctFrameColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctFrameColor.Location = New System.Drawing.Point(8, 215)
        Me.pctFrameColor.Name = "pctFrameColor"
        Me.pctFrameColor.Size = New System.Drawing.Size(28, 21)
        Me.pctFrameColor.TabIndex = 19
        Me.pctFrameColor.TabStop = False
        '
        'lblFramex
        '
        Me.lblFramex.AutoSize = True
        Me.lblFramex.Location = New System.Drawing.Point(236, 219)
        Me.lblFramex.Name = "lblFramex"
        Me.lblFramex.Size = New System.Drawing.Size(12, 13)
        Me.lblFramex.TabIndex = 20
        Me.lblFramex.Text = "x"
        Me.lblFramex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFrameSize
        '
        Me.lblFrameSize.Location = New System.Drawing.Point(130, 220)
        Me.lblFrameSize.Name = "lblFrameSize"
        Me.lblFrameSize.Size = New System.Drawing.Size(70, 13)
        Me.lblFrameSize.TabIndex = 2
        Me.lblFrameSize.Text = "Size:"
        Me.lblFrameSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFrame
        '
        Me.lblFrame.AutoSize = True
        Me.lblFrame.Location = New System.Drawing.Point(41, 220)
        Me.lblFrame.Name = "lblFrame"
        Me.lblFrame.Size = New System.Drawing.Size(62, 13)
        Me.lblFrame.TabIndex = 1
        Me.lblFrame.Text = "Frame color"
        '
        'ucFrame
        '
        Me.ucFrame.FrameColor = System.Drawing.Color.Black
        Me.ucFrame.Location = New System.Drawing.Point(46, 8)
        Me.ucFrame.Name = "ucFrame"
        Me.ucFrame.ShowBorder = True
        Me.ucFrame.Size = New System.Drawing.Size(200, 200)
        Me.ucFrame.TabIndex = 0
        Me.ucFrame.WebAddress = ""
        '
        'lblNone
        '
        Me.lblNone.Location = New System.Drawing.Point(3, 142)
        Me.lblNone.Name = "lblNone"
        Me.lblNone.Size = New System.Drawing.Size(296, 23)
        Me.lblNone.TabIndex = 4
        Me.lblNone.Text = "Select Animation"
        Me.lblNone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(48, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(118, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(188, 308)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(62, 25)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmBuiltIn
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(303, 337)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.cmbBuiltin)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tabBuiltIn)
        Me.Controls.Add(Me.lblNone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuiltIn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Built-In Controls"
        CType(Me.pctVBBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctVBBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctVBBordercolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHBBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHBBordercolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHSTextcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBuiltIn.ResumeLayout(False)
        Me.tabVBar.ResumeLayout(False)
        Me.tabVBar.PerformLayout()
        CType(Me.trkVBGradientBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctVBGradientBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVBBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVTrasparency.ResumeLayout(False)
        CType(Me.trkVBBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVBBordercolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHBar.ResumeLayout(False)
        Me.tabHBar.PerformLayout()
        CType(Me.trkHBGradientBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHBGradientBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkHBBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHBar.ResumeLayout(False)
        CType(Me.trkHBBarcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHBBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkHBBordercolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHSlider.ResumeLayout(False)
        Me.tabHSlider.PerformLayout()
        CType(Me.trkHSliderBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHSlider.ResumeLayout(False)
        CType(Me.pctHSBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVSlider.ResumeLayout(False)
        Me.tabVSlider.PerformLayout()
        Me.pnlVSlider.ResumeLayout(False)
        CType(Me.trkVSBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctVSBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctVSTextcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLinearColorPicker.ResumeLayout(False)
        Me.tabLinearColorPicker.PerformLayout()
        Me.tabCircularColorPicker.ResumeLayout(False)
        Me.tabCircularColorPicker.PerformLayout()
        Me.tabFrame.ResumeLayout(False)
        Me.tabFrame.PerformLayout()
        CType(Me.pctFrameColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pctVBBackcolor As System.Windows.Forms.PictureBox
    Friend WithEvents pctVBBarcolor As System.Windows.Forms.PictureBox
    Friend WithEvents lblVBBarcolor As System.Windows.Forms.Label
    Friend WithEvents lblVBBackcolor As System.Windows.Forms.Label
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents cmbBuiltin As System.Windows.Forms.ComboBox
    Friend WithEvents ucVBar As Ide.ucVBarGraph
    Friend WithEvents lblVBBordercolor As System.Windows.Forms.Label
    Friend WithEvents pctVBBordercolor As System.Windows.Forms.PictureBox
    Friend WithEvents lblHBBordercolor As System.Windows.Forms.Label
    Friend WithEvents lblHBBarcolor As System.Windows.Forms.Label
    Friend WithEvents lblHBBackcolor As System.Windows.Forms.Label
    Friend WithEvents pctHBBarcolor As System.Windows.Forms.PictureBox
    Friend WithEvents pctHBBordercolor As System.Windows.Forms.PictureBox
    Friend WithEvents ucHBar As Ide.ucHBarGraph
    Friend WithEvents lblHSTextcolor As System.Windows.Forms.Label
    Friend WithEvents pctHSTextcolor As System.Windows.Forms.PictureBox
    Friend WithEvents ucLinearPicker As Ide.ucLinearColorPicker
    Friend WithEvents tabBuiltIn As System.Windows.Forms.TabControl
    Friend WithEvents tabVBar As System.Windows.Forms.TabPage
    Friend WithEvents tabHBar As System.Windows.Forms.TabPage
    Friend WithEvents tabHSlider As System.Windows.Forms.TabPage
    Friend WithEvents tabLinearColorPicker As System.Windows.Forms.TabPage
    Friend WithEvents tabCircularColorPicker As System.Windows.Forms.TabPage
    Friend WithEvents lblNone As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ucCircularPicker As Ide.ucCircularColorPicker
    Friend WithEvents optHSSize16 As System.Windows.Forms.RadioButton
    Friend WithEvents optHSSize64 As System.Windows.Forms.RadioButton
    Friend WithEvents optHSSize32 As System.Windows.Forms.RadioButton
    Friend WithEvents ucHSlider As Ide.ucHSlider
    Friend WithEvents optLCPDoubleSize As System.Windows.Forms.RadioButton
    Friend WithEvents optLCPNormalSize As System.Windows.Forms.RadioButton
    Friend WithEvents optCCPDoubleSize As System.Windows.Forms.RadioButton
    Friend WithEvents optCCPNormalSize As System.Windows.Forms.RadioButton
    Friend WithEvents tabVSlider As System.Windows.Forms.TabPage
    Friend WithEvents ucVSlider As Ide.ucVSlider
    Friend WithEvents lblVSBackcolor As System.Windows.Forms.Label
    Friend WithEvents lblVSTextcolor As System.Windows.Forms.Label
    Friend WithEvents optVSSize64 As System.Windows.Forms.RadioButton
    Friend WithEvents optVSSize32 As System.Windows.Forms.RadioButton
    Friend WithEvents optVSSize16 As System.Windows.Forms.RadioButton
    Friend WithEvents pctVSBackcolor As System.Windows.Forms.PictureBox
    Friend WithEvents pctVSTextcolor As System.Windows.Forms.PictureBox
    Friend WithEvents tabFrame As System.Windows.Forms.TabPage
    Friend WithEvents pctFrameColor As System.Windows.Forms.PictureBox
    Friend WithEvents lblFrame As System.Windows.Forms.Label
    Friend WithEvents lblHSBackcolor As System.Windows.Forms.Label
    Friend WithEvents pctHSBackcolor As System.Windows.Forms.PictureBox
    Friend WithEvents trkHBBackcolor As System.Windows.Forms.TrackBar
    Friend WithEvents trkHBBarcolor As System.Windows.Forms.TrackBar
    Friend WithEvents trkHBBordercolor As System.Windows.Forms.TrackBar
    Friend WithEvents pnlHBar As System.Windows.Forms.Panel
    Friend WithEvents pctHBBackcolor As System.Windows.Forms.PictureBox
    Friend WithEvents pnlVTrasparency As System.Windows.Forms.Panel
    Friend WithEvents trkVBBackcolor As System.Windows.Forms.TrackBar
    Friend WithEvents trkVBBarcolor As System.Windows.Forms.TrackBar
    Friend WithEvents trkVBBordercolor As System.Windows.Forms.TrackBar
    Friend WithEvents ucFrame As Ide.ucWebFrame
    Friend WithEvents pnlHSlider As System.Windows.Forms.Panel
    Friend WithEvents trkHSliderBackcolor As System.Windows.Forms.TrackBar
    Friend WithEvents trkVSBackcolor As System.Windows.Forms.TrackBar
    Friend WithEvents pnlVSlider As System.Windows.Forms.Panel
    Friend WithEvents lblVBTrasparency As System.Windows.Forms.Label
    Friend WithEvents lblHBTrasparency As System.Windows.Forms.Label
    Friend WithEvents lblHSTrasparency As System.Windows.Forms.Label
    Friend WithEvents lblVSTrasparency As System.Windows.Forms.Label
    Friend WithEvents trkVBGradientBarcolor As System.Windows.Forms.TrackBar
    Friend WithEvents lblVBGradientBarcolor As System.Windows.Forms.Label
    Friend WithEvents pctVBGradientBarcolor As System.Windows.Forms.PictureBox
    Friend WithEvents trkHBGradientBarcolor As System.Windows.Forms.TrackBar
    Friend WithEvents pctHBGradientBarcolor As System.Windows.Forms.PictureBox
    Friend WithEvents lblHBGradientBarcolor As System.Windows.Forms.Label
    Friend WithEvents chkHSRealTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkVSRealTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkHSFeedback As System.Windows.Forms.CheckBox
    Friend WithEvents btnHSFeedback As System.Windows.Forms.Button
    Friend WithEvents btnVSFeedback As System.Windows.Forms.Button
    Friend WithEvents chkVSFeedback As System.Windows.Forms.CheckBox
    Friend WithEvents txtFrameX As System.Windows.Forms.TextBox
    Friend WithEvents lblFrameSize As System.Windows.Forms.Label
    Friend WithEvents txtFrameY As System.Windows.Forms.TextBox
    Friend WithEvents lblFramex As System.Windows.Forms.Label
    Friend WithEvents txtVBY As System.Windows.Forms.TextBox
    Friend WithEvents txtVBX As System.Windows.Forms.TextBox
    Friend WithEvents lblVBx As System.Windows.Forms.Label
    Friend WithEvents lblVBSize As System.Windows.Forms.Label
    Friend WithEvents txtHBY As System.Windows.Forms.TextBox
    Friend WithEvents txtHBX As System.Windows.Forms.TextBox
    Friend WithEvents lblHBx As System.Windows.Forms.Label
    Friend WithEvents lblHBSize As System.Windows.Forms.Label
    Friend WithEvents optVSSize48 As System.Windows.Forms.RadioButton
    Friend WithEvents optHSSize48 As System.Windows.Forms.RadioButton
    Friend WithEvents chkFrameScroll As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrameBorder As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguage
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanguage))
        Me.optIta = New System.Windows.Forms.RadioButton
        Me.optEng = New System.Windows.Forms.RadioButton
        Me.optChi = New System.Windows.Forms.RadioButton
        Me.pctIta = New System.Windows.Forms.PictureBox
        Me.pctEng = New System.Windows.Forms.PictureBox
        Me.pctChi = New System.Windows.Forms.PictureBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlLanguage = New System.Windows.Forms.Panel
        Me.pctFra = New System.Windows.Forms.PictureBox
        Me.optFra = New System.Windows.Forms.RadioButton
        Me.pctGer = New System.Windows.Forms.PictureBox
        Me.optGer = New System.Windows.Forms.RadioButton
        Me.pctSpa = New System.Windows.Forms.PictureBox
        Me.optSpa = New System.Windows.Forms.RadioButton
        Me.btnHelp = New System.Windows.Forms.Button
        CType(Me.pctIta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctEng, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctChi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLanguage.SuspendLayout()
        CType(Me.pctFra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctGer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSpa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optIta
        '
        Me.optIta.AutoSize = True
        Me.optIta.Location = New System.Drawing.Point(9, 30)
        Me.optIta.Name = "optIta"
        Me.optIta.Size = New System.Drawing.Size(14, 13)
        Me.optIta.TabIndex = 0
        Me.optIta.UseVisualStyleBackColor = True
        '
        'optEng
        '
        Me.optEng.AutoSize = True
        Me.optEng.Location = New System.Drawing.Point(98, 30)
        Me.optEng.Name = "optEng"
        Me.optEng.Size = New System.Drawing.Size(14, 13)
        Me.optEng.TabIndex = 1
        Me.optEng.UseVisualStyleBackColor = True
        '
        'optChi
        '
        Me.optChi.AutoSize = True
        Me.optChi.Location = New System.Drawing.Point(188, 30)
        Me.optChi.Name = "optChi"
        Me.optChi.Size = New System.Drawing.Size(14, 13)
        Me.optChi.TabIndex = 2
        Me.optChi.UseVisualStyleBackColor = True
        '
        'pctIta
        '
        Me.pctIta.Image = CType(resources.GetObject("pctIta.Image"), System.Drawing.Image)
        Me.pctIta.Location = New System.Drawing.Point(29, 13)
        Me.pctIta.Name = "pctIta"
        Me.pctIta.Size = New System.Drawing.Size(48, 48)
        Me.pctIta.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctIta.TabIndex = 3
        Me.pctIta.TabStop = False
        '
        'pctEng
        '
        Me.pctEng.Image = CType(resources.GetObject("pctEng.Image"), System.Drawing.Image)
        Me.pctEng.Location = New System.Drawing.Point(118, 13)
        Me.pctEng.Name = "pctEng"
        Me.pctEng.Size = New System.Drawing.Size(48, 48)
        Me.pctEng.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctEng.TabIndex = 4
        Me.pctEng.TabStop = False
        '
        'pctChi
        '
        Me.pctChi.Image = CType(resources.GetObject("pctChi.Image"), System.Drawing.Image)
        Me.pctChi.Location = New System.Drawing.Point(208, 13)
        Me.pctChi.Name = "pctChi"
        Me.pctChi.Size = New System.Drawing.Size(48, 48)
        Me.pctChi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctChi.TabIndex = 5
        Me.pctChi.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(70, 231)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnlLanguage
        '
        Me.pnlLanguage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLanguage.Controls.Add(Me.pctFra)
        Me.pnlLanguage.Controls.Add(Me.optFra)
        Me.pnlLanguage.Controls.Add(Me.pctGer)
        Me.pnlLanguage.Controls.Add(Me.optGer)
        Me.pnlLanguage.Controls.Add(Me.pctSpa)
        Me.pnlLanguage.Controls.Add(Me.optSpa)
        Me.pnlLanguage.Controls.Add(Me.pctIta)
        Me.pnlLanguage.Controls.Add(Me.optIta)
        Me.pnlLanguage.Controls.Add(Me.pctEng)
        Me.pnlLanguage.Controls.Add(Me.optEng)
        Me.pnlLanguage.Controls.Add(Me.pctChi)
        Me.pnlLanguage.Controls.Add(Me.optChi)
        Me.pnlLanguage.Location = New System.Drawing.Point(12, 12)
        Me.pnlLanguage.Name = "pnlLanguage"
        Me.pnlLanguage.Size = New System.Drawing.Size(268, 174)
        Me.pnlLanguage.TabIndex = 0
        '
        'pctFra
        '
        Me.pctFra.Image = CType(resources.GetObject("pctFra.Image"), System.Drawing.Image)
        Me.pctFra.Location = New System.Drawing.Point(29, 93)
        Me.pctFra.Name = "pctFra"
        Me.pctFra.Size = New System.Drawing.Size(48, 48)
        Me.pctFra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctFra.TabIndex = 9
        Me.pctFra.TabStop = False
        '
        'optFra
        '
        Me.optFra.AutoSize = True
        Me.optFra.Location = New System.Drawing.Point(9, 110)
        Me.optFra.Name = "optFra"
        Me.optFra.Size = New System.Drawing.Size(14, 13)
        Me.optFra.TabIndex = 3
        Me.optFra.UseVisualStyleBackColor = True
        '
        'pctGer
        '
        Me.pctGer.Image = CType(resources.GetObject("pctGer.Image"), System.Drawing.Image)
        Me.pctGer.Location = New System.Drawing.Point(118, 93)
        Me.pctGer.Name = "pctGer"
        Me.pctGer.Size = New System.Drawing.Size(48, 48)
        Me.pctGer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctGer.TabIndex = 10
        Me.pctGer.TabStop = False
        '
        'optGer
        '
        Me.optGer.AutoSize = True
        Me.optGer.Location = New System.Drawing.Point(98, 110)
        Me.optGer.Name = "optGer"
        Me.optGer.Size = New System.Drawing.Size(14, 13)
        Me.optGer.TabIndex = 4
        Me.optGer.UseVisualStyleBackColor = True
        '
        'pctSpa
        '
        Me.pctSpa.Image = CType(resources.GetObject("pctSpa.Image"), System.Drawing.Image)
        Me.pctSpa.Location = New System.Drawing.Point(208, 93)
        Me.pctSpa.Name = "pctSpa"
        Me.pctSpa.Size = New System.Drawing.Size(48, 48)
        Me.pctSpa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctSpa.TabIndex = 11
        Me.pctSpa.TabStop = False
        '
        'optSpa
        '
        Me.optSpa.AutoSize = True
        Me.optSpa.Location = New System.Drawing.Point(188, 110)
        Me.optSpa.Name = "optSpa"
        Me.optSpa.Size = New System.Drawing.Size(14, 13)
        Me.optSpa.TabIndex = 5
        Me.optSpa.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(149, 231)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 23)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "?"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmLanguage
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(288, 262)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.pnlLanguage)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLanguage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LANGUAGE"
        CType(Me.pctIta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctEng, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctChi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLanguage.ResumeLayout(False)
        Me.pnlLanguage.PerformLayout()
        CType(Me.pctFra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctGer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSpa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optIta As System.Windows.Forms.RadioButton
    Friend WithEvents optEng As System.Windows.Forms.RadioButton
    Friend WithEvents optChi As System.Windows.Forms.RadioButton
    Friend WithEvents pctIta As System.Windows.Forms.PictureBox
    Friend WithEvents pctEng As System.Windows.Forms.PictureBox
    Friend WithEvents pctChi As System.Windows.Forms.PictureBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlLanguage As System.Windows.Forms.Panel
    Friend WithEvents pctFra As System.Windows.Forms.PictureBox
    Friend WithEvents optFra As System.Windows.Forms.RadioButton
    Friend WithEvents pctGer As System.Windows.Forms.PictureBox
    Friend WithEvents optGer As System.Windows.Forms.RadioButton
    Friend WithEvents pctSpa As System.Windows.Forms.PictureBox
    Friend WithEvents optSpa As System.Windows.Forms.RadioButton
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class

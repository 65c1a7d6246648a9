Partial Class mdiGraphics
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsbSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbLogger As System.Windows.Forms.ToolStripButton
    Friend WithEvents smnuHelpRelease As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuHelpSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFileScenery As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuConfigurationDFWEB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuFileScenery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuFileSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuFileSaveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuFileSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuFileTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFileSaveAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents smnuOptionsPollingTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFileTree As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuOptionsLocked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLocked As System.Windows.Forms.ToolStripButton
    Friend WithEvents sbLocked As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents smnuOptionsEnableCache As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbCache As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbPolling As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents smnuConfigurationEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPolling As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCache As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDFWeb As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEvents As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCloseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFontName As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbFontBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFontItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSetFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFontColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents tsbFontSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuFileSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sbSnap As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents smnuOptionsHilightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuOptionsWaitIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuOptionsFullScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFullScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents sbFullScreen As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents smnuFileExportMNU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuOptionsProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFileExportMNU As System.Windows.Forms.ToolStripButton

End Class

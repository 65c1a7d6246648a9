' modLanguage.vb is the IDE's file, compiled into the driver too. Its ShowHelp names the IDE's main
' window as the owner of the help; the driver has no main window, so here it is Nothing.
Friend Module modLanguageHost
    Friend mdiGraphics As System.Windows.Forms.Control = Nothing
End Module

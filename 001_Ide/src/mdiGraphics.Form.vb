Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form

End Class

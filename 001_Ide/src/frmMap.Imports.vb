#Region "Imports"

Imports System.Drawing.Drawing2D

Imports DMS

#End Region

Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

#Region "Designer variables"

#End Region

End Class

''' <summary>
''' Splash screen shown by the application framework while mdiGraphics is created.
''' </summary>
Public NotInheritable Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVersion.Text = "Ver. " & Application.ProductVersion
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub

End Class

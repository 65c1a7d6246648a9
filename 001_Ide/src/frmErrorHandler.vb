''' <summary>
''' Error dialog whose buttons close it, copy the error text to the clipboard, open help, or copy
''' the text and start a mail message titled with the form caption.
''' </summary>
Public Class frmErrorHandler
  Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
    Me.Close()
  End Sub

  Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
    Me.Close()
  End Sub

  Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
    My.Computer.Clipboard.SetText(Me.rtbError.Text)
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    ShowHelp("InformazionisuBDGraph.html")
  End Sub

  Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
    Dim s As String
    Dim cpOut As New Process()

    ' The error text goes on the clipboard because the mail body below carries only the LMsg(108)
    ' text.
    My.Computer.Clipboard.SetText(Me.rtbError.Text)

    s = "mailto:support@vendor.example"
    s = s & "?subject=BDGraph: " & Me.Text
    ' %0A is a URL-encoded line feed.
    s = s & "&body=%0A" & LMsg(108) & "%0A"
    cpOut.StartInfo.FileName = s
    ' Shell execution lets the mailto link open in the registered handler.
    cpOut.StartInfo.UseShellExecute = True
    cpOut.StartInfo.RedirectStandardOutput = False
    cpOut.Start()
    cpOut.Dispose()
  End Sub
End Class

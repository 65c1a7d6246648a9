''' <summary>
''' Handler of Application.ThreadException (hooked in mdiGraphics Load): an error that escapes a
''' form's event handler is shown in frmErrorHandler. Continue goes on, Quit ends the program.
''' </summary>
Public Class ThreadExceptionHandler

    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Dim frm As New frmErrorHandler

        frm.rtbError.Text = e.Exception.Message & vbCrLf & vbCrLf & e.Exception.ToString
        ' btnQuit carries DialogResult Abort and btnContinue Ignore.
        If frm.ShowDialog() = DialogResult.Abort Then
            Application.Exit()
            ' From inside a modal dialog's loop Exit only closes the forms (mdiGraphics saves its
            ' settings); End then stops the program, as mdiGraphics_FormClosed does.
            End
        End If
        frm.Dispose()
    End Sub

End Class

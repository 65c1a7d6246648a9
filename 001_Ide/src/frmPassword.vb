''' <summary>
''' Name and code of one DFTouch2 user, edited for a row of frmPasswordCfg, which reads txtName
''' and txtValue back when OK closes the dialog.
''' </summary>
Public Class frmPassword

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class

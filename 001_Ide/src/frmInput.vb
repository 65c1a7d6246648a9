''' <summary>
''' Asks for one number: the caller sets lblDesc (and may preset txtValue); OK leaves the number
''' in sInputValue, Cancel leaves it unchanged.
''' </summary>
Public Class frmInput

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        sInputValue = CPoint(txtValue.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress
        If InputSignedDecimal(Asc(e.KeyChar), txtValue) Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub frmInput_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtValue.SelectAll()
        txtValue.Focus()
    End Sub

End Class

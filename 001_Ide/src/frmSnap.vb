''' <summary>
''' Drawing aid of the map editor: snapping on or off and the grid steps UserSnapX, UserSnapY
''' used when elements are moved.
''' </summary>
Public Class frmSnap

    Private Sub frmSnap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkSnap.Checked = UserSnap
        nudSnapX.Value = Math.Max(nudSnapX.Minimum, Math.Min(nudSnapX.Maximum, UserSnapX))
        nudSnapY.Value = Math.Max(nudSnapY.Minimum, Math.Min(nudSnapY.Maximum, UserSnapY))
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UserSnap = chkSnap.Checked
        UserSnapX = nudSnapX.Value
        UserSnapY = nudSnapY.Value
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class

' A dialog for configuring one item: radio buttons pick the item kind, and each kind's
' CheckedChanged handler enables, disables or resets the address, point, RGB, RGBI and goto
' controls so that only the fields that kind uses can be edited. On OK, the address, channel and
' point texts are range-checked against limits that depend on the chosen kind. Any value out of
' range shows a message and keeps the dialog open; otherwise the form closes with DialogResult OK.
' The Enter and MouseDown handlers share the TextSelect flag so that a click which gives a text
' box focus still leaves its whole text selected.
Option Strict Off
Option Explicit On

Public Class frmItem
    Inherits System.Windows.Forms.Form

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Val_Renamed As Integer

        If optVirtual.Checked Then
            ' Val reads the leading number in the text; an empty box gives 0, which fails this
            ' lower bound of 1.
            Val_Renamed = Val(txtAddress.Text)
            If (Val_Renamed < 1) Or (Val_Renamed > 2032) Then MsgBox(LMsg(22), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
        ElseIf optRegister.Checked Then
            Val_Renamed = Val(txtAddress.Text)
            If (Val_Renamed < 0) Or (Val_Renamed > 1023) Then MsgBox(LMsg(22), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
        ElseIf optMemory.Checked Then
            Val_Renamed = Val(txtAddress.Text)
            If (Val_Renamed < 0) Or (Val_Renamed > 65535) Then MsgBox(LMsg(22), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
        Else
            ' Every kind other than virtual, register and memory lands here, separator included;
            ' the separator handler forces address, channel and point to "1", so a separator
            ' always passes these checks.
            Val_Renamed = Val(txtAddress.Text)
            If (Val_Renamed < 1) Or (Val_Renamed > 255) Then MsgBox(LMsg(22), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub

            Val_Renamed = Val(txtChannel.Text)
            If (Val_Renamed < 1) Or (Val_Renamed > 4) Then MsgBox(LMsg(23), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub

            Val_Renamed = Val(txtPoint.Text)
            ' The point limit depends on the RGB options: AO with RGB allows 1 to 62, AO with RGBI
            ' 1 to 61, and everything else 1 to 16. For example, point 62 passes with RGB but
            ' fails with RGBI.
            If optAO.Checked And chkRGB.Checked Then
                If (Val_Renamed < 1) Or (Val_Renamed > 62) Then MsgBox(LMsg(24), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
            ElseIf optAO.Checked And chkRGBI.Checked Then
                If (Val_Renamed < 1) Or (Val_Renamed > 61) Then MsgBox(LMsg(24), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
            Else
                If (Val_Renamed < 1) Or (Val_Renamed > 16) Then MsgBox(LMsg(24), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "BDGraph") : Exit Sub
            End If
        End If

        ' The caller reads OK as acceptance; Cancel only closes the form, so a modal caller gets
        ' the default Cancel result instead.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("ConfigurazioneItem.html")
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescription.Enter, txtAddress.Enter, txtChannel.Enter, txtPoint.Enter
        ' Select all text
        Dim txt As TextBox = sender
        txt.SelectAll()
        ' Entering by mouse is followed by that click's MouseDown, which would otherwise replace
        ' the selection with a caret; the flag tells MouseDown to select all again once.
        TextSelect = True
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress.KeyPress, txtChannel.KeyPress, txtPoint.KeyPress
        ' Keys for which InputDigit returns true are let through; any other key is swallowed by
        ' marking it handled.
        If InputDigit(Asc(e.KeyChar)) Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDescription.MouseDown, txtAddress.MouseDown, txtChannel.MouseDown, txtPoint.MouseDown
        ' Select all text if text is not selected
        Dim txt As TextBox = sender
        ' Only the first MouseDown after Enter reselects everything; later clicks place the caret
        ' normally because the flag is cleared.
        If TextSelect Then txt.SelectAll()
        TextSelect = False
    End Sub

    Private Sub optDFXX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDFCT.CheckedChanged, optDFDV.CheckedChanged, optDO.CheckedChanged
        Dim Opt As RadioButton = sender

        ' CheckedChanged fires for the button being cleared as well as the one being set, so
        ' acting only on the checked one keeps the cleared button from overriding the new
        ' settings.
        If Opt.Checked Then
            txtAddress.Enabled = True
            txtPoint.Enabled = True
            chkRGB.Enabled = False
            chkRGB.Checked = False
            chkRGBI.Enabled = False
            chkRGBI.Checked = False
            chkGoto.Enabled = False
            chkGoto.Checked = False
        End If
    End Sub

    Private Sub optAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAO.CheckedChanged
        If optAO.Checked Then
            ' Point is forced to 1 and locked only when neither RGB option is on; with either on
            ' it stays editable.
            If Not (chkRGB.Checked Or chkRGBI.Checked) Then
                txtPoint.Text = "1"
                txtPoint.Enabled = False
            End If
            txtAddress.Enabled = True
            chkRGB.Enabled = True
            chkRGBI.Enabled = True
            chkGoto.Enabled = False
            chkGoto.Checked = False
        End If
    End Sub

    Private Sub optDFTX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDFTP.CheckedChanged, optDFTR.CheckedChanged
        Dim Opt As RadioButton = sender

        If Opt.Checked Then
            txtAddress.Enabled = True
            txtPoint.Enabled = True
            chkRGB.Enabled = False
            chkRGB.Checked = False
            chkRGBI.Enabled = False
            chkRGBI.Checked = False
            ' Goto is enabled only for these two kinds, and its checked state is left as it was.
            chkGoto.Enabled = True
        End If
    End Sub

    Private Sub optDF8RIT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDF8RIT.CheckedChanged
        Dim Opt As RadioButton = sender

        If Opt.Checked Then
            txtAddress.Enabled = True
            txtPoint.Enabled = True
            chkRGB.Enabled = False
            chkRGB.Checked = False
            chkRGBI.Enabled = False
            chkRGBI.Checked = False
            chkGoto.Enabled = False
            chkGoto.Checked = False
        End If
    End Sub

    Private Sub optDFCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVirtual.CheckedChanged, optRegister.CheckedChanged, optMemory.CheckedChanged
        ' Switching between two of these three kinds fires this handler twice, and the condition
        ' is true both times, so the same settings are simply applied again.
        If optVirtual.Checked Or optRegister.Checked Or optMemory.Checked Then
            txtPoint.Text = "1"
            txtAddress.Enabled = True
            txtPoint.Enabled = False
            chkRGB.Enabled = False
            chkRGB.Checked = False
            chkRGBI.Enabled = False
            chkRGBI.Checked = False
            chkGoto.Enabled = False
            chkGoto.Checked = False
        End If
    End Sub

    Private Sub optSeparator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSeparator.CheckedChanged
        If optSeparator.Checked Then
            ' Fixing all three fields at 1 makes the separator always pass validation on OK.
            txtAddress.Text = "1"
            txtChannel.Text = "1"
            txtPoint.Text = "1"
            txtAddress.Enabled = False
            txtPoint.Enabled = False
            chkRGB.Enabled = False
            chkRGB.Checked = False
            chkRGBI.Enabled = False
            chkRGBI.Checked = False
            chkGoto.Enabled = False
            chkGoto.Checked = False
        End If
    End Sub

    Private Sub chkRGB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRGB.CheckedChanged
        If chkRGB.Checked Then
            txtPoint.Enabled = True
            ' RGB and RGBI exclude each other; clearing RGBI runs its handler, which sees RGB
            ' checked and leaves point enabled.
            chkRGBI.Checked = False
        Else
            ' Point falls back to 1 and is locked only when both RGB options end up cleared.
            If chkRGBI.Checked = False Then
                txtPoint.Text = "1"
                txtPoint.Enabled = False
            End If
        End If
    End Sub

    Private Sub chkRGBI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRGBI.CheckedChanged
        If chkRGBI.Checked Then
            txtPoint.Enabled = True
            chkRGB.Checked = False
        Else
            If chkRGB.Checked = False Then
                txtPoint.Text = "1"
                txtPoint.Enabled = False
            End If
        End If
    End Sub

    Private Sub frmItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Target 1 limits the description to 16 characters; for any other target the designer's
        ' MaxLength stays.
        If ProjectTarget = 1 Then
            txtDescription.MaxLength = 16
        End If
    End Sub

End Class

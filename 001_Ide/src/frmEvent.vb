''' <summary>
''' Runs a modal dialog for setting up an event. The user picks a virtual point or a digital input,
''' types its numbers, and can browse for a destination file and an audio file whose names go into
''' text boxes. OK closes the form with an OK result only after the numbers pass their range checks.
''' The global ProjectTarget decides the default browse folders, file filters, help page and whether
''' the audio controls show. Both browse buttons share dlgOpen, so a folder picked in one can become
''' the start folder of the other. The Enter and MouseDown handlers share the TextSelect flag, and
''' Enter must run first.
''' </summary>
Public Class frmEvent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The default folder is set only while dlgOpen has no folder yet. It comes from the map folder
    ''' with "\Maps" swapped for "\Webs", so a folder left by an earlier browse wins.
    ''' </summary>
    Private Sub btnBrowseDestination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDestination.Click
        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
            If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") 'wizard default folder
            dlgOpen.Filter = LMsg(4)
            dlgOpen.FilterIndex = 1
            dlgOpen.FileName = ""
            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\")
                dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)

                ' The folders are tested in order usera, user1 to user4, and the first one found
                ' anywhere in the path wins. Only the file name after the last backslash is kept
                ' after the prefix.
                If InStr(dlgOpen.FileName, "\usera\") <> 0 Then
                    txtDestination.Text = "/usera/" & RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))

                ElseIf InStr(dlgOpen.FileName, "\user1\") <> 0 Then
                    txtDestination.Text = "/user1/" & RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))

                ElseIf InStr(dlgOpen.FileName, "\user2\") <> 0 Then
                    txtDestination.Text = "/user2/" & RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))

                ElseIf InStr(dlgOpen.FileName, "\user3\") <> 0 Then
                    txtDestination.Text = "/user3/" & RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))

                ElseIf InStr(dlgOpen.FileName, "\user4\") <> 0 Then
                    txtDestination.Text = "/user4/" & RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))

                Else
                    ' If no user folder is in the path, the bare file name is stored with no
                    ' prefix.
                    txtDestination.Text = RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))
                End If
            End If
        Else
            ' Other targets start in the "\DFTouch2" folder and use their own filter.
            If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2") 'wizard default folder
            dlgOpen.Filter = LMsg(111)
            dlgOpen.FilterIndex = 1
            dlgOpen.FileName = ""
            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\")
                ' This branch keeps only the file name and does not remember the folder.
                txtDestination.Text = RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))
            End If
        End If
    End Sub

    Private Sub btnBrowseAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseAudio.Click
        If InStr(UserMAPDir, "\user") <> 0 Then dlgOpen.InitialDirectory = LeftStr(UserMAPDir, InStrRev(UserMAPDir, "\user") - 1) & "\Audio"
        dlgOpen.Filter = LMsg(97)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\")
            ' The folder is remembered for the next browse, but only the file name goes into
            ' txtAudio.
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            txtAudio.Text = RightStr(dlgOpen.FileName, Len(dlgOpen.FileName) - InStrRev(dlgOpen.FileName, "\"))
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' One variable is reused for each field in turn, and the checked values are not kept. Val
        ' reads only leading digits, so "12x" is checked as 12.
        Dim tempRefAddress As Integer
        If optVirtual.Checked = True Then
            'Virtual
            tempRefAddress = Val(txtAddress.Text)
            ' Virtual points check only the address, because the point box is disabled for them.
            ' Val gives 0 for empty text, so an empty address is rejected.
            If tempRefAddress < 1 Or tempRefAddress > 2032 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If

        Else
            'Digital Input
            tempRefAddress = Val(txtAddress.Text)
            ' Digital inputs need all three parts in range: address 1-255, channel 1-4, point
            ' 1-16.
            If tempRefAddress < 1 Or tempRefAddress > 255 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If

            ' The channel is checked only for digital inputs. "5" fails here, after the address
            ' has already passed.
            tempRefAddress = Val(txtChannel.Text)
            If tempRefAddress < 1 Or tempRefAddress > 4 Then
                MsgBox(LMsg(23), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If

            tempRefAddress = Val(txtPoint.Text)
            If tempRefAddress < 1 Or tempRefAddress > 16 Then
                MsgBox(LMsg(24), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        End If

        ' On a modal dialog, setting DialogResult already ends ShowDialog, so the caller sees OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The form closes only if every check above passed; each failure shows its own message and
        ' leaves the form open.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' btnCancel has DialogResult Cancel, so the caller sees Cancel.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The help page is chosen by the same target test as the browse folders.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
            ShowHelp("ConfigurazioneEventi.html")
        Else
            ShowHelp("ConfigurazioneEventiDFTouch2.html")
        End If
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChannel.Enter, txtAddress.Enter, txtPoint.Enter, txtDestination.Enter, txtAudio.Enter
        ' Selecting all the text on entry lets typing replace the old value.
        CType(CType(sender, TextBox), TextBox).SelectAll()
        ' The flag lets the first mouse click keep the full selection that the click would
        ' otherwise replace with a caret.
        TextSelect = True
    End Sub

    ''' <summary>
    ''' Only the three numeric boxes are filtered; the destination and audio boxes take any key.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChannel.KeyPress, txtAddress.KeyPress, txtPoint.KeyPress
        ' Keys that InputDigit rejects are swallowed.
        If InputDigit(Asc(e.KeyChar)) = True Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtChannel.MouseDown, txtAddress.MouseDown, txtPoint.MouseDown, txtDestination.MouseDown, txtAudio.MouseDown
        ' The selection is repeated only on the first click after Enter, and clearing the flag
        ' lets later clicks place the caret normally.
        If TextSelect = True Then CType(CType(sender, TextBox), TextBox).SelectAll()
        TextSelect = False
    End Sub

    Private Sub optDI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDI.CheckedChanged
        ' The digital input choice turns the point box back on, because btnOK checks a point only
        ' for digital inputs.
        txtPoint.Enabled = True
    End Sub

    Private Sub optVirtual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVirtual.CheckedChanged
        txtPoint.Enabled = False
    End Sub

    Private Sub frmEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Audio is offered only for the library targets.
        If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
            ' Visibility is set on every load, so one form instance follows the current target.
            lblAudio.Visible = True
            txtAudio.Visible = True
            btnBrowseAudio.Visible = True
        Else
            lblAudio.Visible = False
            txtAudio.Visible = False
            btnBrowseAudio.Visible = False
        End If
    End Sub

End Class

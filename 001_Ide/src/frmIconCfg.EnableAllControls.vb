' Recursively shows and enables every control below the given container, then reapplies fixed
' overrides: the channel is locked at 1, WYSIWYG visibility follows Testing, and, for the form
' itself, the access controls are loaded from bits of NewAnimation.Flag. ProjectTarget and
' NewAnimation.Flag are read, not set, so they must hold their values before this runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmIconCfg
    Inherits System.Windows.Forms.Form

    Public Shared pctFromLibrary As New PictureBox
    Private Sub EnableAllControls(ByRef o As Object)
        Dim Ctl As Control
		
        ' Only the children of o are changed, not o itself; recursing on each child that has
        ' children reaches the whole tree below o.
        For Each Ctl In CType(o, Control).Controls
            Ctl.Visible = True
            Ctl.Enabled = True
            ' Under Option Strict Off any nonzero count counts as True.
            If Ctl.Controls.Count Then
                EnableAllControls(CObj(Ctl))
            End If
        Next Ctl
		
        '*****Custom Cases***********

        'all macro cmds have no channel
        txtChannel.Text = "1"
        txtChannel.Enabled = False

        'show wysiwyg only if testing
        If (Testing = True) Then
            chkWYSIWYG.Visible = True
        Else
            chkWYSIWYG.Visible = False
        End If

        ' Nested calls skip this block, so it runs once, after the recursion has finished.
        If o Is Me Then
            If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                grpMaster.Enabled = True
                grpAccess.Visible = False
                grpVisibleUsers.Visible = True
                grpEnabledUsers.Visible = True
                ' Visible bits run 65536 to 1048576 and enabled bits 16777216 to 268435456, one
                ' power of two per checkbox.
                chkVisibleUsera.Checked = (NewAnimation.Flag And 65536) <> 0
                chkVisibleUser1.Checked = (NewAnimation.Flag And 131072) <> 0
                chkVisibleUser2.Checked = (NewAnimation.Flag And 262144) <> 0
                chkVisibleUser3.Checked = (NewAnimation.Flag And 524288) <> 0
                chkVisibleUser4.Checked = (NewAnimation.Flag And 1048576) <> 0
                chkEnabledUsera.Checked = (NewAnimation.Flag And 16777216) <> 0
                chkEnabledUser1.Checked = (NewAnimation.Flag And 33554432) <> 0
                chkEnabledUser2.Checked = (NewAnimation.Flag And 67108864) <> 0
                chkEnabledUser3.Checked = (NewAnimation.Flag And 134217728) <> 0
                chkEnabledUser4.Checked = (NewAnimation.Flag And 268435456) <> 0
            Else
                grpMaster.Enabled = False
                grpAccess.Visible = True
                grpVisibleUsers.Visible = False
                grpEnabledUsers.Visible = False
                ' 65280 masks the eight user bits 256 to 32768; Flag = 768 gives a nonzero result,
                ' so Restricted is chosen with chkUser1 and chkUser2 checked.
                If (NewAnimation.Flag And 65280) = 0 Then
                    optEveryone.Checked = True
                    chkUser1.Checked = False
                    chkUser2.Checked = False
                    chkUser3.Checked = False
                    chkUser4.Checked = False
                    chkUser5.Checked = False
                    chkUser6.Checked = False
                    chkUser7.Checked = False
                    chkUser8.Checked = False
                Else
                    optRestricted.Checked = True
                    chkUser1.Checked = (NewAnimation.Flag And 256) <> 0
                    chkUser2.Checked = (NewAnimation.Flag And 512) <> 0
                    chkUser3.Checked = (NewAnimation.Flag And 1024) <> 0
                    chkUser4.Checked = (NewAnimation.Flag And 2048) <> 0
                    chkUser5.Checked = (NewAnimation.Flag And 4096) <> 0
                    chkUser6.Checked = (NewAnimation.Flag And 8192) <> 0
                    chkUser7.Checked = (NewAnimation.Flag And 16384) <> 0
                    chkUser8.Checked = (NewAnimation.Flag And 32768) <> 0
                End If
            End If
        End If

    End Sub

End Class

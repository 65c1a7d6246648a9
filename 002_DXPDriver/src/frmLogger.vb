Option Explicit On

''' <summary>
''' Log window of the driver: one line per frame sent or received, while Logging is on.
''' </summary>
Public Class frmLogger
    ''' <summary>
    ''' Appends one line. clsDriver passes only "TX: " or "RX: " for a frame; the bytes of TxBuffer
    ''' (TxLen) or RxBuffer (RxLen) are added here in hex. Any other text is written as it is. TX
    ''' lines are blue, RX lines red.
    ''' </summary>
    Public Sub WriteLog(ByVal s As String)
        Dim l As Integer
        Dim Data As String = s
        Dim m_Col As Color = Color.Black

        If s = "TX: " Then
            For l = 0 To TxLen - 1
                Data &= Hex(TxBuffer(l)).PadLeft(2, "0"c) & " "
            Next
        ElseIf s = "RX: " Then
            For l = 0 To RxLen - 1
                If l > UBound(RxBuffer) Then Exit For
                Data &= Hex(RxBuffer(l)).PadLeft(2, "0"c) & " "
            Next
        End If
        If LeftStr(s, 2) = "TX" Then m_Col = Color.Blue
        If LeftStr(s, 2) = "RX" Then m_Col = Color.Red

        rtbLogger.SelectionStart = rtbLogger.TextLength
        rtbLogger.SelectionColor = m_Col
        rtbLogger.SelectedText = Format(Now, "HH:mm:ss.fff") & " " & Data & vbLf
        rtbLogger.ScrollToCaret()
    End Sub

    Private Sub ShowLogging()
        If Logging Then
            btnStart.Text = LMsg(LMsgNum.LMSG_STOP)
        Else
            btnStart.Text = LMsg(LMsgNum.LMSG_START)
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Logging = Not Logging
        ShowLogging()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        rtbLogger.Clear()
    End Sub

    Private Sub frmLogger_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        LoggerActive = Visible
        If Visible Then ShowLogging()
    End Sub

    ''' <summary>
    ''' The window is the one Shared instance of clsDriver, shown again by ShowLogger, so closing it
    ''' only hides it.
    ''' </summary>
    Private Sub frmLogger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class

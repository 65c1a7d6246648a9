''' <summary>
''' A debug window that sends text commands to the device through frmDFTouchProgram's shared
''' transmit buffer and state flags, then shows the reply. Each request builds a command string,
''' copies it character by character into TxBuffer with an extra carriage return, resets the receive
''' state, sets one of GetDir, GetVar or GetFile, starts the timeout timer and calls TX. It then
''' spins on Application.DoEvents until that flag turns False. Directory results are read from Files
''' and SDPath; value and file results are read from sBuffer. Waiting rejects a new request while
''' any of the three flags is set, so only one request runs at a time.
''' </summary>
Public Class frmDFTouchDebug

    Private Sub frmProgram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me)
        ' Centers this form over frmDFTouchProgram using integer division. For example, a Top of
        ' 100, a Height of 600 and this form's Height of 400 give 100 + 200 \ 2 = 200.
        Me.Top = frmDFTouchProgram.Top + (frmDFTouchProgram.Height - Me.Height) \ 2
        Me.Left = frmDFTouchProgram.Left + (frmDFTouchProgram.Width - Me.Width) \ 2
        ' A form larger than the main window would get a negative offset, so it is clamped to the
        ' screen's top-left corner.
        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
    End Sub

    Private Sub btnDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDir.Click
        Dim sTMP As String = "", i As Integer
        ' Checked before anything touches the shared buffers, because a request already in flight
        ' is still using them.
        If Waiting() Then Exit Sub
        If frmDFTouchProgram.CheckCOM() = False Then Exit Sub
        ' Three device commands: reset the SD card, list the root into FileBuffer, then send
        ' FileBuffer back over USB.
        sTMP += "RESET(SDHC);" & vbCr
        sTMP += "CALC(FileBuffer,""SDHC/"",""*/"",""DIR"");" & vbCr
        sTMP += "LOAD(USB,FileBuffer);" & vbCr
        ' ReDim to Len gives Len + 1 slots (0 to Len). The characters fill 0 to Len - 1, and the
        ' last slot is set to 13 before sending.
        ReDim frmDFTouchProgram.TxBuffer(Len(sTMP))
        For i = 0 To Len(sTMP) - 1
            frmDFTouchProgram.TxBuffer(i) = Asc(Mid(sTMP, i + 1, 1))
        Next
        treDir.BeginUpdate()
        treDir.Nodes.Clear()
        treDir.EndUpdate()
        lblValue.Text = ""
        rtbValue.Text = ""
        ' An empty SDPath means the root entries are added to the tree without a folder prefix.
        frmDFTouchProgram.SDPath = ""
        frmDFTouchProgram.TxBuffer(Len(sTMP)) = 13
        ' The receive state is reset and GetDir is raised before TX, so a reply cannot be mixed
        ' with old data and the wait loop below starts out blocked.
        frmDFTouchProgram.DataReady = False
        frmDFTouchProgram.WaitForAnswer = True
        frmDFTouchProgram.ClearRX()
        frmDFTouchProgram.RxLen = 0
        frmDFTouchProgram.GetDir = True
        frmDFTouchProgram.tmrTimeout.Enabled = True
        frmDFTouchProgram.TX(Nothing, True)
        ' Keeps the UI responsive while blocking this handler. Clicks made during the wait are
        ' turned away by Waiting.
        Do While frmDFTouchProgram.GetDir = True
            Application.DoEvents()
        Loop
        treDir.BeginUpdate()
        treDir.Nodes.Clear()
        ' Files is Nothing when no listing was stored, so the tree is simply left empty.
        If Not frmDFTouchProgram.Files Is Nothing Then
            For i = 0 To UBound(frmDFTouchProgram.Files)
                ' Each node's text is SDPath plus the entry name, so a later double-click gets the
                ' full path to send.
                treDir.Nodes.Add(frmDFTouchProgram.SDPath & frmDFTouchProgram.Files(i))
            Next i
        End If
        treDir.EndUpdate()
        If treDir.Nodes.Count > 0 Then treDir.Nodes(0).ExpandAll()
    End Sub

    Private Sub btnVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVar.Click
        Dim VarFile As String = ""
        If frmDFTouchProgram.dlgBrowse.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Only a sysvars.mnu file in the chosen folder is read. Without one, the list keeps its
        ' old items.
        VarFile = frmDFTouchProgram.dlgBrowse.SelectedPath + "\sysvars.mnu"
        If Not IO.File.Exists(VarFile) Then Exit Sub
        cmbVar.Items.Clear()
        Dim sLine As String
        Dim sVar As String
        Dim VarReader As New IO.StreamReader(VarFile)
        Do
            sLine = VarReader.ReadLine()
            ' Lines containing ">" are skipped. For a VAR( line, the name runs from character 5 up
            ' to the first comma, so "VAR(Speed,10);" gives Mid(sLine, 5, 10 - 5) = "Speed".
            If InStr(sLine, ">") = 0 Then
                If LeftStr(sLine, 4) = "VAR(" Then
                    sVar = Mid(sLine, 5, InStr(sLine, ",") - 5)
                    cmbVar.Items.Add(sVar)
                End If
            End If
        Loop Until VarReader.EndOfStream
        VarReader.Close()
        ' Changing the selection from -1 to 0 raises SelectedIndexChanged, which at once requests
        ' the first variable's value.
        If cmbVar.Items.Count > 0 Then cmbVar.SelectedIndex = 0
    End Sub

    Private Sub btnValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValue.Click
        Dim sTMP As String = "", i As Integer
        If Waiting() Then Exit Sub
        lblValue.Text = cmbVar.Text
        ' Asks the device to send the named variable over USB. The label is set before the COM
        ' check, so it shows the name even if no port is open.
        sTMP += "LOAD(USB," & lblValue.Text & ");" & vbCr
        If frmDFTouchProgram.CheckCOM() = False Then Exit Sub
        ReDim frmDFTouchProgram.TxBuffer(Len(sTMP))
        For i = 0 To Len(sTMP) - 1
            frmDFTouchProgram.TxBuffer(i) = Asc(Mid(sTMP, i + 1, 1))
        Next
        frmDFTouchProgram.TxBuffer(Len(sTMP)) = 13
        rtbValue.Text = ""
        frmDFTouchProgram.DataReady = False
        frmDFTouchProgram.WaitForAnswer = True
        frmDFTouchProgram.ClearRX()
        frmDFTouchProgram.RxLen = 0
        frmDFTouchProgram.GetVar = True
        frmDFTouchProgram.tmrTimeout.Enabled = True
        frmDFTouchProgram.TX(Nothing, True)
        Do While frmDFTouchProgram.GetVar = True
            Application.DoEvents()
        Loop
        rtbValue.Text = frmDFTouchProgram.sBuffer
    End Sub

    Private Sub btnCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmd.Click
        ' The typed command already ends in a carriage return, and the extra 13 added at the end
        ' makes it end in two.
        Dim sTMP As String = txtCmd.Text & vbCr, i As Integer
        If Waiting() Then Exit Sub
        If frmDFTouchProgram.CheckCOM() = False Then Exit Sub
        ReDim frmDFTouchProgram.TxBuffer(Len(sTMP))
        For i = 0 To Len(sTMP) - 1
            frmDFTouchProgram.TxBuffer(i) = Asc(Mid(sTMP, i + 1, 1))
        Next
        frmDFTouchProgram.TxBuffer(Len(sTMP)) = 13
        rtbValue.Text = ""
        frmDFTouchProgram.DataReady = False
        frmDFTouchProgram.WaitForAnswer = True
        frmDFTouchProgram.ClearRX()
        frmDFTouchProgram.RxLen = 0
        ' Reuses GetVar, so the raw reply is shown in rtbValue just like a variable value.
        frmDFTouchProgram.GetVar = True
        frmDFTouchProgram.tmrTimeout.Enabled = True
        frmDFTouchProgram.TX(Nothing, True)
        Do While frmDFTouchProgram.GetVar = True
            Application.DoEvents()
        Loop
        rtbValue.Text = frmDFTouchProgram.sBuffer
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

    End Sub

    Private Sub txtCmd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCmd.KeyPress
        ' Enter sends the command. Setting Handled stops the key from also being processed by the
        ' text box.
        If e.KeyChar = vbCr Then
            btnCmd_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub cmbVar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVar.SelectedIndexChanged
        btnValue_Click(Nothing, Nothing)
    End Sub

    Private Sub treDir_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treDir.NodeMouseDoubleClick
        Dim sString As String = e.Node.Text
        If Waiting() Then Exit Sub
        Dim sTMP As String = "", i As Integer
        If frmDFTouchProgram.CheckCOM() = False Then Exit Sub
        ' InStr returns a position, and any nonzero position counts as True. A name containing a
        ' dot is read as a file; any other name is listed as a directory.
        If InStr(sString, ".") Then
            sTMP += "CALC(FileBuffer,""SDHC/" & sString & """,""FREAD"");" & vbCr
            sTMP += "LOAD(USB,FileBuffer);" & vbCr
            lblValue.Text = sString
            ReDim frmDFTouchProgram.TxBuffer(Len(sTMP))
            For i = 0 To Len(sTMP) - 1
                frmDFTouchProgram.TxBuffer(i) = Asc(Mid(sTMP, i + 1, 1))
            Next
            frmDFTouchProgram.GetFile = True
            frmDFTouchProgram.TxBuffer(Len(sTMP)) = 13
            frmDFTouchProgram.DataReady = False
            frmDFTouchProgram.WaitForAnswer = True
            frmDFTouchProgram.ClearRX()
            frmDFTouchProgram.RxLen = 0
            frmDFTouchProgram.tmrTimeout.Enabled = True
            frmDFTouchProgram.TX(Nothing, True)
            Do While frmDFTouchProgram.GetFile = True
                Application.DoEvents()
            Loop
            rtbValue.Text = frmDFTouchProgram.sBuffer
        Else
            sTMP += "CALC(FileBuffer,""SDHC/" & sString & """,""*/"",""DIR"");" & vbCr
            sTMP += "LOAD(USB,FileBuffer);" & vbCr
            ReDim frmDFTouchProgram.TxBuffer(Len(sTMP))
            For i = 0 To Len(sTMP) - 1
                frmDFTouchProgram.TxBuffer(i) = Asc(Mid(sTMP, i + 1, 1))
            Next
            treDir.BeginUpdate()
            treDir.Nodes.Clear()
            treDir.EndUpdate()
            lblValue.Text = ""
            rtbValue.Text = ""
            frmDFTouchProgram.GetDir = True
            ' Setting SDPath to the clicked node's text prefixes that folder to every entry in the
            ' new listing.
            frmDFTouchProgram.SDPath = sString
            frmDFTouchProgram.TxBuffer(Len(sTMP)) = 13
            frmDFTouchProgram.DataReady = False
            frmDFTouchProgram.WaitForAnswer = True
            frmDFTouchProgram.ClearRX()
            frmDFTouchProgram.RxLen = 0
            frmDFTouchProgram.tmrTimeout.Enabled = True
            frmDFTouchProgram.TX(Nothing, True)
            Do While frmDFTouchProgram.GetDir = True
                Application.DoEvents()
            Loop
            treDir.BeginUpdate()
            treDir.Nodes.Clear()
            For i = 0 To UBound(frmDFTouchProgram.Files)
                treDir.Nodes.Add(frmDFTouchProgram.SDPath & frmDFTouchProgram.Files(i))
            Next i
            treDir.EndUpdate()
            If treDir.Nodes.Count > 0 Then treDir.Nodes(0).ExpandAll()
        End If
    End Sub

    Private Sub frmDFTouchDebug_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled and the form is hidden instead, so the same instance and its
        ' current contents stay available when it is shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Function Waiting() As Boolean
        ' True while any directory, variable or file request is still waiting for its reply.
        Return frmDFTouchProgram.GetVar OrElse frmDFTouchProgram.GetDir OrElse frmDFTouchProgram.GetFile
    End Function

End Class

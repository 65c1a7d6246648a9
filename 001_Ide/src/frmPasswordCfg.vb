' Edits a fixed grid of eight user/password rows and loads or saves them as a syspass.mnu text
' file. Opening parses each row's password and user name out of the file text; if any piece is
' missing, the grid is put back as it was. Saving writes one line per row in the same shape the
' parser expects, and only under the name syspass.mnu. Double-clicking a row edits it through a
' separate dialog, using the row last entered or clicked.
Imports System.Windows.Forms
Imports System.IO

Public Class frmPasswordCfg

    ''' <summary>
    ''' Row index set by cell entry or mouse press; it holds 0 until one of those events fires.
    ''' </summary>
    Private EditIndex As Integer

    Private Function LoadMNUPassword(ByVal fName As String) As Boolean
        Dim I, I1, I2 As Integer
        Dim sText As String

        Dim objReader As New System.IO.StreamReader(fName)
        sText = objReader.ReadToEnd()
        objReader.Close()

        ' InStr returns 0 when nothing is found, which the Nothing comparisons below treat as
        ' failure; this first check rejects a file with no "Password." key before any row is
        ' touched.
        I1 = InStr(sText, "Password.", CompareMethod.Binary)
        I2 = InStr(I1 + 1, sText, ")", CompareMethod.Binary)
        If I1 = Nothing Or I2 = Nothing Then Return False
        For I = 0 To dgvItems.RowCount - 1
            ' Rows are filled in order, so a failure at row 5 leaves rows 0 to 4 already changed.
            I1 = InStr(sText, "Password." & Format(I, ""), CompareMethod.Binary)
            If I1 = Nothing Then Return False
            ' The quote search starts at the key, so the first quoted text after it is taken. For
            ' LOAD(Password.3,"abc") with quotes at 17 and 21, Mid takes 3 characters: abc.
            I1 = InStr(I1, sText, """", CompareMethod.Binary)
            I2 = InStr(I1 + 1, sText, """", CompareMethod.Binary)
            If I1 = Nothing Or I2 = Nothing Then Return False
            dgvItems.Item(1, I).Value = Mid(sText, I1 + 1, I2 - I1 - 1)
            ' The name is the text after the first colon following "UserN", up to CRLF, so every
            ' row's line must end with CRLF, as MNUPage writes it.
            I1 = InStr(sText, "User" & Format(I, ""), CompareMethod.Binary)
            If I1 = Nothing Then Return False
            I1 = InStr(I1, sText, ":", CompareMethod.Binary)
            I2 = InStr(I1 + 1, sText, vbCrLf, CompareMethod.Binary)
            If I1 = Nothing Or I2 = Nothing Then Return False
            dgvItems.Item(0, I).Value = Mid(sText, I1 + 1, I2 - I1 - 1)
        Next
        Return True
    End Function

    Private Function MNUPage(ByVal fName As String) As String
        Dim I As Integer
        Dim ToWrite As String = ""

        ' Row 2 with user op and password 123 gives: LOAD(Password.2,"123"); // User2:op followed
        ' by CRLF.
        For I = 0 To dgvItems.RowCount - 1
            ToWrite = ToWrite & "LOAD(Password." & Format(I, "") & ",""" & Format(dgvItems.Item(1, I).Value, "") & """); "
            ToWrite = ToWrite & "// User" & Format(I, "") & ":" & Format(dgvItems.Item(0, I).Value, "") & vbCrLf
        Next
        Return ToWrite
    End Function

    Private Sub frmPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me)
        ' The loader, the writer and New all loop over RowCount, so this fixes the file at eight
        ' entries.
        dgvItems.RowCount = 8
    End Sub

    Private Sub frmPassword_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancels the close and hides instead, so the same instance can be shown again. A modal
        ' dialog is only hidden by its close anyway; under Mono a cancelled close of a nested one
        ' leaves the dialog under it disabled.
        If Me.Modal Then Exit Sub
        e.Cancel = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub dgvItems_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvItems.CellEnter
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvItems.CellMouseDown
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItems.DoubleClick
        'Edit the current item
        Dim frm As New frmPassword
        If EditIndex < 0 Then Exit Sub

        ' On OK, txtName goes to column 0 (user) and txtValue to column 1 (password).
        If ShowDialogForm(frm, "BDGraph") = Windows.Forms.DialogResult.OK Then
            dgvItems.Item(0, EditIndex).Value = frm.txtName.Text
            dgvItems.Item(1, EditIndex).Value = frm.txtValue.Text
        End If
    End Sub

    Private Sub smnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim I As Integer
        With dgvItems
            For I = 0 To .RowCount - 1
                .Item(0, I).Value = ""
                .Item(1, I).Value = ""
            Next
        End With
    End Sub

    Private Sub smnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' The default folder is set only the first time; after a successful pick, the next line
        ' keeps the chosen file's folder, e.g. C:\p\syspass.mnu gives C:\p.
        If dlgOpen.InitialDirectory = "" Then dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2")
        dlgOpen.Filter = LMsg(111)
        dlgOpen.FilterIndex = 1

        dlgOpen.FileName = "syspass.mnu"
        If dlgOpen.ShowDialog() = DialogResult.OK Then
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            Dim I As Integer
            ' A snapshot is needed because LoadMNUPassword writes into the grid as it parses and
            ' can fail partway.
            Dim Saved(dgvItems.RowCount - 1, 1) As Object
            For I = 0 To dgvItems.RowCount - 1
                Saved(I, 0) = dgvItems.Item(0, I).Value
                Saved(I, 1) = dgvItems.Item(1, I).Value
            Next
            If Not LoadMNUPassword(dlgOpen.FileName) Then
                ' Puts back the rows as they were before the file was read.
                For I = 0 To dgvItems.RowCount - 1
                    dgvItems.Item(0, I).Value = Saved(I, 0)
                    dgvItems.Item(1, I).Value = Saved(I, 1)
                Next
                MsgBox(LMsg(178), MsgBoxStyle.Critical, "BDGraph")
            End If
        End If
    End Sub

    Private Sub smnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim ToWrite As String = ""
        Dim FName As String
        Dim ShortName As String

        dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2")
        dlgSave.Filter = LMsg(111)
        dlgSave.FilterIndex = 1
        dlgSave.DefaultExt = ".mnu"

        dlgSave.FileName = "syspass.mnu"
        If dlgSave.ShowDialog() = DialogResult.OK Then
            dlgSave.FileName = dlgSave.FileName.Replace("/", "\") ' Mono's dialog gives "/"
            ' Takes the text after the last backslash; the slash replacement above lets this work
            ' for "/" paths too.
            ShortName = RightStr(dlgSave.FileName, Len(dlgSave.FileName) - InStrRev(dlgSave.FileName, "\"))
            ' The name check ignores case; any other name gets an error message and nothing is
            ' written.
            If LCase(ShortName) = "syspass.mnu" Then
                FName = dlgSave.FileName
                ToWrite = MNUPage(FName)
                ' ToWrite is empty only when the grid has no rows.
                If ToWrite <> "" Then
                    Dim objWriter As New System.IO.StreamWriter(FName)
                    objWriter.Write(ToWrite)
                    objWriter.Close()
                End If
            Else
                MsgBox(LMsg(125), MsgBoxStyle.Critical, "BDGraph")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub smnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close the current window
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("ConfigurazionePassword.html")
    End Sub
End Class

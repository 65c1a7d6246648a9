' Edits a scheduler menu file made of fifteen zone descriptions, shown in a grid, and one numeric
' address. Opening reads the whole file and pulls out the address and each zone's quoted text by
' plain string search. Saving rebuilds LOAD lines from the grid and address, adds seven day-name
' lines, and writes them only when the chosen file is named syssched.mnu. Grid cell events record
' the current row in EditIndex, which double-click uses to edit that row's description in an item
' dialog.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO

Public Class frmSchedulerCfg
    ''' <summary>
    ''' Row last entered or clicked; it starts at 0, so a double-click before any selection edits
    ''' the first row.
    ''' </summary>
    Dim EditIndex As Integer

    Private Function LoadMNUScheduler(ByVal fName As String) As Boolean
        Dim I As Integer
        Dim [iS] As Integer
        Dim iE As Integer
        Dim TempPage As String

        Dim MyFile As New StreamReader(fName)
        TempPage = MyFile.ReadToEnd
        MyFile.Close()
        ' The address is the text between "DFCKAddress," and the next ")"; for
        ' "LOAD(DFCKAddress,12);" the 12-character tag is skipped and "12" is taken.
        [iS] = InStr(TempPage, "DFCKAddress,", CompareMethod.Binary)
        iE = InStr([iS] + 1, TempPage, ")", CompareMethod.Binary)
        If ([iS] = 0) Or (iE = 0) Then
            Return False
        End If
        txtAddress.Text = Mid(TempPage, [iS] + 12, iE - [iS] - 12)
        ' Rows are filled in order and the function returns on the first missing zone or quote,
        ' leaving earlier rows updated and later ones unchanged.
        For I = 0 To dgvItems.RowCount - 1
            ' Only the first match counts, so "DFCKZone1" relies on zone 1 appearing before zone
            ' 10 in the file, as MNUPage writes it.
            [iS] = InStr(TempPage, "DFCKZone" & Format(I, ""), CompareMethod.Binary)
            If [iS] = 0 Then Return False
            ' The description is the text between the first pair of quotes after the zone tag.
            [iS] = InStr([iS], TempPage, """", CompareMethod.Binary)
            iE = InStr([iS] + 1, TempPage, """", CompareMethod.Binary)
            If ([iS] = 0) Or (iE = 0) Then
                Return False
            Else
                dgvItems(0, I).Value = Mid(TempPage, [iS] + 1, iE - [iS] - 1)
            End If
        Next

        Return True
    End Function

    Private Function MNUPage(ByVal fName As String) As String
        Dim I As Integer
        Dim TempPage As String

        TempPage = ""
        For I = 0 To dgvItems.RowCount - 1
            TempPage = TempPage & "LOAD(DFCKZone" & Format(I, "") & ",""" & Format(dgvItems(0, I).Value, "") & """);" & vbCrLf
        Next

        TempPage = TempPage & "LOAD(DFCKAddress," & txtAddress.Text & ");" & vbCrLf
    
        ' Day names come from localized messages 11 to 17, so the saved file uses the interface
        ' language at save time.
        TempPage = TempPage & "LOAD(Day0,""" & LMsg(11) & """);" & vbCrLf

        TempPage = TempPage & "LOAD(Day1,""" & LMsg(12) & """);" & vbCrLf
        TempPage = TempPage & "LOAD(Day2,""" & LMsg(13) & """);" & vbCrLf
        TempPage = TempPage & "LOAD(Day3,""" & LMsg(14) & """);" & vbCrLf

        TempPage = TempPage & "LOAD(Day4,""" & LMsg(15) & """);" & vbCrLf
        TempPage = TempPage & "LOAD(Day5,""" & LMsg(16) & """);" & vbCrLf
        TempPage = TempPage & "LOAD(Day6,""" & LMsg(17) & """);" & vbCrLf

        Return TempPage
    End Function

    Private Sub frmScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call SetLanguage("BDGraph", Me)

        ' Fixes the zone count at 15; loading and saving both loop over RowCount, so they handle
        ' zones 0 to 14.
        Me.dgvItems.RowCount = 15

    End Sub

    Private Sub dgvItems_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvItems.CellEnter
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub
    Private Sub dgvItems_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvItems.CellMouseDown
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItems.DoubleClick
        Dim NewDlg As New frmItem

        If EditIndex < 0 Then Exit Sub
        NewDlg.grpType.Enabled = False
        NewDlg.txtAddress.Enabled = False
        NewDlg.txtPoint.Enabled = False
        NewDlg.txtDescription.Text = Format(dgvItems(0, EditIndex).Value, "")

        ' The grid keeps its old text unless the dialog returns OK.
        If ShowDialogForm(NewDlg, "BDGraph") = Windows.Forms.DialogResult.OK Then
            dgvItems(0, EditIndex).Value = NewDlg.txtDescription.Text
        End If
    End Sub
   
    Private Sub smnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim I As Integer

        With dgvItems
            For I = 0 To .RowCount - 1
                .Item(0, I).Value = ""
            Next
        End With
        ' Resets the address to 1, the lowest value the address box allows.
        txtAddress.Text = "1"
    End Sub

    Private Sub smnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        ' The folder is set only once and then kept as the folder of the last opened file.
        If dlgOpen.InitialDirectory = "" Then
            dlgOpen.InitialDirectory = ChangeDir((GetProjectDir(UserMAPDir)), "\Maps", "\DFTouch2")
        End If

        dlgOpen.Filter = LMsg(111)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = "syssched.mnu"

        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            ' The result is not checked, so a failing search leaves whatever fields were filled
            ' before it.
            Call LoadMNUScheduler(dlgOpen.FileName)
        End If

    End Sub

    Private Sub smnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim nomefile As String
        Dim TempPage As String

        TempPage = ""
        dlgSave.InitialDirectory = ChangeDir((GetProjectDir(UserMAPDir)), "\Maps", "\DFTouch2")
        dlgSave.Filter = LMsg(111)
        dlgSave.FilterIndex = 1
        dlgSave.DefaultExt = ".mnu"
        dlgSave.FileName = "syssched.mnu"

        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The bare file name is taken after the last backslash and compared
            ' case-insensitively; "C:\X\SysSched.MNU" gives "syssched.mnu" and is saved, any other
            ' name only shows message 124.
            dlgSave.FileName = dlgSave.FileName.Replace("/", "\")
            nomefile = RightStr(dlgSave.FileName, Len(dlgSave.FileName) - InStrRev(dlgSave.FileName, "\"))
            If LCase(nomefile) = "syssched.mnu" Then
                nomefile = dlgSave.FileName
                TempPage = MNUPage(nomefile)
                If TempPage <> "" Then
                    Dim MyFile As New StreamWriter(nomefile)
                    MyFile.Write(TempPage)
                    MyFile.Close()
                End If
            Else
                MsgBox(LMsg(124), MsgBoxStyle.Critical, "BDGraph")
            End If
        End If
    End Sub

    Private Sub smnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is hidden rather than closed, with OK as its result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("ConfigurazioneZoneDFCKIII.html")
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Enter
        Dim CT As TextBox

        CT = sender
        CT.SelectAll()
        ' The flag lets the next mouse-down keep the whole text selected instead of placing the
        ' caret.
        TextSelect = True

    End Sub
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress.KeyPress
        ' Keys that InputDigit rejects are swallowed by marking the event handled.
        If InputDigit(Asc(e.KeyChar)) Then Exit Sub
        e.Handled = True
    End Sub
    Private Sub txtAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.LostFocus
        Dim txtItem As TextBox
        txtItem = sender
        ' Val gives 0 for empty or non-numeric text, which becomes "1"; "300" becomes "255".
        If CDbl(Val(txtItem.Text)) < 1 Then txtItem.Text = "1"
        If CDbl(Val(txtItem.Text)) > 255 Then txtItem.Text = "255"
    End Sub
    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseDown
        Dim CT As TextBox

        CT = sender
        ' Re-selects only on the first click after entering, then clears the flag so later clicks
        ' place the caret normally.
        If TextSelect Then CT.SelectAll()
        TextSelect = False
    End Sub

End Class

''' <summary>
''' Shows the animation list for the object being edited through modPublic.frmDialogOpener, which
''' owns the data; this form only forwards row indexes to it. Entering a cell highlights that row
''' and stores it in EditIndex, which the double-click and move handlers then act on. Every change
''' is followed by UpdateList to refresh the grid. The visibility and enable buttons apply a bit
''' mask chosen from the user combo to every row.
''' </summary>
Public Class frmList

#Region "Events Edit"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Clears every highlight so none stays marked after the dialog closes.
        For i = 0 To dgvProperties.RowCount - 1
            modPublic.frmDialogOpener.HiLight(i, False)
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' Modifica 1.1.0: Loads the correct Help
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' Only the WEBS and DFCP4 targets use the first help page; all other targets get the
        ' second one.
        If ProjectTarget = modPublic.Target.WEBS Or ProjectTarget = modPublic.Target.DFCP4 Then
            ShowHelp("ListaAnimazioni.html")
        Else
            ShowHelp("ListaAnimazioniDFTouch2.html")
        End If
    End Sub

    Private Sub btnSetVisible_Click(sender As Object, e As EventArgs) Handles btnSetVisible.Click
        Dim mask As Integer
        ' Indexes 1 to 5 each set one bit, 65536 through 1048576 (bits 16 to 20).
        Select Case cmbUsers.SelectedIndex
            Case 0
                ' 2031616 is 0x1F0000, the sum 65536+131072+262144+524288+1048576, so index 0
                ' covers all five single-user bits at once.
                mask = 2031616
            Case 1
                mask = 65536
            Case 2
                mask = 131072
            Case 3
                mask = 262144
            Case 4
                mask = 524288
            Case 5
                mask = 1048576
            Case Else
                ' Covers SelectedIndex -1 (no selection), where nothing is applied.
                Exit Sub
        End Select
        For i = 0 To dgvProperties.RowCount - 1
            modPublic.frmDialogOpener.SetVisible(i, mask)
        Next
        ' Refreshes the grid so it shows the new masks.
        frmDialogOpener.UpdateList(Me, False)
    End Sub

    Private Sub btnSetEnable_Click(sender As Object, e As EventArgs) Handles btnSetEnable.Click
        Dim mask As Integer
        Select Case cmbUsers.SelectedIndex
            Case 0
                ' 520093696 is 0x1F000000, the sum of the five bits below (16777216 to 268435456,
                ' bits 24 to 28). It uses the same index layout as the visibility masks, eight
                ' bits higher.
                mask = 520093696
            Case 1
                mask = 16777216
            Case 2
                mask = 33554432
            Case 3
                mask = 67108864
            Case 4
                mask = 134217728
            Case 5
                mask = 268435456
            Case Else
                Exit Sub
        End Select
        For i = 0 To dgvProperties.RowCount - 1
            modPublic.frmDialogOpener.SetEnable(i, mask)
        Next
        frmDialogOpener.UpdateList(Me, False)
    End Sub


    Private Sub dgvProperties_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProperties.CellEnter
        ' Empty List
        For i = 0 To dgvProperties.RowCount - 1
            modPublic.frmDialogOpener.HiLight(i, False)
        Next
        ' Highlights schedule
        modPublic.frmDialogOpener.HiLight(e.RowIndex, True)
        ' Later used by the double-click and move handlers, so they act on the last entered row.
        EditIndex = e.RowIndex
    End Sub

    ''' <summary>
    ''' Stays 0 until a cell is entered.
    ''' </summary>
    Private EditIndex As Integer

    Private Sub dgvProperties_DoubleClick(sender As Object, e As EventArgs) Handles dgvProperties.DoubleClick
        ' A blank first cell marks a row with nothing to edit, so it is skipped.
        If CStr(dgvProperties.Item(0, EditIndex).Value) <> "" Then
            ' Edit selected animation
            modPublic.frmDialogOpener.EditAnimation(EditIndex)
            ' Update List
            modPublic.frmDialogOpener.UpdateList(Me, False)
        End If
    End Sub

    Private Sub smnuEditMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles smnuEditMoveUp.Click
        ' Only element rows move; the rows after them (background, rotation map) are not elements.
        If EditIndex > 0 And EditIndex < modPublic.frmDialogOpener.AnimationNum Then
            ' Invert schedule with previous
            modPublic.frmDialogOpener.SwitchAnimations(EditIndex, EditIndex - 1)
            ' Lowlights schedule
            modPublic.frmDialogOpener.HiLiRow(Me, EditIndex, False)
            ' The selection follows the moved row.
            EditIndex -= 1
            ' Highlights schedule
            modPublic.frmDialogOpener.HiLiRow(Me, EditIndex, True)
            ' Update List
            modPublic.frmDialogOpener.UpdateList(Me, False)
        End If
    End Sub

    Private Sub smnuEditMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles smnuEditMoveDown.Click
        ' The last element row cannot move down. For example, with AnimationNum 3, index 2 stops
        ' here and index 1 swaps with 2.
        If EditIndex < modPublic.frmDialogOpener.AnimationNum - 1 Then
            ' Invert schedule with next
            modPublic.frmDialogOpener.SwitchAnimations(EditIndex, EditIndex + 1)
            ' Lowlights schedule
            modPublic.frmDialogOpener.HiLiRow(Me, EditIndex, False)
            EditIndex += 1
            ' Highlights schedule
            modPublic.frmDialogOpener.HiLiRow(Me, EditIndex, True)
            ' Update List
            modPublic.frmDialogOpener.UpdateList(Me, False)
        End If
    End Sub

#End Region

    Private Sub frmList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbUsers.Items.Clear()
        cmbUsers.Items.Add(LMsg(167))
        cmbUsers.Items.Add("Admin")
        cmbUsers.Items.Add("User1")
        cmbUsers.Items.Add("User2")
        cmbUsers.Items.Add("User3")
        cmbUsers.Items.Add("User4")
        ' Index 0 is selected by default, so the buttons apply the combined mask unless the user
        ' picks another entry.
        cmbUsers.SelectedIndex = 0
    End Sub

End Class

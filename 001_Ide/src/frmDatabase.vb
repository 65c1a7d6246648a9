' Links a grid of template rows to the open map windows. Entering a cell highlights that row's
' template on the map holding its file and remembers the column, which a later double-click sorts
' by in ascending order. OK clears highlights on every map and closes with an OK result.
Option Explicit On
Option Strict On

Public Class frmDatabase

    Private EditIndex As Integer
    ''' <summary>
    ''' Column of the last entered cell, written by CellEnter and read by the double-click sort.
    ''' </summary>
    Private EditCol As Integer

    Private Sub btnOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                Handles btnOK.Click
        'find all the maps and turn off any highlights
        Dim map As frmMap
        For Each map In mdiGraphics.MdiChildren
            map.DeHiLight()
        Next map

        ' Set before closing so the caller sees an OK result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub dgvProperties_CellEnter(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                Handles dgvProperties.CellEnter
        Dim filename As String
        Dim index As Integer
        Dim map As frmMap

        EditCol = e.ColumnIndex  'reset

        'turn on highlight of template
        filename = Format$(dgvProperties.Item(4, e.RowIndex).Value)
        ' Column 0 holds a one-based number, so a value of 3 selects Database(2).
        index = CInt(Val(dgvProperties.Item(0, e.RowIndex).Value)) - 1
        filename = Database(index).FileName

        'find the maps holding the template and highlight it
        For Each map In mdiGraphics.MdiChildren
            If map.FileName = Database(index).FileName Then
                ' Clearing first leaves only the newly entered template highlighted on that map.
                map.DeHiLight()
                map.HiLight(Database(index).AnimationNum, True)
                map.BringToFront()
            End If
        Next map

    End Sub

    Private Sub dgvProperties_CellClick(ByVal sender As System.Object,
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgvProperties.CellClick

    End Sub

    Private Sub dgvProperties_DoubleClick(ByVal sender As Object,
                                          ByVal e As System.EventArgs) _
            Handles dgvProperties.DoubleClick

        Dim column As DataGridViewColumn
        ' A column index of -1 has no column to sort by.
        If EditCol = -1 Then
            Exit Sub
        End If
        column = dgvProperties.Columns(EditCol)
        dgvProperties.Sort(column, System.ComponentModel.ListSortDirection.Ascending)
    End Sub


End Class

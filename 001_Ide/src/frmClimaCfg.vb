''' <summary>
''' Edits a fixed table of 32 zones, each a description and an address, and loads and saves it as a
''' text file of LOAD statements. The grid is the only data store: LoadMNUScheduler parses a file
''' into it, MNUPage turns it back into text, and the button handlers call them through the open and
''' save dialogs. EditIndex records the row last entered or clicked, so a later double-click knows
''' which row to edit in the item dialog.
''' </summary>
Public Class frmClimaCfg
    ''' <summary>
    ''' Set by the CellEnter and CellMouseDown handlers and read by the double-click handler. It
    ''' starts at 0, so row 0 is edited before any cell is selected.
    ''' </summary>
    Private EditIndex As Integer

    ''' <summary>
    ''' Reads the whole file, then fills each row in turn from its "DFCTZone" and "DFCTAddress."
    ''' entries. It returns False at the first entry it cannot find, and the rows already filled
    ''' keep their new values.
    ''' </summary>
    Private Function LoadMNUScheduler(ByVal fName As String) As Boolean
        Dim os As Integer
        Dim oe As Integer
        Dim strText As String
        Dim sReader = New IO.StreamReader(fName)

        strText = sReader.ReadToEnd
        sReader.Close()

        For i As Integer = 0 To dgvItems.RowCount - 1
            os = InStr(strText, "DFCTZone" & Format(i))
            If os = 0 Then Return False
            ' The description is the text between the first two double quotes after the zone name,
            ' so LOAD(DFCTZone3,"Hall") gives Hall.
            os = InStr(os, strText, """")
            oe = InStr(os + 1, strText, """")
            If os = 0 Or oe = 0 Then Return False
            Dim sItem As String = Mid(strText, os + 1, oe - os - 1)
            dgvItems.Item(0, i).Value = sItem

            ' An address is only parsed for a zone with a description. Otherwise the empty
            ' description is also written to the address column.
            If sItem <> "" Then
                os = InStr(strText, "DFCTAddress." & Format(i))
                ' The address is the text between the next comma and the next ")", so
                ' LOAD(DFCTAddress.3,120); gives 120.
                os = InStr(os + 1, strText, ",")
                oe = InStr(os + 1, strText, ")")
                If os = 0 Or oe = 0 Then Return False
                sItem = Mid(strText, os + 1, oe - os - 1)
            End If
            dgvItems.Item(1, i).Value = sItem

        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds one line per row with its zone and address LOAD statements, then seven Day0 to Day6
    ''' lines from messages 11 to 17.
    ''' </summary>
    Private Function MNUPage(ByVal fName As String) As String
        'carica strutture fisse per sys.mnu
        Dim strText As String = ""
        Dim i As Integer
        Dim nLastItem As Integer

        nLastItem = 0
        For i = 0 To dgvItems.RowCount - 1
            strText = strText & "LOAD(DFCTZone" & Format(i) & ",""" & Format(dgvItems.Item(0, i).Value) & """); "
            ' Val turns the address cell into a number, so an empty or non-numeric cell is saved
            ' as 0 and "12ab" is saved as 12.
            strText = strText & "LOAD(DFCTAddress." & Format(i) & "," & Format(Val(dgvItems.Item(1, i).Value)) & ");" & vbCrLf
        Next

        'schedule
        strText = strText & "LOAD(Day0,""" & LMsg(11) & """);" & vbCrLf
        strText = strText & "LOAD(Day1,""" & LMsg(12) & """);" & vbCrLf
        strText = strText & "LOAD(Day2,""" & LMsg(13) & """);" & vbCrLf
        strText = strText & "LOAD(Day3,""" & LMsg(14) & """);" & vbCrLf
        strText = strText & "LOAD(Day4,""" & LMsg(15) & """);" & vbCrLf
        strText = strText & "LOAD(Day5,""" & LMsg(16) & """);" & vbCrLf
        strText = strText & "LOAD(Day6,""" & LMsg(17) & """);" & vbCrLf

        Return strText
    End Function


    Private Sub frmClima_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' Loading and saving both loop over RowCount, so this count fixes the file to zones 0 to
        ' 31.
        dgvItems.RowCount = 32
    End Sub

    Private Sub dgvItems_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvItems.CellEnter
        If (e.RowIndex < 0) Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvItems.CellMouseDown
        If (e.RowIndex < 0) Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItems.DoubleClick
        Dim frmDlg As New frmItem

        ' Guards against a negative index; the cell handlers never store one because they skip
        ' header rows.
        If EditIndex < 0 Then Exit Sub
        With frmDlg
            .grpType.Enabled = False
            .txtPoint.Enabled = False
            .txtDescription.Text = Format(dgvItems.Item(0, EditIndex).Value)
            .txtAddress.Text = Format(dgvItems.Item(1, EditIndex).Value)

            ' The grid is only updated when the dialog returns OK. Cancelling leaves the row as it
            ' was.
            If ShowDialogForm(frmDlg, "BDGraph") = Windows.Forms.DialogResult.OK Then
                dgvItems.Item(0, EditIndex).Value = .txtDescription.Text
                dgvItems.Item(1, EditIndex).Value = .txtAddress.Text
            End If
        End With
        frmDlg.Dispose()
    End Sub

    Private Sub smnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        With dgvItems
            For i As Integer = 0 To .RowCount - 1
                .Item(0, i).Value = ""
                .Item(1, i).Value = ""
            Next
        End With
    End Sub

    Private Sub smnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If dlgOpen.InitialDirectory = "" Then
            dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2")
        End If

        dlgOpen.Filter = LMsg(111)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = "syszones.mnu"
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            Call LoadMNUScheduler(dlgOpen.FileName)
        End If
    End Sub

    Private Sub smnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sPos As String = ""

        Dim sName As String
        dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2")
        dlgSave.Filter = LMsg(111)
        dlgSave.FilterIndex = 1
        dlgSave.DefaultExt = ".mnu"
        dlgSave.FileName = "syszones.mnu"
        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dlgSave.FileName = dlgSave.FileName.Replace("/", "\")
            sName = RightStr(dlgSave.FileName, Len(dlgSave.FileName) - InStrRev(dlgSave.FileName, "\"))
            ' The compare ignores case, and only a file with this name is written. Any other name
            ' shows message 123 and nothing is saved.
            If LCase(sName) = "syszones.mnu" Then
                sName = dlgSave.FileName
                'salva solo stringhe non nulle
                sPos = MNUPage(sName)
                If sPos <> "" Then
                    Dim sWriter = New IO.StreamWriter(sName)
                    sWriter.Write(sPos)
                    sWriter.Close()
                End If
            Else
                MsgBox(LMsg(123), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "BDGraph")
            End If
        End If
    End Sub

    Private Sub smnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hides the form instead of closing it, so the grid contents stay for the next time it is
        ' shown.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("ConfigurazioneDFCT.html")
    End Sub
End Class

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Scenes of the web site (targets 0 and 3): ScenesNumber scenes, each with a name and up to
''' SceneItems items edited with frmItem. Saved into the site's scene folder: names.xml holds
''' &lt;sn_n&gt;name&lt;/sn_n&gt;, read by the exported pages, and scen&lt;n&gt;.xml one line per item,
''' e.g. &lt;AOa2c1p1&gt;RGB,Living room&lt;/AOa2c1p1&gt;: type, address, channel and point in the tag
''' as in Events.xml, then the option (None, RGB, RGBI, Goto) and the description.
''' </summary>
Public Class frmSceneCfg

    Private Structure t_SCENEITEM
        Dim Kind As String
        Dim Address As Integer
        Dim Channel As Integer
        Dim Point As Integer
        Dim ItemOption As String
        Dim Description As String
    End Structure

    ' Tag code and frmItem option of each item type.
    Private ReadOnly Kinds() As String = {"DO", "AO", "TP", "TR", "CT", "DV", "RI", "VP", "RA", "MW", "SP"}

    Private SceneName() As String
    Private SceneItem(,) As t_SCENEITEM
    Private EditIndex As Integer
    Private CurrentScene As Integer

    ''' <summary>
    ''' The scene folder sits inside the same Webs folder that frmWEB packs into the site image, so
    ''' saved scenes are included in the next build.
    ''' </summary>
    Private Function SceneDir() As String
        Return ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\scene"
    End Function

    ''' <summary>
    ''' Scene n's file, or names.xml for n = 0, named as the exported pages ask for them: target 0
    ''' pages load SCEN&lt;n&gt;.XML and NAMES.XML, target 3 pages scen&lt;n&gt;.xml and names.xml.
    ''' </summary>
    Private Function SceneFile(ByVal n As Integer) As String
        ' For example, n = 3 gives scen3.xml, or SCEN3.XML when ProjectTarget is 0.
        Dim f As String = IIf(n = 0, "names.xml", "scen" & Format(n) & ".xml")

        If ProjectTarget = 0 Then f = UCase(f)
        Return SceneDir() & "\" & f
    End Function

    ''' <summary>
    ''' The same mapping is used to show a type's caption in the grid and to check or read the type
    ''' in frmItem. Any code not listed, SP included, maps to the separator option.
    ''' </summary>
    Private Function KindOption(ByVal dlg As frmItem, ByVal kind As String) As RadioButton
        Select Case kind
            Case "DO" : Return dlg.optDO
            Case "AO" : Return dlg.optAO
            Case "TP" : Return dlg.optDFTP
            Case "TR" : Return dlg.optDFTR
            Case "CT" : Return dlg.optDFCT
            Case "DV" : Return dlg.optDFDV
            Case "RI" : Return dlg.optDF8RIT
            Case "VP" : Return dlg.optVirtual
            Case "RA" : Return dlg.optRegister
            Case "MW" : Return dlg.optMemory
            Case Else : Return dlg.optSeparator
        End Select
    End Function

    ''' <summary>
    ''' &amp; is escaped first so the &amp; of the entities added after it is not escaped again.
    ''' PlainText undoes &amp;amp; last, so "&amp;amp;lt;" returns as "&amp;lt;" and not "&lt;".
    ''' </summary>
    Private Function XMLText(ByVal s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

    Private Function PlainText(ByVal s As String) As String
        Return s.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
    End Function

#Region " files "

    ''' <summary>
    ''' Reallocating both arrays also empties every item slot. Sizes follow the current ScenesNumber
    ''' and SceneItems, so this must run before any index into them.
    ''' </summary>
    Private Sub ClearScenes()
        ReDim SceneName(ScenesNumber)
        ReDim SceneItem(ScenesNumber, SceneItems - 1)
        For n As Integer = 1 To ScenesNumber
            SceneName(n) = ""
        Next
    End Sub

    Private Sub LoadScenes()
        Dim i As Integer

        ClearScenes()
        ' Name tags outside 1 to ScenesNumber are ignored. A repeated tag overwrites the earlier
        ' one. The \1 backreference requires the closing tag to carry the same number.
        If File.Exists(SceneFile(0)) Then
            For Each m As Match In Regex.Matches(File.ReadAllText(SceneFile(0)), "<sn_(\d+)>([^<]*)</sn_\1>")
                i = Val(m.Groups(1).Value)
                If i >= 1 And i <= ScenesNumber Then SceneName(i) = PlainText(m.Groups(2).Value)
            Next
        End If
        For n As Integer = 1 To ScenesNumber
            If Not File.Exists(SceneFile(n)) Then Continue For
            i = 0
            ' Lines that do not match are skipped silently. The option ends at the first comma,
            ' and the description may hold commas but no '<' (saved escaped). For example,
            ' <DOa5c0p3>None,Hall</DOa5c0p3> gives DO, 5, 0, 3, None, Hall. Items fill slots in
            ' file order, and any beyond SceneItems are dropped.
            For Each m As Match In Regex.Matches(File.ReadAllText(SceneFile(n)), "<(\w\w)a(\d+)c(\d+)p(\d+)>([^,<]*),([^<]*)</\1a\2c\3p\4>")
                If i >= SceneItems Then Exit For
                SceneItem(n, i).Kind = m.Groups(1).Value
                SceneItem(n, i).Address = Val(m.Groups(2).Value)
                SceneItem(n, i).Channel = Val(m.Groups(3).Value)
                SceneItem(n, i).Point = Val(m.Groups(4).Value)
                SceneItem(n, i).ItemOption = m.Groups(5).Value
                SceneItem(n, i).Description = PlainText(m.Groups(6).Value)
                i = i + 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes names.xml and one scen&lt;n&gt;.xml per scene, empty scenes included, so every scene
    ''' button of the pages finds its file.
    ''' </summary>
    Private Sub SaveScenes()
        Dim dir As String = SceneDir()
        Dim out As String
        Dim n As Integer
        Dim i As Integer
        Dim tag As String

        If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)

        out = "<response>" & ControlChars.CrLf
        For n = 1 To ScenesNumber
            out = out & "<sn_" & Format(n) & ">" & XMLText(SceneName(n)) & "</sn_" & Format(n) & ">" & ControlChars.CrLf
        Next
        out = out & "</response>" & ControlChars.CrLf
        File.WriteAllText(SceneFile(0), out)

        For n = 1 To ScenesNumber
            out = "<response>" & ControlChars.CrLf
            For i = 0 To SceneItems - 1
                ' Empty slots are not written, so items close up on reload: items in rows 1 and 4
                ' come back in rows 1 and 2.
                If SceneItem(n, i).Kind = "" Then Continue For
                ' The tag is rebuilt from the fields, for example DO, 5, 0, 3 gives DOa5c0p3, so
                ' it matches the pattern LoadScenes reads. The option is written unescaped.
                tag = SceneItem(n, i).Kind & "a" & Format(SceneItem(n, i).Address) & "c" & Format(SceneItem(n, i).Channel) & "p" & Format(SceneItem(n, i).Point)
                out = out & "<" & tag & ">" & SceneItem(n, i).ItemOption & "," & XMLText(SceneItem(n, i).Description) & "</" & tag & ">" & ControlChars.CrLf
            Next
            out = out & "</response>" & ControlChars.CrLf
            File.WriteAllText(SceneFile(n), out)
        Next
    End Sub

#End Region

#Region " grid "

    ''' <summary>
    ''' A frmItem is created only to read the captions of its type options, and it is disposed at
    ''' the end.
    ''' </summary>
    Private Sub ShowScene(ByVal n As Integer)
        Dim dlg As New frmItem
        Dim i As Integer

        ' This is set before txtName.Text, so the TextChanged it raises stores the name back into
        ' this scene rather than the previous one.
        CurrentScene = n
        txtName.Text = SceneName(n)
        With dgvItems
            .RowCount = SceneItems
            For i = 0 To SceneItems - 1
                .Rows(i).HeaderCell.Value = Format(i + 1)
                If SceneItem(n, i).Kind = "" Then
                    .Item(0, i).Value = ""
                    .Item(1, i).Value = ""
                    .Item(2, i).Value = ""
                    Continue For
                End If
                .Item(0, i).Value = KindOption(dlg, SceneItem(n, i).Kind).Text
                ' The grid caption gets the option appended unless it is None, for example "<AO
                ' caption> RGB".
                If SceneItem(n, i).ItemOption <> "None" Then .Item(0, i).Value = .Item(0, i).Value & " " & SceneItem(n, i).ItemOption
                ' SP shows no address. VP, RA and MW show the address only. Every other type shows
                ' address:channel.point, for example 2:1.1.
                Select Case SceneItem(n, i).Kind
                    Case "SP" : .Item(1, i).Value = ""
                    Case "VP", "RA", "MW" : .Item(1, i).Value = Format(SceneItem(n, i).Address)
                    Case Else : .Item(1, i).Value = Format(SceneItem(n, i).Address) & ":" & Format(SceneItem(n, i).Channel) & "." & Format(SceneItem(n, i).Point)
                End Select
                .Item(2, i).Value = SceneItem(n, i).Description
            Next
        End With
        dlg.Dispose()
    End Sub

    Private Sub EditItem(ByVal i As Integer)
        Dim dlg As New frmItem
        ' Edits go into a copy of the slot, and the array is updated only on OK, so Cancel leaves
        ' the scene untouched. An empty slot opens the dialog with its own defaults.
        Dim it As t_SCENEITEM = SceneItem(CurrentScene, i)

        If it.Kind <> "" Then
            KindOption(dlg, it.Kind).Checked = True
            dlg.chkRGB.Checked = (it.ItemOption = "RGB")
            dlg.chkRGBI.Checked = (it.ItemOption = "RGBI")
            dlg.chkGoto.Checked = (it.ItemOption = "Goto")
            dlg.txtAddress.Text = Format(it.Address)
            dlg.txtChannel.Text = Format(it.Channel)
            dlg.txtPoint.Text = Format(it.Point)
            dlg.txtDescription.Text = it.Description
        End If

        If ShowDialogForm(dlg, "BDGraph") = Windows.Forms.DialogResult.OK Then
            ' Kind defaults to SP, so a checked separator, or no listed option checked, stores a
            ' separator. Non-numeric address, channel or point text gives 0 through Val. If
            ' several option boxes are checked, Goto wins over RGBI, and RGBI over RGB.
            it.Kind = "SP"
            For Each k As String In Kinds
                If KindOption(dlg, k).Checked Then it.Kind = k
            Next
            it.Address = Val(dlg.txtAddress.Text)
            it.Channel = Val(dlg.txtChannel.Text)
            it.Point = Val(dlg.txtPoint.Text)
            it.ItemOption = "None"
            If dlg.chkRGB.Checked Then it.ItemOption = "RGB"
            If dlg.chkRGBI.Checked Then it.ItemOption = "RGBI"
            If dlg.chkGoto.Checked Then it.ItemOption = "Goto"
            it.Description = dlg.txtDescription.Text
            SceneItem(CurrentScene, i) = it
            ShowScene(CurrentScene)
        End If
        dlg.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' The files are read again each time the dialog is shown, since the project may have changed.
    ''' </summary>
    Private Sub frmSceneCfg_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hiding, which does nothing. Because each showing reloads
        ' from the files, unsaved edits from a closed session are discarded. LoadScenes runs
        ' before the combo is refilled, so the arrays exist when its events call ShowScene.
        If Not Me.Visible Then Exit Sub
        CurrentScene = 0
        LoadScenes()
        cmbScene.Items.Clear()
        For n As Integer = 1 To ScenesNumber
            cmbScene.Items.Add(Format(n))
        Next
        EditIndex = 0
        cmbScene.SelectedIndex = 0
    End Sub

    Private Sub cmbScene_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScene.SelectedIndexChanged
        ' Combo index 0 is scene 1.
        ShowScene(cmbScene.SelectedIndex + 1)
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If CurrentScene > 0 Then SceneName(CurrentScene) = txtName.Text
    End Sub

    Private Sub dgvItems_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvItems.CellEnter
        ' Header cells report row -1 and are ignored. Mouse down and cell entry both track the
        ' row, so Edit and Delete act on the row last clicked or reached by keyboard.
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    Private Sub dgvItems_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvItems.CellMouseDown
        If e.RowIndex < 0 Then Exit Sub
        EditIndex = e.RowIndex
    End Sub

    ''' <summary>
    ''' The grid's double-click and the Edit button share this handler.
    ''' </summary>
    Private Sub dgvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItems.DoubleClick, btnEdit.Click
        If EditIndex < 0 Or EditIndex >= SceneItems Then Exit Sub
        EditItem(EditIndex)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If EditIndex < 0 Or EditIndex >= SceneItems Then Exit Sub
        ' A default structure has an empty Kind, so the row shows blank and SaveScenes omits it.
        SceneItem(CurrentScene, EditIndex) = New t_SCENEITEM
        ShowScene(CurrentScene)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' SceneDir is derived from a path containing \Maps. Without it, a message is shown and
        ' nothing is written.
        If InStr(GetProjectDir(UserMAPDir), "\Maps") = 0 Then
            MsgBox(LMsg(146), MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If
        SaveScenes()
        ' Setting DialogResult closes the dialog only after the files are written.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class

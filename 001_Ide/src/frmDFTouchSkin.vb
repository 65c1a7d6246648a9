Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Skins of the DFTouch2 panel: the pictures of the project's Skin folder. A picture can be added
''' (stored there as a bitmap), removed, and applied as the panel's system background
''' (DFTouch2\sysbkgr.bmp) through SetSysBackgroundImage.
''' </summary>
Public Class frmDFTouchSkin

    ''' <summary>
    ''' The folder is recomputed on every call from the current project folder, so it follows any
    ''' change of UserMAPDir.
    ''' </summary>
    Private Function SkinDir() As String
        Return ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Skin")
    End Function

    Private Sub ShowPreview()
        ' The previous preview bitmap is disposed before it is replaced, so repeated selections do
        ' not keep old images alive.
        If pctSkin.Image IsNot Nothing Then pctSkin.Image.Dispose()
        pctSkin.Image = Nothing
        If lstSkin.SelectedIndex < 0 Then Exit Sub
        pctSkin.Image = New Bitmap(PictureFile(SkinDir() & "\" & lstSkin.Text))
    End Sub

    Private Sub ListSkins()
        lstSkin.Items.Clear()
        ' lblFolder keeps the folder that was listed; the Activated handler compares against it to
        ' decide whether to list again.
        lblFolder.Text = SkinDir()
        If Directory.Exists(SkinDir()) Then
            Dim files() As String = Directory.GetFiles(SkinDir(), "*.bmp")
            ' Sorting without regard to case gives the list a stable order, whatever order the
            ' file system returns.
            Array.Sort(files, StringComparer.OrdinalIgnoreCase)
            For Each f As String In files
                lstSkin.Items.Add(Path.GetFileName(f))
            Next
        End If
        ' Items.Clear left SelectedIndex at -1, so selecting item 0 raises SelectedIndexChanged
        ' and shows its preview. An empty list calls ShowPreview directly to clear the old
        ' picture.
        If lstSkin.Items.Count > 0 Then lstSkin.SelectedIndex = 0 Else ShowPreview()
    End Sub

    Private Sub frmDFTouchSkin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The list is rebuilt only when the skin folder has changed while the form was inactive.
        If lblFolder.Text <> SkinDir() Then ListSkins()
    End Sub

    Private Sub frmDFTouchSkin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)
        ListSkins()
    End Sub

    Private Sub lstSkin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSkin.SelectedIndexChanged
        ShowPreview()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim bm As Bitmap
        Dim dest As String

        If Not Directory.Exists(SkinDir()) Then
            MsgBox(LMsg(146), MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If
        dlgOpen.Filter = LMsg(3)
        dlgOpen.FilterIndex = 1
        dlgOpen.FileName = ""
        If dlgOpen.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The panel shows bitmaps, so every skin is stored as .bmp.
        dest = SkinDir() & "\" & Path.GetFileNameWithoutExtension(dlgOpen.FileName) & ".bmp"
        ' The picture is copied into a separate bitmap, so the loaded one is released before the
        ' copy is written.
        bm = New Bitmap(PictureFile(dlgOpen.FileName))
        Dim skin As New Bitmap(bm)
        bm.Dispose()
        ' FileMode.Create overwrites a skin of the same name.
        Using fs As New FileStream(dest, FileMode.Create, FileAccess.Write)
            skin.Save(fs, ImageFormat.Bmp)
        End Using
        skin.Dispose()
        ListSkins()
        ' Selecting the new file by name shows its preview.
        lstSkin.SelectedItem = Path.GetFileName(dest)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lstSkin.SelectedIndex < 0 Then Exit Sub
        ' The preview is released before its file is deleted. ListSkins then selects the first
        ' remaining skin.
        If pctSkin.Image IsNot Nothing Then pctSkin.Image.Dispose()
        pctSkin.Image = Nothing
        File.Delete(SkinDir() & "\" & lstSkin.Text)
        ListSkins()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If lstSkin.SelectedIndex < 0 Then Exit Sub
        ' The DFTouch2 folder is located from UserMAPDir, not from the project folder used for
        ' skins.
        If Not Directory.Exists(ChangeDir(UserMAPDir, "\Maps", "\DFTouch2")) Then
            MsgBox(LMsg(146), MsgBoxStyle.Critical, "BDGraph")
            Exit Sub
        End If
        SetSysBackgroundImage(SkinDir() & "\" & lstSkin.Text)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class

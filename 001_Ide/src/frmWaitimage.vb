Imports System
Imports System.IO

''' <summary>
''' Three states: UseWaitImage False means disabled, True with an empty WaitImage means the null
''' image, and True with a name means that picture.
''' </summary>
Public Class frmWaitImage

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        'Ask user to select a WaitImage from the Image dir.
        'Then copy it into the web image dir and show it in the grpCurrent.BackgroundImage

        Dim WebDataDir As String
        Dim CPath As String
        Dim bm As Drawing.Image

        ' Computed only while unset, so later browses keep the same starting folder.
        If dlgOpen.InitialDirectory = "" Then
            dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\"
        End If
        dlgOpen.Filter = LMsg(3)
        dlgOpen.FilterIndex = 1
        If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            WaitImage = dlgOpen.SafeFileName
            If InStr(GetProjectDir(UserMAPDir), "\Maps") <> 0 Then
                WebDataDir = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs")
                CPath = WebDataDir & "\img\" & WaitImage

                ' A file of the same name already there is kept, not overwritten, and that one is
                ' previewed.
                If Not FileIO.FileSystem.FileExists(CPath) Then
                    FileIO.FileSystem.CopyFile(dlgOpen.FileName, CPath)
                End If

                ' Copying into a second Bitmap and disposing the first releases the lock GDI+
                ' holds on the file.
                bm = New Bitmap(PictureFile(CPath))
                grpCurrent.BackgroundImage = New Bitmap(bm)
                bm.Dispose()
                UseWaitImage = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' btnOk carries DialogResult OK, so the dialog closes after this applies the chosen option.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        'Use the selection in optDisable, optWaitImage or optNullImage and apply to UseWaitImage
        If optDisable.Checked Then
            UseWaitImage = False
        ElseIf optWaitImage.Checked Then
            ' With no picture chosen yet, ask for one again and keep the dialog open if none is picked.
            If WaitImage = "" Then btnBrowse_Click(Nothing, Nothing)
            If WaitImage = "" Then
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            End If
            UseWaitImage = True
        ElseIf optNullImage.Checked Then
            UseWaitImage = True
            ' Clearing the name is what makes the next load select the null option.
            WaitImage = ""
        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        'Shows Help about wait images

        Call ShowHelp("ImmaginediAttesa.html")
    End Sub

    Private Sub frmWaitImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load language, sets this form's radio buttons according to settings
        'Shows the current wait image
        Call SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        If UseWaitImage Then
            'Set up the correct default radio buttons
            If WaitImage = "" Then
                optNullImage.Checked = True
            Else
                ' Checking this raises optWaitImage_CheckedChanged, which loads the preview; the
                ' name is non-empty here, so no file dialog opens.
                optWaitImage.Checked = True
            End If
        Else
            optDisable.Checked = True
        End If

        If WaitImage <> "" Then
            Dim WebDataDir As String
            Dim CPath As String
            Dim bm As Drawing.Image
            'If WaitImage is set, and the file is found, then show it.

            WebDataDir = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\"
            CPath = WebDataDir & "\img\" & WaitImage

            If FileIO.FileSystem.FileExists(CPath) Then
                bm = New Bitmap(PictureFile(CPath))
                grpCurrent.BackgroundImage = New Bitmap(bm)
                bm.Dispose()
            End If
        End If

    End Sub


    Private Sub optWaitImage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optWaitImage.CheckedChanged
        'If optWaitImage is checked, then UseWaitImage is set to true, 
        'but if WaitImage = "" then browse for the image file and copy it into the web image directory

        Dim WebDataDir As String
        Dim CPath As String
        Dim bm As Drawing.Image

        If optWaitImage.Checked Then
            If WaitImage = "" Then
                ' With no name yet, choosing this option opens the file dialog straight away.
                btnBrowse_Click(Nothing, Nothing)
            Else
                WebDataDir = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\"
                CPath = WebDataDir & "\img\" & WaitImage

                If FileIO.FileSystem.FileExists(CPath) Then
                    bm = New Bitmap(PictureFile(CPath))
                    grpCurrent.BackgroundImage = New Bitmap(bm)
                    bm.Dispose()
                    UseWaitImage = True
                End If
            End If
        End If
    End Sub

    Private Sub optNullImage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNullImage.CheckedChanged
        If optNullImage.Checked Then
            'When optNullImage is selected, the Backgroundimage is cleared.
            grpCurrent.BackgroundImage = Nothing
        End If
    End Sub
End Class

' Shows picture libraries as horizontally scrolling strips of 48-pixel thumbnails and returns the
' one the user clicks to frmIconCfg. BuildLibrary fills rows 1 to 5 and 7 of the shared pctLibrary
' grid from folders under the application directory, then calls BuildCustomLibrary, which fills
' row 6 from the user folder under UserMAPDir; both report progress on frmWait. Hovering a picture
' writes its index, name and size into lblPictureFile, and the delete menu later parses that label
' text to find the user file to remove. The reload buttons dispose grid entries and rebuild either
' every row or only row 6, and each scroll bar pans its strip by 50 pixels per step.
Imports System.IO

Public Class frmLibrary

    Inherits System.Windows.Forms.Form

    ' Constant for user library
    Private Const IMAGE_SIZE As Integer = 48
    Private Const IMAGE_STEP As Integer = 50

    ' Memory library
    Private pctLibrary(7, 255) As PictureBox

    ''' <summary>
    ''' Fills row 6 only, from UserMAPDir plus ImageLocation(6), and does nothing if that folder is
    ''' missing. Unlike BuildLibrary it lists every file in the folder whatever UserImageType says.
    ''' It expects row 6 to be empty, which RebuildLibrary ensures, and it neither shows nor hides
    ''' frmWait itself.
    ''' </summary>
    Public Sub BuildCustomLibrary()
        ' Build the USER library
        Try
            Dim tmpImageList As Bitmap
            Dim tmpImagePath() As String

            ' Create the pictureboxes
            Dim g As Integer
            Dim p As Integer
            g = 6
            If FileIO.FileSystem.DirectoryExists(UserMAPDir & ImageLocation(g)) Then
                ' Get the directory info
                tmpImagePath = Directory.GetFiles(UserMAPDir & ImageLocation(g))

                ' Show info
                frmWait.lblID.Text = ImageLocation(g) & " (" & Format(tmpImagePath.Length, "") & ")"
                frmWait.Refresh()
                ' Clamped at 0 so an empty folder does not set a negative Maximum, which the
                ' ProgressBar rejects; with n files the bar runs 0 to n - 1, matching v.
                frmWait.pbWait.Maximum = Math.Max(tmpImagePath.Length - 1, 0)
                p = 0
                For v As Integer = 0 To tmpImagePath.Length - 1
                    ' Show info
                    frmWait.pbWait.Value = v

                    ' p counts only pictures that loaded, so failed files don't use up a column;
                    ' once 256 are stored the rest of the folder is ignored.
                    If p > UBound(pctLibrary, 2) Then Exit For

                    ' Mount the icon
                    pctLibrary(g, p) = New PictureBox
                    Try
                        ' The loaded bitmap is copied into a new Bitmap and then disposed, so the
                        ' image shown does not depend on the first object. Magenta becomes
                        ' transparent only when ProjectTarget is 1.
                        tmpImageList = New Bitmap(PictureFile(tmpImagePath(v)))
                        If ProjectTarget = 1 Then tmpImageList.MakeTransparent(Color.Magenta)
                        pctLibrary(g, p).Image = New Bitmap(tmpImageList)
                        tmpImageList.Dispose()

                        ' AccessibleName holds the bare file name,
                        ' AccessibleDescription holds the row number and Tag holds the file size
                        ' in bytes.
                        pctLibrary(g, p).AccessibleName = Path.GetFileName(tmpImagePath(v))
                        pctLibrary(g, p).AccessibleDescription = CStr(g)
                        pctLibrary(g, p).Tag = FileIO.FileSystem.GetFileInfo(tmpImagePath(v)).Length
                        pctLibrary(g, p).Top = 0
                        ' Boxes sit side by side 50 pixels apart, leaving a 2-pixel gap after each
                        ' 48-pixel box; the fourth picture (p = 3) starts at Left 150. The scroll
                        ' handler and MouseEnter both rely on this spacing.
                        pctLibrary(g, p).Left = p * IMAGE_STEP
                        pctLibrary(g, p).Width = IMAGE_SIZE
                        pctLibrary(g, p).Height = IMAGE_SIZE
                        ' Pictures larger than 48 pixels on either side are shrunk to fit the box;
                        ' smaller ones use AutoSize, which sizes the box to the picture instead of
                        ' stretching it.
                        If pctLibrary(g, p).Image.Height > IMAGE_SIZE Or pctLibrary(g, p).Image.Width > IMAGE_SIZE Then
                            pctLibrary(g, p).SizeMode = PictureBoxSizeMode.Zoom
                        Else
                            pctLibrary(g, p).SizeMode = PictureBoxSizeMode.AutoSize
                        End If
                        pctGroupUser.Controls.Add(pctLibrary(g, p))

                        AddHandler pctLibrary(g, p).Click, AddressOf pctLibrary_Click
                        AddHandler pctLibrary(g, p).MouseEnter, AddressOf pctLibrary_MouseEnter

                        ' Only user pictures get the popup, so the Delete item can only be reached
                        ' from row 6.
                        pctLibrary(g, p).ContextMenuStrip = Me.mnuPopup

                        p += 1

                    Catch
                        ' A file that can't be read as a picture leaves its slot empty and p
                        ' unchanged, so the next file reuses the same column.
                        pctLibrary(g, p) = Nothing
                    End Try
                Next
                ' The scroll range is one step per loaded picture, so 10 pictures give Maximum 9.
                ' LargeChange is how many 48-pixel boxes fit across the group, for example 6 for a
                ' group 300 pixels wide.
                hsbUser.Maximum = Math.Max(p - 1, 0)
                hsbUser.LargeChange = grpUser.Width \ IMAGE_SIZE

                ' Show the image
                grpUser.Text = GetProjectDir(UserMAPDir) & ImageLocation(g)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills rows 1 to 5 and 7 from folders under the application directory, listing only files
    ''' that match UserImageType, then builds the user row. It expects those rows to be empty, as
    ''' after construction or after btnReload_Click.
    ''' </summary>
    Public Sub BuildLibrary()
        ' Build the libraries
        ' Show info
        frmWait.Show()
        frmWait.Refresh()

        Try
            Dim tmpImageList As Bitmap
            Dim tmpImagePath() As String

            ' Create the pictureboxes
            Dim g As Integer
            Dim p As Integer
            ' Row 6 is skipped here because its files come from the user folder and
            ' BuildCustomLibrary loads them at the end.
            For g = 1 To 7
                If g <> 6 Then
                    ' Get the directory info. Content is the type image chosen.
                    tmpImagePath = Directory.GetFiles(My.Application.Info.DirectoryPath & ImageLocation(g), UserImageType)

                    ' Show info
                    frmWait.lblID.Text = ImageLocation(g) & " (" & Format(tmpImagePath.Length, "") & ")"
                    frmWait.Refresh()
                    frmWait.pbWait.Maximum = Math.Max(tmpImagePath.Length - 1, 0)
                    p = 0
                    For v As Integer = 0 To tmpImagePath.Length - 1
                        ' Show info
                        frmWait.pbWait.Value = v

                        If p > UBound(pctLibrary, 2) Then Exit For

                        ' Mount the icon
                        pctLibrary(g, p) = New PictureBox
                        Try
                            tmpImageList = New Bitmap(PictureFile(tmpImagePath(v)))
                            If ProjectTarget = 1 Then tmpImageList.MakeTransparent(Color.Magenta)
                            pctLibrary(g, p).Image = New Bitmap(tmpImageList)
                            tmpImageList.Dispose()

                            pctLibrary(g, p).AccessibleName = Path.GetFileName(tmpImagePath(v))
                            pctLibrary(g, p).AccessibleDescription = CStr(g)
                            pctLibrary(g, p).Tag = FileIO.FileSystem.GetFileInfo(tmpImagePath(v)).Length
                            pctLibrary(g, p).Top = 0
                            pctLibrary(g, p).Left = p * IMAGE_STEP
                            pctLibrary(g, p).Width = IMAGE_SIZE
                            pctLibrary(g, p).Height = IMAGE_SIZE
                            If pctLibrary(g, p).Image.Height > IMAGE_SIZE Or pctLibrary(g, p).Image.Width > IMAGE_SIZE Then
                                pctLibrary(g, p).SizeMode = PictureBoxSizeMode.Zoom
                            Else
                                pctLibrary(g, p).SizeMode = PictureBoxSizeMode.AutoSize
                            End If
                            ' Row 7 is placed in pctGroup6 and scrolled by hsb6, since row 6 has
                            ' its own pctGroupUser and hsbUser.
                            Select Case g
                                Case 1
                                    pctGroup1.Controls.Add(pctLibrary(g, p))
                                Case 2
                                    pctGroup2.Controls.Add(pctLibrary(g, p))
                                Case 3
                                    pctGroup3.Controls.Add(pctLibrary(g, p))
                                Case 4
                                    pctGroup4.Controls.Add(pctLibrary(g, p))
                                Case 5
                                    pctGroup5.Controls.Add(pctLibrary(g, p))
                                Case 7
                                    pctGroup6.Controls.Add(pctLibrary(g, p))
                            End Select

                            AddHandler pctLibrary(g, p).Click, AddressOf pctLibrary_Click
                            AddHandler pctLibrary(g, p).MouseEnter, AddressOf pctLibrary_MouseEnter

                            p += 1

                        Catch
                            pctLibrary(g, p) = Nothing
                        End Try
                    Next v
                    Select Case g
                        Case 1
                            hsb1.Maximum = Math.Max(p - 1, 0)
                            hsb1.LargeChange = grp1.Width \ IMAGE_SIZE
                        Case 2
                            hsb2.Maximum = Math.Max(p - 1, 0)
                            hsb2.LargeChange = grp2.Width \ IMAGE_SIZE
                        Case 3
                            hsb3.Maximum = Math.Max(p - 1, 0)
                            hsb3.LargeChange = grp3.Width \ IMAGE_SIZE
                        Case 4
                            hsb4.Maximum = Math.Max(p - 1, 0)
                            hsb4.LargeChange = grp4.Width \ IMAGE_SIZE
                        Case 5
                            hsb5.Maximum = Math.Max(p - 1, 0)
                            hsb5.LargeChange = grp5.Width \ IMAGE_SIZE
                        Case 7
                            hsb6.Maximum = Math.Max(p - 1, 0)
                            hsb6.LargeChange = grp6.Width \ IMAGE_SIZE
                    End Select
                End If
            Next g
        Catch
        End Try

        ' Build the user library
        frmWait.Refresh()
        ' An exception outside a single file, such as a folder that can't be listed, leaves the
        ' outer loop silently and the remaining rows stay empty; the user library is still built.
        BuildCustomLibrary()

        ' Hide info
        frmWait.Hide()
    End Sub

    ''' <summary>
    ''' Removes the user boxes from their container, then disposes and clears every entry of row 6
    ''' so BuildCustomLibrary starts again from column 0 on an empty row. It runs after a user file
    ''' is deleted or when only the user folder has changed.
    ''' </summary>
    Public Sub RebuildLibrary()
        ' Clear the image
        pctGroupUser.Controls.Clear()

        ' Create the pictureboxes
        For p As Integer = 0 To UBound(pctLibrary, 2)
            If pctLibrary(6, p) IsNot Nothing Then
                pctLibrary(6, p).Dispose()
                pctLibrary(6, p) = Nothing
            End If
        Next p

        BuildCustomLibrary()
    End Sub

    ''' <summary>
    ''' Applies bc to every strip, its group box and the preview, and fc to the group captions and
    ''' the file label, so the whole form switches scheme at once.
    ''' </summary>
    Public Sub SetColor(ByVal bc As System.Drawing.Color, ByVal fc As System.Drawing.Color)
        ' Set the background color
        pctGroup1.BackColor = bc
        pctGroup2.BackColor = bc
        pctGroup3.BackColor = bc
        pctGroup4.BackColor = bc
        pctGroup5.BackColor = bc
        pctGroup6.BackColor = bc
        pctGroupUser.BackColor = bc
        grp1.BackColor = bc
        grp2.BackColor = bc
        grp3.BackColor = bc
        grp4.BackColor = bc
        grp5.BackColor = bc
        grp6.BackColor = bc
        grpUser.BackColor = bc
        grpPreview.BackColor = bc

        ' Set the foreground color
        grp1.ForeColor = fc
        grp2.ForeColor = fc
        grp3.ForeColor = fc
        grp4.ForeColor = fc
        grp5.ForeColor = fc
        grp6.ForeColor = fc
        grpUser.ForeColor = fc
        grpPreview.ForeColor = fc
        lblPictureFile.ForeColor = fc
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the built library stays in memory for the next showing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Exit without change
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rows 1 to 7 are all disposed, including row 6, because BuildLibrary rebuilds the user row as
    ''' well. The form stays hidden while frmWait shows progress.
    ''' </summary>
    Private Sub btnReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReload.Click
        ' Reload
        Me.Visible = False

        ' Clear the image
        pctGroup1.Controls.Clear()
        pctGroup2.Controls.Clear()
        pctGroup3.Controls.Clear()
        pctGroup4.Controls.Clear()
        pctGroup5.Controls.Clear()
        pctGroup6.Controls.Clear()
        pctGroupUser.Controls.Clear()

        ' Create the pictureboxes
        For g As Integer = 1 To 7
            For p As Integer = 0 To UBound(pctLibrary, 2)
                If pctLibrary(g, p) IsNot Nothing Then
                    pctLibrary(g, p).Dispose()
                    pctLibrary(g, p) = Nothing
                End If
            Next
        Next

        ' Start build
        BuildLibrary()

        Me.Visible = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only the user row is rebuilt, so changes to the application folders or to the type filter
    ''' don't show until a full reload.
    ''' </summary>
    Private Sub btnReloadUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReloadUser.Click
        ' Reload
        Me.Visible = False

        ' Rebuild only user part
        RebuildLibrary()

        Me.Visible = True
        Me.Refresh()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Show help
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ' ProjectTarget 0 and 3 share one help page; every other target opens the second page.
            ShowHelp("ImmaginedaLibreria.html")
        Else
            ShowHelp("ImmaginedaLibreriaDFTouch2.html")
        End If
    End Sub

    ''' <summary>
    ''' Exits on a right click so that opening the popup does not also pick the picture. Otherwise
    ''' it hands frmIconCfg the PictureBox itself, so its Image, AccessibleName and Tag reach the
    ''' caller, and closes the dialog with OK.
    ''' </summary>
    Private Sub pctLibrary_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A right click also raises Click; it opens the Delete menu of a user picture instead.
        If TypeOf e Is MouseEventArgs AndAlso CType(e, MouseEventArgs).Button = MouseButtons.Right Then Exit Sub
        ' Return the image picked
        frmIconCfg.pctFromLibrary = CType(sender, PictureBox)

        ' Hide the form
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The index shown is Left / 50 + 1, so the box at Left 100 shows as 3, for example "3 -
    ''' icon.png (1234 bytes)". smnuPopupDelete_Click parses this exact form, so the label text and
    ''' the delete code must change together.
    ''' </summary>
    Private Sub pctLibrary_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Preview the image picked size and show some data
        Dim tmppctLibrary As PictureBox

        tmppctLibrary = CType(sender, PictureBox)
        lblPictureFile.Text = Format((tmppctLibrary.Left / IMAGE_STEP) + 1, "") & " - " & tmppctLibrary.AccessibleName & " (" & Format(tmppctLibrary.Tag, "") & " bytes)"

        grpPreview.BackgroundImage = tmppctLibrary.Image
    End Sub

    ''' <summary>
    ''' One handler serves all seven bars, told apart by control name. Shifting the strip left by
    ''' Value * 50 pixels brings picture Value + 1 to the left edge; Value 3, for example, moves the
    ''' strip to Left -150.
    ''' </summary>
    Private Sub hsbLamps_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsb1.ValueChanged, hsb2.ValueChanged, hsb3.ValueChanged, hsb4.ValueChanged, hsb5.ValueChanged, hsb6.ValueChanged, hsbUser.ValueChanged
        ' Position the image
        Dim tmpScroll As HScrollBar

        tmpScroll = CType(sender, HScrollBar)
        ' Values outside Minimum to Maximum leave the strip where it is.
        If tmpScroll.Value <= tmpScroll.Maximum Then
            If tmpScroll.Value >= tmpScroll.Minimum Then
                Select Case CType(sender, HScrollBar).Name
                    Case "hsb1"
                        pctGroup1.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsb2"
                        pctGroup2.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsb3"
                        pctGroup3.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsb4"
                        pctGroup4.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsb5"
                        pctGroup5.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsb6"
                        pctGroup6.Left = -tmpScroll.Value * IMAGE_STEP
                    Case "hsbUser"
                        pctGroupUser.Left = -tmpScroll.Value * IMAGE_STEP
                End Select
            End If
        End If
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Checking a radio button raises optType_CheckedChanged when its state changes, and that
    ''' handler writes the button's AccessibleDescription back into UserImageType.
    ''' </summary>
    Private Sub frmLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Translate
        SetLanguage("BDGraph", Me, Nothing, Nothing, mnuPopup, Nothing, Nothing)

        ' Radio button
        Select Case UserImageType
            Case "*.gif"
                optTypeGIF.Checked = True
            Case "*.png"
                optTypePNG.Checked = True
            Case "*.jpg"
                optTypeJPG.Checked = True
            Case "*.ico"
                optTypeICO.Checked = True
            Case "*.bmp"
                optTypeBMP.Checked = True
            Case Else
                optTypeAll.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Each type button carries its search pattern in AccessibleDescription. A new pattern affects
    ''' only the next BuildLibrary run and never the user row, which lists all files.
    ''' </summary>
    Private Sub optType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTypeJPG.CheckedChanged, optTypeBMP.CheckedChanged, optTypeGIF.CheckedChanged, optTypeICO.CheckedChanged, optTypePNG.CheckedChanged, optTypeAll.CheckedChanged
        ' Set the search string
        UserImageType = CType(sender, RadioButton).AccessibleDescription
    End Sub

    ''' <summary>
    ''' Works on the picture last hovered, since only MouseEnter updates lblPictureFile. For "3 -
    ''' icon.png (1234 bytes)", InStrRev finds " (" at 13, so 12 is passed to LeftStr; InStr finds "
    ''' - " at 2, so 12 - 2 - 2 = 8 is passed to RightStr, the length of "icon.png". Searching for
    ''' the last " (" and the first " - " lets a name contain either sequence.
    ''' </summary>
    Private Sub smnuPopupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnuPopupDelete.Click
        ' Delete the selected file
        Dim tmpFileName As String

        tmpFileName = lblPictureFile.Text
        tmpFileName = LeftStr(tmpFileName, InStrRev(tmpFileName, " (") - 1)
        tmpFileName = RightStr(tmpFileName, Len(tmpFileName) - InStr(tmpFileName, " - ") - 2)

        ' The name is joined to the user folder, which is where row 6 was loaded from.
        tmpFileName = UserMAPDir & ImageLocation(6) & tmpFileName

        If FileIO.FileSystem.FileExists(tmpFileName) Then
            Try
                ' After a successful delete only row 6 is rebuilt; if the delete fails, message
                ' 106 is shown and the library is left as it was.
                FileIO.FileSystem.DeleteFile(tmpFileName)
                RebuildLibrary()
            Catch
                MsgBox(LMsg(106), MsgBoxStyle.Critical, "BDGraph")
            End Try
        End If
    End Sub

    Private Sub optColorDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optColorDefault.CheckedChanged
        ' Default follows the system control colors; the other options pair a background with a
        ' contrasting text color.
        SetColor(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.ControlText)
    End Sub

    Private Sub optColorWhite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optColorWhite.CheckedChanged
        SetColor(Color.White, Color.Black)
    End Sub

    Private Sub optColorBlack_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optColorBlack.CheckedChanged
        SetColor(Color.Black, Color.White)
    End Sub

    Private Sub optColorGray_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optColorGray.CheckedChanged
        SetColor(Color.Gray, Color.Black)
    End Sub
End Class

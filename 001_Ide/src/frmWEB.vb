Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions

''' <summary>
''' Builds the site image of the web module: the project's Webs folder packed into one .bin file
''' in the project's Bin folder, in the layout frmReverseSite reads back. 256-byte header (the
''' 16-byte signature at 0 and 240, FAT offset at 16, entry size at 20, file area offset at 22, site
''' name at 32); the FAT of 64-byte entries, each folder's entries in a row closed by an end entry
''' (flag 255), a folder entry pointing at its first child (address = index * 64); the file area,
''' gzip entries ending with their unzipped length; the site name and the signature at the end.
''' </summary>
Public Class frmWEB

    Private Const ENTRYSIZE As Integer = 64
    Private Const HEADERSIZE As Integer = 256
    ' Folders nested deeper than this cannot be walked back by frmReverseSite.
    Private Const MAXDEPTH As Integer = 6

    Private FATRecord() As t_ENTRY
    Private EntryNum As Integer
    Private FileArea As MemoryStream

    Private Function WebsDir() As String
        Return ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs")
    End Function

    Private Function SignatureByte(ByVal i As Integer) As Byte
        Return (15 - i) * 16 + i
    End Function

    ''' <summary>
    ''' A text file holding a ~name~ or ~XX(a,c,p)~ token is filled in by the module's web server
    ''' when served (DYN), so it is stored as it is.
    ''' </summary>
    Private Function IsDynamic(ByVal ext As String, ByVal data() As Byte) As Boolean
        Select Case LCase(ext)
            Case "htm", "html", "xml", "js", "css", "txt", "cgi"
                Return Regex.IsMatch(System.Text.Encoding.GetEncoding(28591).GetString(data), "~\w+(\([^~\r\n]*\))?~")
        End Select
        Return False
    End Function

    Private Function GZip(ByVal data() As Byte) As Byte()
        Dim mStream As New MemoryStream
        Using compressStream As New GZipStream(mStream, CompressionMode.Compress, True)
            compressStream.Write(data, 0, data.Length)
        End Using
        Return mStream.ToArray
    End Function

    Private Function NewEntry(ByVal flag As Byte) As Integer
        ReDim Preserve FATRecord(EntryNum)
        FATRecord(EntryNum).Flag = flag
        FATRecord(EntryNum).FileName = New Byte(51) {}
        FATRecord(EntryNum).FileExt = New Byte(3) {}
        EntryNum = EntryNum + 1
        Return EntryNum - 1
    End Function

    ''' <summary>
    ''' Puts the folders and files of dir into consecutive entries, then the contents of each
    ''' sub-folder after them. Folders come first: frmReverseSite creates the site folder only
    ''' while making a sub-folder. Names that do not fit the entry are skipped and listed.
    ''' </summary>
    Private Function AddFolder(ByVal dir As String, ByVal depth As Integer) As Boolean
        Dim slots As New List(Of Integer)
        Dim folders As New List(Of String)
        Dim name As String
        Dim ext As String
        Dim i As Integer
        Dim n As Integer

        Dim files() As String = Directory.GetFiles(dir)
        Dim subs() As String = Directory.GetDirectories(dir)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)
        Array.Sort(subs, StringComparer.OrdinalIgnoreCase)

        For Each d As String In subs
            name = Path.GetFileName(d)
            If Len(name) > 52 Or depth >= MAXDEPTH Then
                lstFiles.Items.Add("- " & Mid(d, Len(WebsDir()) + 2) & "\")
                Continue For
            End If
            n = NewEntry(1)
            StringToByteArray(name, FATRecord(n).FileName)
            slots.Add(n)
            folders.Add(d)
        Next
        For Each f As String In files
            name = Path.GetFileName(f)
            ext = ""
            If InStrRev(name, ".") > 1 Then
                ext = Mid(name, InStrRev(name, ".") + 1)
                name = LeftStr(name, InStrRev(name, ".") - 1)
            End If
            If Len(name) > 52 Or Len(ext) > 4 Then
                lstFiles.Items.Add("- " & Mid(f, Len(WebsDir()) + 2))
                Continue For
            End If

            Dim raw() As Byte = File.ReadAllBytes(f)
            Dim stored() As Byte = raw
            n = NewEntry(0)
            If IsDynamic(ext, raw) Then
                FATRecord(n).Flag = 4
            Else
                Dim zipped() As Byte = GZip(raw)
                If zipped.Length < raw.Length Then
                    FATRecord(n).Flag = 2
                    stored = zipped
                End If
            End If
            If FileArea.Length + stored.Length > &HFFFFFF Then
                lblStatus.Text = LMsg(165) & Mid(f, Len(WebsDir()) + 2)
                Return False
            End If
            StringToByteArray(name, FATRecord(n).FileName)
            StringToByteArray(ext, FATRecord(n).FileExt)
            FATRecord(n).Address = FileArea.Length
            FATRecord(n).FileLen = stored.Length
            FATRecord(n).UnzippedFileLen = raw.Length
            FileArea.Write(stored, 0, stored.Length)
            lstFiles.Items.Add(Mid(f, Len(WebsDir()) + 2) & "   " & Format(raw.Length) & " > " & Format(stored.Length) & IIf(FATRecord(n).Flag = 2, "   ZIP", IIf(FATRecord(n).Flag = 4, "   DYN", "")))
        Next

        NewEntry(255)

        For i = 0 To folders.Count - 1
            FATRecord(slots(i)).Address = EntryNum * ENTRYSIZE
            If Not AddFolder(folders(i), depth + 1) Then Return False
        Next
        Return True
    End Function

    Private Sub PutLE(ByVal b() As Byte, ByVal offset As Integer, ByVal value As Integer, ByVal size As Integer)
        Dim i As Integer
        For i = 0 To size - 1
            b(offset + i) = (value >> (8 * i)) And &HFF
        Next
    End Sub

    ''' <summary>
    ''' Packs the Webs folder into fName. Returns False, with the reason in lblStatus, when it
    ''' cannot.
    ''' </summary>
    Public Function BuildSite(ByVal fName As String) As Boolean
        Dim header(HEADERSIZE - 1) As Byte
        Dim siteName(47) As Byte
        Dim fat() As Byte
        Dim i As Integer
        Dim j As Integer

        EntryNum = 0
        FATRecord = Nothing
        FileArea = New MemoryStream
        lstFiles.Items.Clear()
        If Not AddFolder(WebsDir(), 0) Then Return False

        fat = New Byte(EntryNum * ENTRYSIZE - 1) {}
        For i = 0 To EntryNum - 1
            If FATRecord(i).Flag <> 255 Then
                PutLE(fat, i * ENTRYSIZE + 1, FATRecord(i).Address, 3)
                PutLE(fat, i * ENTRYSIZE + 4, FATRecord(i).FileLen, 3)
                Array.Copy(FATRecord(i).FileName, 0, fat, i * ENTRYSIZE + 8, 52)
                Array.Copy(FATRecord(i).FileExt, 0, fat, i * ENTRYSIZE + 60, 4)
            End If
            fat(i * ENTRYSIZE + 7) = FATRecord(i).Flag
        Next

        StringToByteArray(Path.GetFileNameWithoutExtension(fName), siteName)
        For j = 0 To 15
            header(j) = SignatureByte(j)
            header(240 + j) = SignatureByte(j)
        Next
        PutLE(header, 16, HEADERSIZE, 4)
        PutLE(header, 20, ENTRYSIZE, 2)
        PutLE(header, 22, HEADERSIZE + fat.Length, 4)
        Array.Copy(siteName, 0, header, 32, 48)

        Using fs As New FileStream(fName, FileMode.Create, FileAccess.Write)
            fs.Write(header, 0, header.Length)
            fs.Write(fat, 0, fat.Length)
            FileArea.WriteTo(fs)
            fs.Write(siteName, 0, siteName.Length)
            fs.Write(header, 240, 16)
        End Using
        Return True
    End Function

    Private Sub frmWEB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim root As String

        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)
        txtSource.Text = WebsDir()
        ' The image is named after the project folder: C:\Home\Maps gives C:\Home\Bin\Home.bin.
        If InStr(GetProjectDir(UserMAPDir), "\Maps") <> 0 Then
            root = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "")
            txtFile.Text = root & "\Bin\" & RightStr(root, Len(root) - InStrRev(root, "\")) & ".bin"
        End If
        lblStatus.Text = ""
    End Sub

    Private Sub btnBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuild.Click
        If InStr(GetProjectDir(UserMAPDir), "\Maps") = 0 OrElse Not Directory.Exists(WebsDir()) Then
            lblStatus.Text = LMsg(164) & txtSource.Text
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Try
            If Not Directory.Exists(Path.GetDirectoryName(txtFile.Text)) Then Directory.CreateDirectory(Path.GetDirectoryName(txtFile.Text))
            If BuildSite(txtFile.Text) Then lblStatus.Text = LMsg(121) & " " & txtFile.Text
        Catch ex As Exception
            lblStatus.Text = ex.Message
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class

Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The program's start (My.MyApplication shows the splash, then mdiGraphics) and the map file
''' layout that frmMap writes and frmTree reads.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class StartTests

    Private Shared Function XDo(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s.Trim()
    End Function

    ''' <summary>
    ''' Ide.exe runs as the user starts it; File, Exit closes the main window, which saves
    ''' BDGraph.ini and ends the program. mdiGraphics' closing ends the process, so it runs apart.
    ''' </summary>
    <Test()> _
    Public Sub MainWindowOpensAndCloses()
        Dim exe As String = GetType(mdiGraphics).Assembly.Location
        Dim ini As String = Path.Combine(Path.GetDirectoryName(exe), "BDGraph.ini")
        Dim win As String = ""
        If File.Exists(ini) Then File.Delete(ini)

        Dim ide As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .WorkingDirectory = Path.GetDirectoryName(exe)})
        Try
            ' The splash may share the title for a moment; a message box would stay.
            For i As Integer = 1 To 120
                Thread.Sleep(500)
                win = XDo("search --name ""^BDGraph$""")
                If (win <> "" AndAlso Not win.Contains(ControlChars.Lf)) OrElse ide.HasExited Then Exit For
            Next
            Assert.IsFalse(ide.HasExited, "the program ended at start")
            Assert.IsFalse(win = "" OrElse win.Contains(ControlChars.Lf), "one main window and no message box: " & win)
            Assert.AreEqual("", XDo("search --name ""BDGRAPH ERROR"""), "error dialog")

            ' File, Exit; again if the menu was not open yet when x came.
            XDo("mousemove --window " & win & " 400 300 click 1")
            For i As Integer = 1 To 6
                XDo("key Escape alt+f")
                Thread.Sleep(500)
                XDo("key x")
                If ide.WaitForExit(5000) Then Exit For
            Next
            Assert.IsTrue(ide.HasExited, "the program did not end")
            Assert.AreEqual(0, ide.ExitCode)
            StringAssert.Contains("ProjectTarget=0", File.ReadAllText(ini))
        Finally
            If Not ide.HasExited Then ide.Kill()
            File.Delete(ini)
        End Try
    End Sub

    ''' <summary>
    ''' Two elements saved by frmMap give a 256-byte header and two 512-byte records; frmTree
    ''' finds in them the page the link element names.
    ''' </summary>
    <Test()> _
    Public Sub MapFileLayout()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "start" & Guid.NewGuid().ToString("N"), "Maps")
        Dim fName As String = dir.Replace("/", "\") & "\index.bdm"
        Directory.CreateDirectory(dir)

        Dim map As New frmMap
        map.Show()
        For Each link As String In New String() {"page2", "page3"}
            modPublic.NewAnimation = Blank()
            With modPublic.NewAnimation
                .ModuleID = &H60
                .Flag = &H2
                .TextFontSize = 10
                modPublic.StringToByteArray("Arial", .TextFontName)
                modPublic.StringToByteArray(link, .IconOffText)
            End With
            modPublic.SetDescription(link, modPublic.NewAnimation)
            map.AddAnimation()
        Next
        map.SaveMAPFile(fName)
        map.Dispose()

        Assert.AreEqual(256 + 2 * 512, New FileInfo(Path.Combine(dir, "index.bdm")).Length)
        Dim tree As New frmTree
        Dim root As New TreeNode("index")
        Assert.IsTrue(tree.ScanMAPFile(fName, root))
        Assert.AreEqual(2, root.Nodes.Count)
        Assert.AreEqual("page3", root.Nodes(1).Text)
        tree.Dispose()
        Directory.Delete(Path.GetDirectoryName(dir), True)
    End Sub

End Class

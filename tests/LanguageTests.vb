Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The shipped language file, the language kept in BDGraph.ini and the error report.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class LanguageTests

    ''' <summary>
    ''' Every N="text" line of an English file must be LMsg(N) in English (a number out of order
    ''' would cut the entries above it), and in Italian, the language of the first start, the
    ''' Italian file's line with the same N: each English message has its Italian twin.
    ''' </summary>
    <Test()> _
    Public Sub ShippedMessagesAreWhatLMsgReturns()
        For Each name As String In {"DXPDriver", "BDGraph"}
            Dim uk As Dictionary(Of Integer, String) = Shipped(name & "-UK.txt")
            Dim it As Dictionary(Of Integer, String) = Shipped(name & "-IT.txt")
            Assert.Greater(uk.Count, 10, name)
            For Each l As Byte In {modLanguage.L_ENGLISH, modLanguage.L_ITALIAN}
                modLanguage.Language = l
                modLanguage.SetLanguage(name, Nothing)
                For Each n As Integer In uk.Keys
                    Assert.IsTrue(it.ContainsKey(n), name & "-IT.txt lacks " & n)
                    Assert.AreEqual(If(l = modLanguage.L_ENGLISH, uk, it)(n), modLanguage.LMsg(n), name & " " & n)
                Next
            Next
        Next
    End Sub

    Private Shared Function Shipped(ByVal file As String) As Dictionary(Of Integer, String)
        Dim d As New Dictionary(Of Integer, String)
        For Each l As String In IO.File.ReadAllLines(Path.Combine(My.MyProject.Application.Info.DirectoryPath, "Language", file))
            If l.Contains("=""") AndAlso Not l.StartsWith(";") Then d.Add(CInt(Val(l)), l.Split(""""c)(1))
        Next
        Return d
    End Function

    <Test()> _
    Public Sub LanguageIsSavedAndReadBack()
        Dim ini As String = Path.Combine(My.MyProject.Application.Info.DirectoryPath, "BDGraph.ini")
        Try
            modLanguage.Language = modLanguage.L_GERMAN
            modFiles.SaveINIFile()
            modLanguage.Language = modLanguage.L_ITALIAN
            modFiles.LoadINIFile()
            Assert.AreEqual(modLanguage.L_GERMAN, modLanguage.Language)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    ''' <summary>
    ''' The handler shows frmErrorHandler with the error; Continue returns to the caller.
    ''' </summary>
    <Test()> _
    Public Sub ErrorHandlerShowsTheError()
        Dim seen As String = Nothing
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is frmErrorHandler Then
                                       t.Stop()
                                       seen = DirectCast(f, frmErrorHandler).rtbError.Text
                                       DirectCast(f, frmErrorHandler).btnContinue.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Call New ThreadExceptionHandler().Application_ThreadException(Nothing, New ThreadExceptionEventArgs(New InvalidOperationException("probe 42")))
        t.Dispose()
        StringAssert.Contains("probe 42", seen)
    End Sub

End Class

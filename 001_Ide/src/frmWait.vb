''' <summary>
''' Shows a wait form that loads the "BDGraph" language texts when it opens and is set to stay on
''' top of other windows each time it is activated.
''' </summary>
Public Class frmWait

    Private Sub frmWait_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.TopMost = True
    End Sub


    Private Sub frmWait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)


    End Sub

End Class

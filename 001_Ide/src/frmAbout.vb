''' <summary>
''' About dialog whose load step localizes its captions and then shows the application and driver
''' versions. A timer scrolls a panel leftward in a loop. The link labels and the two store pictures
''' open a web page, a mail link or an app store page through the shell.
''' </summary>
Public Class frmAbout

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub tmrScroll_Tick(sender As System.Object, e As System.EventArgs) Handles tmrScroll.Tick
        ' Each tick moves the panel one pixel left.
        pnlScroll.Left = pnlScroll.Left - 1
        ' The panel wraps only once it is wholly off the left edge: with width 200, it wraps at
        ' Left = -201 and jumps to pctMain's right edge.
        If pnlScroll.Left < (0 - pnlScroll.Width) Then pnlScroll.Left = pctMain.Width
    End Sub

    Private Sub lklWebsite_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklWebsite.LinkClicked
        System.Diagnostics.Process.Start("http://www.norrabex.example")
    End Sub

    Private Sub lklEmail_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklEmail.LinkClicked
        System.Diagnostics.Process.Start("mailto:support@norrabex.example")
    End Sub

    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' Visualizza Versione del modulo e del Driver
        lblVersion.Text = "Ver. " & Application.ProductVersion
        lblDriverVersion.Text = DXPDriver.clsDriver.Version
    End Sub

    ''' <summary>
    ''' One handler serves both pctStore and pctApp clicks.
    ''' </summary>
    Private Sub pctStore_Click(sender As System.Object, e As System.EventArgs) Handles pctStore.Click, pctApp.Click
        ' Visualizza pagina web di Norrabex su app store
        Select Case Language
            ' A Language value of 0 opens one regional store page; any other value falls to the
            ' second page.
            Case 0
                System.Diagnostics.Process.Start("https://itunes.apple.com/it/app/iteledomino/id837192192?mt=8&uo=4")
            Case Else
                System.Diagnostics.Process.Start("https://itunes.apple.com/gb/app/iteledomino/id837192192?mt=8&uo=4")
        End Select
    End Sub

End Class

''' <summary>
''' Lets the user pick one of six interface languages, either with the radio buttons or by clicking
''' the matching picture. Both paths end in ChooseLanguage with an index from 0 to 5 in the order
''' Ita, Eng, Chi, Fra, Ger, Spa. ChooseLanguage stores that index in the shared Language value and
''' re-applies the text to this form, the main MDI form, every MDI child, the visible auxiliary
''' forms and the driver. On load, the radio button matching the current Language is checked and
''' this form is translated.
''' </summary>
Public Class frmLanguage

    ' ***************************************************************************
    ' * CHIUDE LA SCHERMATA
    ' ***************************************************************************
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' ------------
        Me.Close()
        ' ------------
    End Sub

    ' ***************************************************************************
    ' * HELP DI QUESTA FINESTRA
    ' ***************************************************************************
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' ------------
        Call ShowHelp("Lingua.html")
        ' ------------ 
    End Sub

    ' ***************************************************************************
    ' * SETTA IL NUOVO LINGUAGGIO SELEZIONANDO LA RADIOBOX
    ' ***************************************************************************
    Private Sub optLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIta.Click, optEng.Click, optChi.Click, optFra.Click, optGer.Click, optSpa.Click
        ' ------------
        Select Case DirectCast(sender, RadioButton).Name
            ' ------------
            Case optIta.Name
                ' The indices follow the order Ita, Eng, Chi, Fra, Ger, Spa, and pctLanguage_Click
                ' and frmLanguage_Load use the same mapping, so all three must change together.
                Call ChooseLanguage(0)

            Case optEng.Name
                Call ChooseLanguage(1)

            Case optChi.Name
                Call ChooseLanguage(2)

            Case optFra.Name
                Call ChooseLanguage(3)

            Case optGer.Name
                Call ChooseLanguage(4)

            Case optSpa.Name
                Call ChooseLanguage(5)

        End Select
        ' ------------
    End Sub

    ' ***************************************************************************
    ' * SETTA IL NUOVO LINGUAGGIO SELEZIONANDO L'IMMAGINE
    ' ***************************************************************************
    Private Sub pctLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctIta.Click, pctEng.Click, pctChi.Click, pctFra.Click, pctGer.Click, pctSpa.Click
        ' ------------
        Select Case DirectCast(sender, PictureBox).Name
            ' ------------
            Case pctIta.Name
                ' Setting Checked by code keeps the radio buttons in step with the clicked
                ' picture, but it does not raise the radio button's Click event, so ChooseLanguage
                ' is still called explicitly.
                optIta.Checked = True
                Call ChooseLanguage(0)

            Case pctEng.Name
                optEng.Checked = True
                Call ChooseLanguage(1)

            Case pctChi.Name
                optChi.Checked = True
                Call ChooseLanguage(2)

            Case pctFra.Name
                optFra.Checked = True
                Call ChooseLanguage(3)

            Case pctGer.Name
                optGer.Checked = True
                Call ChooseLanguage(4)

            Case pctSpa.Name
                optSpa.Checked = True
                Call ChooseLanguage(5)

        End Select
        ' ------------
    End Sub

    ' ***************************************************************************
    ' * ALLA VISUALIZZAZIONE DEL FORM SETTA IL LINGUAGGIO
    ' ***************************************************************************
    Private Sub frmLanguage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ------------
        Select Case Language
            ' If Language holds a value outside 0 to 5, no radio button is checked, but the form
            ' text is still applied below.
            Case 0
                ' Setting Checked here does not raise optLanguage_Click, so opening the form does
                ' not push the language to the other forms again.
                optIta.Checked = True
            Case 1
                optEng.Checked = True
            Case 2
                optChi.Checked = True
            Case 3
                optFra.Checked = True
            Case 4
                optGer.Checked = True
            Case 5
                optSpa.Checked = True
        End Select

        Call SetLanguage("BDGraph", Me)
        ' ------------
    End Sub

    ' ***************************************************************************
    ' * SETTA IL LINGUAGGIO
    ' * (RESTA IN QUESTO MODULO E NON VA IN MODULE PER VEDERE SUBITO IL PROGRESSO)
    ' ***************************************************************************
    Private Sub ChooseLanguage(ByVal i As Byte)
        ' ------------
        Language = i

        ' This form is translated first, so its own captions switch to the chosen language right
        ' away.
        Call SetLanguage("BDGraph", Me)

        ' MAIN FORM
        Call SetLanguage("BDGraph", mdiGraphics, mdiGraphics.mnuGraphics, mdiGraphics.tbGraphics, _
                         Nothing, mdiGraphics.sbStatus, mdiGraphics.tltGraphics)

        ' CHILD FORMS
        Call SetLanguage("BDGraph", Nothing)

        ' Each MDI child is treated as a frmMap and translates its own content through
        ' SetMapLanguage.
        For Each mcForm In mdiGraphics.MdiChildren
            Dim mForm As frmMap = mcForm
            ' ------------
            ' FINESTRE CHILD DELLA MAIN
            ' ------------
            Call mForm.SetMapLanguage()
            ' ------------
        Next

        ' Auxiliary windows are translated here only when visible; hidden ones are skipped in this
        ' pass.
        If frmTree.Visible Then
            Call SetLanguage("BDGraph", frmTree)

        End If

        If frmDFTouchProgram.Visible Then
            Call SetLanguage("BDGraph", frmDFTouchProgram)

        End If

        If frmDFTouchDebug.Visible Then
            Call SetLanguage("BDGraph", frmDFTouchDebug)

        End If

        If frmDFTouchSkin.Visible Then
            Call SetLanguage("BDGraph", frmDFTouchSkin)

        End If

        ' The driver receives the same index last, after all the open windows have been updated.
        DXPDriver.clsDriver.ChangeLanguage(Language)
        ' ------------
    End Sub

End Class

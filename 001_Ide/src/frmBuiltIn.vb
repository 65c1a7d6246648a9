' Edits the built-in control stored in the shared BuiltInAnimation record through a dialog. A
' combo box picks the control kind, and each kind has a tab page with a live preview control,
' color swatches, transparency track bars, size options, check boxes and width/height text boxes.
' On Load the record is decoded into the combo selection and into every tab's widgets. Changing
' the combo shows the matching page and reseeds it from the record, while swatches and track bars
' stay in step through each color's alpha byte, scaled to steps of 0–10. OK clears and re-encodes
' the record from the selected kind only, then hides the form with DialogResult OK; Cancel hides
' it and leaves the record untouched.
Option Strict Off
Option Explicit On

Public Class frmBuiltIn
  
  ''' <summary>
  ''' Combo box indices for each control kind. They must match the order in which frmBuiltIn_Load
  ''' adds the items, and tab page n of tabBuiltIn is expected to hold the kind at combo index n+1
  ''' (see cmbBuiltin_SelectedIndexChanged).
  ''' </summary>
  Private Const CMB_NONE = 0
  Private Const CMB_VBAR = 1
  Private Const CMB_HBAR = 2
  Private Const CMB_HSLIDER = 3
  Private Const CMB_VSLIDER = 4
  Private Const CMB_LINEARPICKER = 5
  Private Const CMB_CIRCULARPICKER = 6
  Private Const CMB_FRAME = 7
 
  '-------------------------------------------------------------------------------
  '   
  '   INPUT
  '       Nothing
  '
  '   OUTPUT
  '       Nothing
  '
  '   EXTERN
  '       <BuiltInAnimation>
  '   
  '   PURPOSE
  '       Store the selected built-in control and its settings.
  '
  '   
  '
  '-------------------------------------------------------------------------------
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Flags and all four colors are cleared first, so a kind that uses fewer colors (or none, like
    ' the pickers) never carries values over from a kind chosen earlier. Each case then ORs in
    ' only its own flag bits.
    BuiltInAnimation.BuiltInFlag = 0
    BuiltInAnimation.BuiltinColor1 = 0
    BuiltInAnimation.BuiltinColor2 = 0
    BuiltInAnimation.BuiltinColor3 = 0
    BuiltInAnimation.BuiltinColor4 = 0
    ' The combo index becomes BuiltInID, but the slider and picker kinds fold the chosen size
    ' option into the ID, so one combo index maps to several IDs. Example: HSlider with
    ' optHSSize48 and both check boxes ticked gives BuiltInID 16 and BuiltInFlag 1 Or 2 = 3.
    ' frmBuiltIn_Load performs the reverse mapping, so the two tables must change together.
    Select Case cmbBuiltin.SelectedIndex
      Case 0
        BuiltInAnimation.BuiltInID = 0
      Case 1      ' VBarGraph
        BuiltInAnimation.BuiltInID = 1
        ' Colors are saved as the signed ARGB Integers returned by ToArgb, and Load turns them
        ' back with Color.FromArgb, so alpha survives the round trip. For the bars, Color1 is the
        ' background, Color2 the bar, Color3 the border and Color4 the gradient.
        BuiltInAnimation.BuiltinColor1 = ucVBar.Color.ToArgb
        BuiltInAnimation.BuiltinColor2 = ucVBar.BarColor.ToArgb
        BuiltInAnimation.BuiltinColor3 = ucVBar.BorderColor.ToArgb
        BuiltInAnimation.BuiltinColor4 = ucVBar.GradientBarColor.ToArgb
        ' The text box holds a size, stored as an end point relative to ImageX0/ImageY0: with
        ' ImageX0 = 100 and txtVBX "30", ImageX1 becomes 130. Val returns 0 for empty or
        ' non-numeric text, giving a zero size. The value must fit in a Short or CShort raises an
        ' overflow exception.
        BuiltInAnimation.ImageX1 = BuiltInAnimation.ImageX0 + CShort(Val(txtVBX.Text))
        BuiltInAnimation.ImageY1 = BuiltInAnimation.ImageY0 + CShort(Val(txtVBY.Text))
      Case 2      ' HBarGraph
        BuiltInAnimation.BuiltInID = 2
        BuiltInAnimation.BuiltinColor1 = ucHBar.Color.ToArgb
        BuiltInAnimation.BuiltinColor2 = ucHBar.BarColor.ToArgb
        BuiltInAnimation.BuiltinColor3 = ucHBar.BorderColor.ToArgb
        BuiltInAnimation.BuiltinColor4 = ucHBar.GradientBarColor.ToArgb
        BuiltInAnimation.ImageX1 = BuiltInAnimation.ImageX0 + CShort(Val(txtHBX.Text))
        BuiltInAnimation.ImageY1 = BuiltInAnimation.ImageY0 + CShort(Val(txtHBY.Text))
      Case 3      ' HSlider
        ' The four size options map to IDs 6, 3, 16 and 7. The Else branch stands for optHSSize64,
        ' so the 64 ID is written whenever none of the first three options is checked.
        If optHSSize16.Checked Then
          BuiltInAnimation.BuiltInID = 6
        ElseIf optHSSize32.Checked Then
          BuiltInAnimation.BuiltInID = 3
        ElseIf optHSSize48.Checked Then
          BuiltInAnimation.BuiltInID = 16
        Else
          BuiltInAnimation.BuiltInID = 7
        End If
        ' The same BuiltinColor1 and Color2 fields mean slide color and text color for the
        ' sliders, so the meaning of each field depends on BuiltInID.
        BuiltInAnimation.BuiltinColor1 = ucHSlider.SlideColor.ToArgb
        BuiltInAnimation.BuiltinColor2 = ucHSlider.TextColor.ToArgb
        ' Bit &H1 (real time) and bit &H2 (feedback) are used by both slider kinds. The frame uses
        ' &H4 and &H8, so the bits set by different kinds do not overlap.
        If chkHSRealTime.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H1
        End If
        If chkHSFeedback.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H2
        End If
      Case 4      ' VSlider
        ' Vertical sizes map to IDs 11, 10, 17 and 12. As with the horizontal slider, the Else
        ' branch stands for the 64 option.
        If optVSSize16.Checked Then
          BuiltInAnimation.BuiltInID = 11
        ElseIf optVSSize32.Checked Then
          BuiltInAnimation.BuiltInID = 10
        ElseIf optVSSize48.Checked Then
          BuiltInAnimation.BuiltInID = 17
        Else
          BuiltInAnimation.BuiltInID = 12
        End If
        BuiltInAnimation.BuiltinColor1 = ucVSlider.SlideColor.ToArgb
        BuiltInAnimation.BuiltinColor2 = ucVSlider.TextColor.ToArgb
        If chkVSRealTime.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H1
        End If
        If chkVSFeedback.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H2
        End If
      Case 5      ' LinearColorPicker
        ' Only the size is stored for the color pickers, normal giving 4 and double giving 8.
        ' Their colors stay at the 0 written above.
        If optLCPNormalSize.Checked Then
          BuiltInAnimation.BuiltInID = 4
        Else
          BuiltInAnimation.BuiltInID = 8
        End If
      Case 6      ' CircularColorPicker
        If optCCPNormalSize.Checked Then
          BuiltInAnimation.BuiltInID = 5
        Else
          BuiltInAnimation.BuiltInID = 9
        End If
      Case 7      ' Frame
        ' The frame keeps one color, a size relative to ImageX0/ImageY0 like the bars, and the
        ' border and scroll bits.
        BuiltInAnimation.BuiltInID = 13
        BuiltInAnimation.BuiltinColor1 = ucFrame.FrameColor.ToArgb
        BuiltInAnimation.ImageX1 = BuiltInAnimation.ImageX0 + CShort(Val(txtFrameX.Text))
        BuiltInAnimation.ImageY1 = BuiltInAnimation.ImageY0 + CShort(Val(txtFrameY.Text))
        If chkFrameBorder.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H4
        End If
        If chkFrameScroll.Checked Then
          BuiltInAnimation.BuiltInFlag = BuiltInAnimation.BuiltInFlag Or &H8
        End If
    End Select
    ' For a form shown with ShowDialog, assigning DialogResult ends the modal loop with that
    ' value; Hide also takes the form off screen when it is shown modelessly.
    DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Hide()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Nothing is written to BuiltInAnimation, so the record keeps what it held before the dialog
    ' opened.
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Hide()
  End Sub

  Private Sub btnFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHSFeedback.Click, btnVSFeedback.Click
    ' Both slider tabs share this handler and open frmFeedback modally through ShowDialogForm
    ' under the "BDGraph" key.
    If ShowDialogForm(frmFeedback, "BDGraph") = Windows.Forms.DialogResult.OK Then
    End If
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    ShowHelp("Predefiniti.html")
  End Sub

  '==========================================================
  '
  '   VBar tab
  '
  '==========================================================
  Private Sub pctVBackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVBBackcolor.Click, pctVBBackcolor.Click, lblVBTrasparency.Click
    ' Color-dialog pattern shared by the swatches: the picked color goes to the swatch and the
    ' preview, and its alpha is scaled into the matching track bar. ToArgb is a signed Integer, so
    ' masking with &HFF000000 and dividing by &H1000000 sign-extends when alpha is 128 or more
    ' (alpha 255 gives -1). The final And &HFF restores 0–255. Dividing by 25.5 and rounding gives
    ' 0–10; for example, alpha 128 gives 5.02, which becomes 5.
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVBBackcolor.BackColor = dlgColor.Color
      ucVBar.Color = dlgColor.Color
      trkVBBackcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctVBarcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVBBarcolor.Click, pctVBBarcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVBBarcolor.BackColor = dlgColor.Color
      ucVBar.BarColor = dlgColor.Color
      trkVBBarcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctVBordercolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVBBordercolor.Click, pctVBBordercolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVBBordercolor.BackColor = dlgColor.Color
      ucVBar.BorderColor = dlgColor.Color
      trkVBBordercolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctVBGradientBarcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctVBGradientBarcolor.Click, lblVBGradientBarcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVBGradientBarcolor.BackColor = dlgColor.Color
      ucVBar.GradientBarColor = dlgColor.Color
      trkVBGradientBarcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub trkVBorderTrasparency_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVBBordercolor.Scroll
    ' Track-bar pattern: the swatch's RGB is kept (ToArgb And &HFFFFFF) and only the alpha is
    ' replaced, with 25.5 × step rounded by CInt. Step 5 gives 127.5, which CInt rounds to the
    ' even 128; step 10 gives 255. The preview then copies the swatch, so the swatch holds the RGB
    ' part between edits.
    pctVBBordercolor.BackColor = Color.FromArgb(CInt(25.5 * trkVBBordercolor.Value), Color.FromArgb(pctVBBordercolor.BackColor.ToArgb And &HFFFFFF))
    ucVBar.BorderColor = pctVBBordercolor.BackColor
  End Sub

  Private Sub trkVTrasparencyBarcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVBBarcolor.Scroll
    pctVBBarcolor.BackColor = Color.FromArgb(CInt(25.5 * trkVBBarcolor.Value), Color.FromArgb(pctVBBarcolor.BackColor.ToArgb And &HFFFFFF))
    ucVBar.BarColor = pctVBBarcolor.BackColor
  End Sub

  Private Sub trkVTrasparencyBackcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVBBackcolor.Scroll
    pctVBBackcolor.BackColor = Color.FromArgb(CInt(25.5 * trkVBBackcolor.Value), Color.FromArgb(pctVBBackcolor.BackColor.ToArgb And &HFFFFFF))
    ucVBar.Color = pctVBBackcolor.BackColor
  End Sub

  Private Sub trkVTrasparencyGradientBarcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVBGradientBarcolor.Scroll
    pctVBGradientBarcolor.BackColor = Color.FromArgb(CInt(25.5 * trkVBGradientBarcolor.Value), Color.FromArgb(pctVBGradientBarcolor.BackColor.ToArgb And &HFFFFFF))
    ucVBar.GradientBarColor = pctVBGradientBarcolor.BackColor
  End Sub

  '==========================================================
  '
  '   HBar tab
  '
  '==========================================================
  Private Sub pctHBackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHBBackcolor.Click, pctHBBackcolor.Click
    ' This tab repeats the VBar handlers for ucHBar and the trkHB track bars, with the same alpha
    ' scaling.
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHBBackcolor.BackColor = dlgColor.Color
      ucHBar.Color = dlgColor.Color
      trkHBBackcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctHBarcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHBBarcolor.Click, pctHBBarcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHBBarcolor.BackColor = dlgColor.Color
      ucHBar.BarColor = dlgColor.Color
      trkHBBarcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctHBordercolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHBBordercolor.Click, pctHBBordercolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHBBordercolor.BackColor = dlgColor.Color
      ucHBar.BorderColor = dlgColor.Color
      trkHBBordercolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctHBGradientBarcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHBGradientBarcolor.Click, pctHBGradientBarcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHBGradientBarcolor.BackColor = dlgColor.Color
      ucHBar.GradientBarColor = dlgColor.Color
      trkHBGradientBarcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub trkHBorderTrasparency_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHBBordercolor.Scroll
    pctHBBordercolor.BackColor = Color.FromArgb(CInt(25.5 * trkHBBordercolor.Value), Color.FromArgb(pctHBBordercolor.BackColor.ToArgb And &HFFFFFF))
    ucHBar.BorderColor = pctHBBordercolor.BackColor
  End Sub

  Private Sub trkHTrasparencyBarcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHBBarcolor.Scroll
    pctHBBarcolor.BackColor = Color.FromArgb(CInt(25.5 * trkHBBarcolor.Value), Color.FromArgb(pctHBBarcolor.BackColor.ToArgb And &HFFFFFF))
    ucHBar.BarColor = pctHBBarcolor.BackColor
  End Sub

  Private Sub trkHTrasparencyBackcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHBBackcolor.Scroll
    pctHBBackcolor.BackColor = Color.FromArgb(CInt(25.5 * trkHBBackcolor.Value), Color.FromArgb(pctHBBackcolor.BackColor.ToArgb And &HFFFFFF))
    ucHBar.Color = pctHBBackcolor.BackColor
  End Sub

  Private Sub trkHTrasparencyGradientBarcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHBGradientBarcolor.Scroll
    pctHBGradientBarcolor.BackColor = Color.FromArgb(CInt(25.5 * trkHBGradientBarcolor.Value), Color.FromArgb(pctHBGradientBarcolor.BackColor.ToArgb And &HFFFFFF))
    ucHBar.GradientBarColor = pctHBGradientBarcolor.BackColor
  End Sub

  '==========================================================
  '
  '   HSlider tab
  '
  '==========================================================
  Private Sub pctHSBackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctHSBackcolor.Click
    ' Only the slide color has a transparency track bar. The text color below is taken from the
    ' dialog as is.
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHSBackcolor.BackColor = dlgColor.Color
      ucHSlider.SlideColor = dlgColor.Color
      trkHSliderBackcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctHSTextcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctHSTextcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctHSTextcolor.BackColor = dlgColor.Color
      ucHSlider.TextColor = dlgColor.Color
    End If
  End Sub

  ''' <summary>
  ''' Size options only rescale the preview: 16 gives 0.5, 32 gives 1, 48 gives 1.5 and 64 gives 2,
  ''' which is the option size divided by 32. The test on Checked ignores the CheckedChanged event
  ''' raised for the option being unchecked. The stored ID is chosen separately in btnOK_Click.
  ''' </summary>
  Private Sub optHSSize16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHSSize16.CheckedChanged
    If optHSSize16.Checked Then
      ucHSlider.ScaleFactor = 0.5!
    End If
  End Sub

  Private Sub optHSSize32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHSSize32.CheckedChanged
    If optHSSize32.Checked Then
      ucHSlider.ScaleFactor = 1!
    End If
  End Sub
  Private Sub optHSSize48_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHSSize48.CheckedChanged
    If optHSSize48.Checked Then
      ucHSlider.ScaleFactor = 1.5!
    End If
  End Sub

  Private Sub optHSSize64_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHSSize64.CheckedChanged
    If optHSSize64.Checked Then
      ucHSlider.ScaleFactor = 2!
    End If
  End Sub

  Private Sub trkHSliderBackcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHSliderBackcolor.Scroll
    pctHSBackcolor.BackColor = Color.FromArgb(CInt(25.5 * trkHSliderBackcolor.Value), Color.FromArgb(pctHSBackcolor.BackColor.ToArgb And &HFFFFFF))
    ucHSlider.SlideColor = pctHSBackcolor.BackColor
  End Sub

  '==========================================================
  '
  '   VSlider tab
  '
  '==========================================================
  Private Sub pctVSBackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctVSBackcolor.Click
    ' This tab mirrors the HSlider handlers for ucVSlider and trkVSBackcolor.
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVSBackcolor.BackColor = dlgColor.Color
      ucVSlider.SlideColor = dlgColor.Color
      trkVSBackcolor.Value = CInt((((dlgColor.Color.ToArgb And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    End If
  End Sub

  Private Sub pctVSTextcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctVSTextcolor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctVSTextcolor.BackColor = dlgColor.Color
      ucVSlider.TextColor = dlgColor.Color
    End If
  End Sub

  ''' <summary>
  ''' This uses the same size-to-scale table as the horizontal slider, 0.5 to 2 in steps of 0.5.
  ''' </summary>
  Private Sub optVSSize16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVSSize16.CheckedChanged
    If optVSSize16.Checked Then
      ucVSlider.ScaleFactor = 0.5!
    End If
  End Sub

  Private Sub optVSSize32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVSSize32.CheckedChanged
    If optVSSize32.Checked Then
      ucVSlider.ScaleFactor = 1!
    End If
  End Sub

  Private Sub optVSSize48_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVSSize48.CheckedChanged
    If optVSSize48.Checked Then
      ucVSlider.ScaleFactor = 1.5!
    End If
  End Sub

  Private Sub optVSSize64_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVSSize64.CheckedChanged
    If optVSSize64.Checked Then
      ucVSlider.ScaleFactor = 2!
    End If
  End Sub

  Private Sub trkVSliderBackcolor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVSBackcolor.Scroll
    pctVSBackcolor.BackColor = Color.FromArgb(CInt(25.5 * trkVSBackcolor.Value), Color.FromArgb(pctVSBackcolor.BackColor.ToArgb And &HFFFFFF))
    ucVSlider.SlideColor = pctVSBackcolor.BackColor
  End Sub

  '==========================================================
  '
  '   CircularColorPicker tab
  '
  '==========================================================
  Private Sub optCCPNormalSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCCPNormalSize.CheckedChanged
    ' Normal size previews at scale 1 and double size at scale 2. btnOK_Click reads
    ' optCCPNormalSize to store ID 5 or 9.
    ucCircularPicker.ScaleFactor = 1!
  End Sub

  Private Sub optCCPDoubleSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCCPDoubleSize.CheckedChanged
    ucCircularPicker.ScaleFactor = 2!
  End Sub

  '==========================================================
  '
  '   LinearColorPicker tab
  '
  '==========================================================
  Private Sub optLCPNormalSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLCPNormalSize.CheckedChanged
    ' Same scale pair as the circular picker. btnOK_Click reads optLCPNormalSize to store ID 4 or
    ' 8.
    ucLinearPicker.ScaleFactor = 1!
  End Sub

  Private Sub optLCPDoubleSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLCPDoubleSize.CheckedChanged
    ucLinearPicker.ScaleFactor = 2!
  End Sub

  Private Sub frmBuiltIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Add all items in the combo
    cmbBuiltin.Items.Clear()
    ' Items must be added in CMB_ order, because both the constants and the tab page index depend
    ' on it. The list is cleared first, so running Load again does not duplicate entries.
    cmbBuiltin.Items.Add(LMsg(55))  ' None
    cmbBuiltin.Items.Add(LMsg(70))  ' VBarGraph
    cmbBuiltin.Items.Add(LMsg(71))  ' HBarGraph
    cmbBuiltin.Items.Add(LMsg(82))  ' HSlider
    ' When ProjectTarget is neither 0 nor 3, the VSlider, LinearColorPicker and WebFrame items get
    ' LMsg(135) appended to their text. They stay in the list and can still be selected.
    If (ProjectTarget = 0) Or (ProjectTarget = 3) Then
      cmbBuiltin.Items.Add(LMsg(83)) ' VSlider
    Else
      cmbBuiltin.Items.Add(LMsg(83) & " - " & LMsg(135))
    End If
    If (ProjectTarget = 0) Or (ProjectTarget = 3) Then
      cmbBuiltin.Items.Add(LMsg(84)) ' LinearColorPicker
    Else
      cmbBuiltin.Items.Add(LMsg(84) & " - " & LMsg(135))
    End If
    cmbBuiltin.Items.Add(LMsg(85)) ' CircularColorPicker
    If (ProjectTarget = 0) Or (ProjectTarget = 3) Then
      cmbBuiltin.Items.Add(LMsg(98)) ' WebFrame
    Else
      cmbBuiltin.Items.Add(LMsg(98) & " - " & LMsg(135))
    End If

    ' Select the correct control
    Select Case BuiltInAnimation.BuiltInID
      ' Reverse of the ID table in btnOK_Click. Setting SelectedIndex raises
      ' cmbBuiltin_SelectedIndexChanged immediately, which writes default sizes into the bar and
      ' frame text boxes. The blocks below run afterwards and overwrite those defaults with the
      ' stored size, so this Select must stay before them. An ID not listed leaves the combo with
      ' no selection.
      Case 0  ' NONE
        cmbBuiltin.SelectedIndex = CMB_NONE
      Case 1  ' VBAR
        cmbBuiltin.SelectedIndex = CMB_VBAR
      Case 2  ' HBAR
        cmbBuiltin.SelectedIndex = CMB_HBAR
      Case 6  ' HSLIDER16
        cmbBuiltin.SelectedIndex = CMB_HSLIDER
        optHSSize16.Checked = True
      Case 3  ' HSLIDER32
        cmbBuiltin.SelectedIndex = CMB_HSLIDER
        optHSSize32.Checked = True
      Case 16  ' HSLIDER48
        cmbBuiltin.SelectedIndex = CMB_HSLIDER
        optHSSize48.Checked = True
      Case 7  ' HSLIDER64
        cmbBuiltin.SelectedIndex = CMB_HSLIDER
        optHSSize64.Checked = True
      Case 11  ' VSLIDER16
        cmbBuiltin.SelectedIndex = CMB_VSLIDER
        optVSSize16.Checked = True
      Case 10  ' VSLIDER32
        cmbBuiltin.SelectedIndex = CMB_VSLIDER
        optVSSize32.Checked = True
      Case 17 ' VSLIDER48
        cmbBuiltin.SelectedIndex = CMB_VSLIDER
        optVSSize48.Checked = True
      Case 12  ' VSLIDER64
        cmbBuiltin.SelectedIndex = CMB_VSLIDER
        optVSSize64.Checked = True
      Case 4   ' LINEARCOLORPICKER128
        cmbBuiltin.SelectedIndex = CMB_LINEARPICKER
        optLCPNormalSize.Checked = True
      Case 8  ' LINEARCOLORPICKER64
        cmbBuiltin.SelectedIndex = CMB_LINEARPICKER
        optLCPDoubleSize.Checked = True
      Case 5  ' CIRCULARCOLORPICKER128
        ' The literal 6 is the same index as CMB_CIRCULARPICKER.
        cmbBuiltin.SelectedIndex = 6
        optCCPNormalSize.Checked = True
      Case 9  ' CIRCULARCOLORPICKER64
        cmbBuiltin.SelectedIndex = CMB_CIRCULARPICKER
        optCCPDoubleSize.Checked = True
      Case 13  ' WEBFRAME
        cmbBuiltin.SelectedIndex = CMB_FRAME
    End Select

    ' VBarGraph
    pctVBBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    ' Every tab is filled from the same BuiltinColor1–4 fields, whatever kind is stored, because
    ' the record holds only one set of colors. Tabs of other kinds therefore start with those
    ' values, and after a picker (all zero) they show fully transparent black.
    pctVBBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    pctVBBordercolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
    pctVBGradientBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
    ucVBar.Color = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    ucVBar.BarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ucVBar.BorderColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
    ucVBar.GradientBarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
    ' The alpha of each stored color is scaled to a track-bar step with the same sign-safe masking
    ' used in the color-dialog handlers.
    trkVBBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkVBBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor2 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkVBBordercolor.Value = CInt((((BuiltInAnimation.BuiltinColor3 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkVBGradientBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor4 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    ' The size text is the end point minus the start point, the inverse of btnOK_Click. Format
    ' with an empty format string yields the plain number.
    txtVBX.Text = Format(BuiltInAnimation.ImageX1 - BuiltInAnimation.ImageX0, "")
    txtVBY.Text = Format(BuiltInAnimation.ImageY1 - BuiltInAnimation.ImageY0, "")

    ' HBarGraph
    pctHBBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    pctHBBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    pctHBBordercolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
    pctHBGradientBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
    ucHBar.Color = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    ucHBar.BarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ucHBar.BorderColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
    ucHBar.GradientBarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
    trkHBBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkHBBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor2 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkHBBordercolor.Value = CInt((((BuiltInAnimation.BuiltinColor3 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    trkHBGradientBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor4 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    txtHBX.Text = Format(BuiltInAnimation.ImageX1 - BuiltInAnimation.ImageX0, "")
    txtHBY.Text = Format(BuiltInAnimation.ImageY1 - BuiltInAnimation.ImageY0, "")

    ' HSlider
    pctHSBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    pctHSTextcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ucHSlider.SlideColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    ucHSlider.TextColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ' The preview slider is parked at a fixed position for display only; this value is not part of
    ' the record.
    ucHSlider.Value = "30"
    ucHSlider.MoveTo = 30
    trkHSliderBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    ' With Option Strict Off the masked Integer is used as a Boolean, so any non-zero result
    ' counts as True.
    If BuiltInAnimation.BuiltInFlag And &H1 Then
      chkHSRealTime.Checked = True
    Else
      chkHSRealTime.Checked = False
    End If
    If BuiltInAnimation.BuiltInFlag And &H2 Then
      chkHSFeedback.Checked = True
    Else
      chkHSFeedback.Checked = False
    End If
    ' Only the horizontal slider preview receives ProjectTarget, through SetImage.
    ucHSlider.SetImage = ProjectTarget

    ' VSlider
    pctVSBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    pctVSTextcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ucVSlider.SlideColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    ucVSlider.TextColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
    ucVSlider.Value = "70"
    ucVSlider.MoveTo = 70
    trkVSBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
    ' The vertical slider reads the same &H1 and &H2 bits, so both slider tabs open with the same
    ' check state.
    If BuiltInAnimation.BuiltInFlag And &H1 Then
      chkVSRealTime.Checked = True
    Else
      chkVSRealTime.Checked = False
    End If
    If BuiltInAnimation.BuiltInFlag And &H2 Then
      chkVSFeedback.Checked = True
    Else
      chkVSFeedback.Checked = False
    End If

    ' Frame
    pctFrameColor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
    txtFrameX.Text = Format(BuiltInAnimation.ImageX1 - BuiltInAnimation.ImageX0, "")
    txtFrameY.Text = Format(BuiltInAnimation.ImageY1 - BuiltInAnimation.ImageY0, "")
    ' Setting chkFrameBorder.Checked raises chkFrameBorder_CheckedChanged only when the value
    ' actually changes, and that handler updates the preview's border.
    If BuiltInAnimation.BuiltInFlag And &H4 Then
      chkFrameBorder.Checked = True
    Else
      chkFrameBorder.Checked = False
    End If
    If BuiltInAnimation.BuiltInFlag And &H8 Then
      chkFrameScroll.Checked = True
    Else
      chkFrameScroll.Checked = False
    End If
    cmbBuiltin.Focus()
    ' Applies localized texts under the "BDGraph" key, the same key passed to ShowDialogForm for
    ' the feedback dialog.
    SetLanguage("BDGraph", Me, Nothing, Nothing, Nothing, Nothing, Nothing)

  End Sub
  Private Sub cmbBuiltin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBuiltin.SelectedIndexChanged
    ' Index 0 (none) hides the whole tab control instead of selecting a page, and the record is
    ' not read.
    If cmbBuiltin.SelectedIndex = 0 Then
      tabBuiltIn.Visible = False
      cmbBuiltin.Focus()
      Exit Sub
    End If
    tabBuiltIn.Visible = True
    ' The page index is the combo index minus 1 because "none" has no page: VBar (1) shows page 0
    ' and Frame (7) shows page 6.
    tabBuiltIn.SelectedIndex = cmbBuiltin.SelectedIndex - 1
    Select Case cmbBuiltin.SelectedIndex
      ' Each switch reseeds the page's colors from the record. For the bars and the frame it also
      ' overwrites the size boxes with fixed defaults: VBar 30 × 200, HBar 200 × 30, Frame 240 ×
      ' 240. During Load these defaults are replaced right afterwards, but when the user switches
      ' kind later they stay and are what OK stores.
      Case CMB_VBAR
        pctVBBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        pctVBBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        pctVBBordercolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
        pctVBGradientBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
        ucVBar.Color = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        ucVBar.BarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        ucVBar.BorderColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
        ucVBar.GradientBarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
        trkVBBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkVBBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor2 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkVBBordercolor.Value = CInt((((BuiltInAnimation.BuiltinColor3 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkVBGradientBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor4 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        txtVBX.Text = "30"
        txtVBY.Text = "200"
      Case CMB_HBAR
        pctHBBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        pctHBBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        pctHBBordercolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
        pctHBGradientBarcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
        ucHBar.Color = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        ucHBar.BarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        ucHBar.BorderColor = Color.FromArgb(BuiltInAnimation.BuiltinColor3)
        ucHBar.GradientBarColor = Color.FromArgb(BuiltInAnimation.BuiltinColor4)
        trkHBBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkHBBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor2 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkHBBordercolor.Value = CInt((((BuiltInAnimation.BuiltinColor3 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        trkHBGradientBarcolor.Value = CInt((((BuiltInAnimation.BuiltinColor4 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
        txtHBX.Text = "200"
        txtHBY.Text = "30"
      Case CMB_HSLIDER
        pctHSBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        pctHSTextcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        ucHSlider.SlideColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        ucHSlider.TextColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        trkHSliderBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
      Case CMB_VSLIDER
        pctVSBackcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        pctVSTextcolor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        ucVSlider.SlideColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        ucVSlider.TextColor = Color.FromArgb(BuiltInAnimation.BuiltinColor2)
        trkVSBackcolor.Value = CInt((((BuiltInAnimation.BuiltinColor1 And &HFF000000) \ &H1000000) And &HFF) / 25.5)
      ' The pickers have no color swatches or size boxes, so nothing is reseeded.
      Case CMB_LINEARPICKER
      Case CMB_CIRCULARPICKER
      Case CMB_FRAME
        pctFrameColor.BackColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        ucFrame.FrameColor = Color.FromArgb(BuiltInAnimation.BuiltinColor1)
        txtFrameX.Text = "240"
        txtFrameY.Text = "240"
    End Select
    cmbBuiltin.Focus()

  End Sub

  ''' <summary>
  ''' The frame color has no transparency track bar, so the dialog color is used with its own alpha.
  ''' </summary>
  Private Sub pctFrameColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctFrameColor.Click
    If dlgColor.ShowDialog = Windows.Forms.DialogResult.OK Then
      pctFrameColor.BackColor = dlgColor.Color
      ucFrame.FrameColor = dlgColor.Color
    End If
  End Sub

  Private Sub chkFrameBorder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrameBorder.CheckedChanged
    ' The preview's ShowBorder takes the opposite of the check box state, while btnOK_Click stores
    ' the checked state itself as bit &H4.
    ucFrame.ShowBorder = Not (chkFrameBorder.Checked)
  End Sub

#Region " TextBox Utilities "
  '-------------------------------------------------------------------------------
  Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrameX.Enter, txtFrameY.Enter, txtVBX.Enter, txtVBY.Enter, txtHBX.Enter, txtHBY.Enter
    Dim myTextBox As TextBox

    '   
    '   INPUT
    '       ByVal sender As Object
    '       ByVal e As System.EventArgs
    '
    '   OUTPUT
    '       Nothing
    '
    '   EXTERN
    '       <TextSelect>
    '
    '   PURPOSE
    '       Initialize TextBox.
    '
    '

    ' Imposta Text eventuale per la selezione su click
    myTextBox = sender
    ' Selecting all on Enter and setting the shared TextSelect flag lets txt_MouseDown repeat the
    ' selection once. Without it, the mouse press that brings the focus would leave only a caret.
    ' Tabbing into a box also sets the flag, so the next click in that box selects all once more.
    myTextBox.SelectAll()
    TextSelect = True
  End Sub

  '-------------------------------------------------------------------------------
  Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrameX.KeyPress, txtFrameY.KeyPress, txtVBX.KeyPress, txtVBY.KeyPress, txtHBX.KeyPress, txtHBY.KeyPress
    '   
    '   INPUT
    '       ByVal sender As Object
    '       ByVal e As System.Windows.Forms.KeyPressEventArgs
    '
    '   OUTPUT
    '       Nothing
    '
    '   EXTERN
    '       <InputDigit>
    '   
    '   PURPOSE
    '       Accept only digits in Text Box.
    '
    '  
    '
    '-------------------------------------------------------------------------------
    If Not InputDigit(Asc(e.KeyChar)) Then
      ' Any key whose character code InputDigit rejects is swallowed by setting Handled, so the
      ' box never receives it. This keeps typed text parseable by Val in btnOK_Click.
      e.Handled = True
    End If
  End Sub
  '-------------------------------------------------------------------------------
  '
  '   
  '   INPUT
  '       ByVal sender As Object
  '       ByVal e As System.Windows.Forms.MouseEventArgs
  '   
  '   OUTPUT
  '       Nothing
  '
  '   EXTERN
  '       <TextSelect>
  '
  '   PURPOSE
  '       Initialize Text Box.
  '
  '   
  '
  '-------------------------------------------------------------------------------
  Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFrameX.MouseDown, txtFrameY.MouseDown, txtVBX.MouseDown, txtVBY.MouseDown, txtHBX.MouseDown, txtHBY.MouseDown
    Dim myTextBox As TextBox

    ' Imposta Text eventuale per la selezione su click
    myTextBox = sender
    ' Selects all only on the first press after txt_Enter. Clearing TextSelect lets later clicks
    ' place the caret normally.
    If TextSelect Then
      myTextBox.SelectAll()
    End If
    TextSelect = False
  End Sub
#End Region
End Class

' Edits where a feedback animation reads its value and how that value is scaled, using the shared
' BuiltInAnimation *Aux fields as both input and output. The Load handler fills the text boxes
' from those fields and then calls SetModuleType, which checks the radio button matching the
' stored module ID. OK runs SetFeedbackAnimation, which validates each box and writes the fields
' back; only if it succeeds does the form hide with DialogResult.OK. Cancel hides without writing
' anything. The TextSelect flag is shared between the Enter and MouseDown handlers.
Option Strict Off
Option Explicit On

Public Class frmFeedback
    ''' <summary>
    ''' Module type ID taken from the Tag of the chosen radio button; SetFeedbackAnimation uses it
    ''' to pick how the address boxes are split into address, channel and point.
    ''' </summary>
    Public ModuleType As Byte
    Public CommandType As UShort

    ''' <summary>
    ''' Recursively makes every descendant control visible and enabled, then forces txtChannel to
    ''' "1" and disables it. So whenever a type option runs this, a channel loaded into the box is
    ''' replaced by 1.
    ''' </summary>
    Private Sub EnableAllControls(ByRef o As Object)

        Dim C As Control

        For Each C In CType(o, Control).Controls
            C.Visible = True
            C.Enabled = True
            If C.Controls.Count Then EnableAllControls(CType(C, Control))
        Next
        txtChannel.Text = "1"
        txtChannel.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears every radio button in grpType and checks the one whose Tag equals ID; each of those
    ''' buttons needs a Tag convertible to Byte. Checking a button can fire its CheckedChanged
    ''' handler.
    ''' </summary>
    Public Sub SetModuleType(ByVal ID As Byte)
        Dim C As Control

        ModuleType = ID
        For Each C In grpType.Controls
            If TypeOf C Is RadioButton Then
                CType(C, RadioButton).Checked = False
                If CByte(C.Tag) = ID Then
                    CType(C, RadioButton).Checked = True
                End If
            End If
        Next C
    End Sub

    ''' <summary>
    ''' Validates the boxes in order and stops at the first failure, showing a message and returning
    ''' False. Aux fields set before the failure keep their new values.
    ''' </summary>
    Private Function SetFeedbackAnimation() As Boolean
        Dim Value As Integer

        BuiltInAnimation.ModuleIDAux = ModuleType


        ' Type 128 takes one flat address from 0 to 1023 and splits it into 16 points per module:
        ' 37 gives ModuleAddAux 2 and point 5. Val returns 0 for non-numeric text, which passes
        ' here.
        If ModuleType = 128 Then
            Value = CInt(Val(txtAddress.Text))
            If Value < 0 Or Value > 1023 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If
            BuiltInAnimation.ModuleAddAux = Value \ 16
            BuiltInAnimation.ModuleChannelAux = 1
            BuiltInAnimation.ModulePointAux = CByte(Value Mod 16)
        ElseIf ModuleType = 176 Then
            Value = CInt(Val(txtAddress.Text))
            If Value < 0 Or Value > 65535 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If
            ' Type 176 splits a 0 to 65535 address by 256: 1000 gives ModuleAddAux 3 and point
            ' 232.
            BuiltInAnimation.ModuleAddAux = Value \ 256
            BuiltInAnimation.ModuleChannelAux = 1
            BuiltInAnimation.ModulePointAux = CByte(Value Mod 256)
        Else
            ' Other types take address, channel and point separately, with ranges 1 to 255, 1 to 4
            ' and 1 to 16. Non-numeric text gives 0 from Val and is rejected.
            Value = CInt(Val(txtAddress.Text))
            If Value < 1 Or Value > 255 Then
                MsgBox(LMsg(22), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If
            BuiltInAnimation.ModuleAddAux = CByte(Value)
            Value = CInt(Val(txtChannel.Text))
            If Value < 1 Or Value > 4 Then
                MsgBox(LMsg(23), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If
            BuiltInAnimation.ModuleChannelAux = CByte(Value)
            Value = CInt(Val(txtPoint.Text))
            If Value < 1 Or Value > 16 Then
                MsgBox(LMsg(24), MsgBoxStyle.Critical, "JaldaTro")
                Return False
            End If
            BuiltInAnimation.ModulePointAux = CByte(Value)
        End If

        BuiltInAnimation.CommandAux = 0

        BuiltInAnimation.ZeroValueAux = CPoint(txtZero.Text)
        BuiltInAnimation.FieldZeroValueAux = CPoint(txtFieldZero.Text)
        BuiltInAnimation.FullScaleValueAux = CPoint(txtFullScale.Text)
        BuiltInAnimation.FieldFullScaleValueAux = CPoint(txtFieldFullScale.Text)

        ' The mask box holds bare hex digits, so "&H" is prefixed before converting. For example,
        ' "FFFF" gives 65535. Invalid text, or decimals over 255, show the error and return False.
        Try
            BuiltInAnimation.MaskAux = CUShort("&H" & txtMask.Text)
            BuiltInAnimation.DecimalsAux = CByte(txtDecimals.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "JaldaTro") : Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The Aux values are kept only when validation succeeds; after that, Command is reset to 0
    ''' before the dialog closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If SetFeedbackAnimation() = False Then Exit Sub
        BuiltInAnimation.Command = 0
        DialogResult = DialogResult.OK : Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel : Hide()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        ' The help page is chosen by ProjectTarget: values 0 and 3 get Slider.html, and any other
        ' value gets the other page.
        If ProjectTarget = 0 Or ProjectTarget = 3 Then
            ShowHelp("Slider.html")
        Else
            ShowHelp("SliderDFTouch2.html")
        End If
    End Sub

    Private Sub txt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtAddress.Enter, txtChannel.Enter, txtPoint.Enter, txtMask.Enter, txtZero.Enter, txtFullScale.Enter, _
    txtDecimals.Enter, txtFieldZero.Enter, txtFieldFullScale.Enter

        Dim txt As TextBox

        txt = CType(sender, TextBox)
        txt.SelectAll()
        ' Tells the following MouseDown that focus has just arrived. Without this flag, the click
        ' that gave focus would place the caret and undo the SelectAll.
        TextSelect = True
    End Sub

    Private Sub txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDecimals.KeyPress, txtFieldFullScale.KeyPress, txtChannel.KeyPress, txtPoint.KeyPress, txtAddress.KeyPress

        ' When InputDigit rejects the character, setting Handled discards the keystroke.
        ' txtFieldFullScale is included here, so it accepts only what InputDigit allows, unlike
        ' txtFieldZero.
        If InputDigit(Asc(e.KeyChar)) Then Exit Sub

        e.Handled = True
    End Sub

    Private Sub txtMask_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtMask.KeyPress

        ' A hex filter is used because SetFeedbackAnimation reads this box as hex digits.
        If InputHexDigit(Asc(e.KeyChar)) Then Exit Sub

        e.Handled = True
    End Sub

    Private Sub txtFieldZero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtFieldZero.KeyPress
        Dim keyascii As Integer

        keyascii = Asc(e.KeyChar)
        If InputSignedDigit(keyascii, CType(sender, TextBox)) Then Exit Sub

        e.Handled = True
    End Sub

    Private Sub txtRange_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtZero.KeyPress, txtFullScale.KeyPress
        Dim keyascii As Integer

        keyascii = Asc(e.KeyChar)
        If InputSignedDecimal(keyascii, CType(sender, TextBox)) Then Exit Sub

        e.Handled = True
    End Sub

    Private Sub txt_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles txtAddress.MouseDown, txtChannel.MouseDown, txtMask.MouseDown, txtPoint.MouseDown, txtZero.MouseDown, _
    txtFullScale.MouseDown, txtDecimals.MouseDown, txtFieldZero.MouseDown, txtFieldFullScale.MouseDown

        Dim txt As TextBox

        txt = CType(sender, TextBox)
        ' SelectAll runs only on the first click after Enter; later clicks clear the flag and
        ' position the caret normally.
        If TextSelect Then txt.SelectAll()
        TextSelect = False
    End Sub

    Private Sub optDFXX_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles optMemory.Click, optRegister.Click, optAO.Click, optAI.Click

        Dim C, D As Control

        ' Radio buttons only exclude each other within one container, so this manually unchecks
        ' buttons in every GroupBox directly on the form, except the sender. It matches by Name.
        For Each C In Controls
            If TypeOf C Is GroupBox Then
                For Each D In C.Controls
                    If TypeOf D Is RadioButton Then
                        If D.Name <> CType(sender, RadioButton).Name Then
                            CType(D, RadioButton).Checked = False
                        End If
                    End If
                Next D
            End If
        Next C

        ' The sender's Tag becomes the module type later used by SetFeedbackAnimation.
        ModuleType = CByte(CType(sender, RadioButton).Tag)
        CType(sender, RadioButton).Checked = True
    End Sub

    Private Sub optAI_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optAI.CheckedChanged
        If Not optAI.Checked Then Return
        ' Runs only for the button becoming checked, not the one being cleared. It re-enables
        ' everything and then disables txtPoint.
        EnableAllControls(Me)

        txtPoint.Enabled = False
    End Sub

    Private Sub optAO_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optAO.CheckedChanged
        If Not optAO.Checked Then Return
        EnableAllControls(Me)

        txtPoint.Enabled = False
    End Sub

    Private Sub optRegister_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optRegister.CheckedChanged
        If Not optRegister.Checked Then Return
        EnableAllControls(Me)

        txtPoint.Enabled = False
    End Sub

    Private Sub optMemory_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optMemory.CheckedChanged
        If Not optMemory.Checked Then Return
        EnableAllControls(Me)

        txtPoint.Enabled = False
    End Sub

    Private Sub frmFeedback_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With BuiltInAnimation
            ' Reverses the splits in SetFeedbackAnimation: type 128 with ModuleAddAux 2 and point
            ' 5 shows 37. For other types, an address, channel or point of 0 leaves its box
            ' unchanged.
            If .ModuleIDAux = 128 Then
                txtAddress.Text = CStr(16 * .ModuleAddAux + .ModulePointAux)
            ElseIf .ModuleIDAux = 176 Then
                txtAddress.Text = CStr(256 * .ModuleAddAux + .ModulePointAux)
            ElseIf .ModuleAddAux Then
                txtAddress.Text = CStr(.ModuleAddAux)
            End If
            If .ModuleChannelAux Then txtChannel.Text = CStr(.ModuleChannelAux)
            If .ModulePointAux Then
                ' For flat-address types the point is already included in txtAddress, so the point
                ' box just shows "1".
                If .ModuleIDAux = 128 Or .ModuleIDAux = 176 Then
                    txtPoint.Text = "1"
                Else
                    txtPoint.Text = CStr(.ModulePointAux)
                End If
            End If
            txtZero.Text = CStr(.ZeroValueAux)
            txtFullScale.Text = CStr(.FullScaleValueAux)
            txtFieldZero.Text = CStr(.FieldZeroValueAux)
            txtFieldFullScale.Text = CStr(.FieldFullScaleValueAux)
            txtDecimals.Text = CStr(.DecimalsAux)
            txtMask.Text = Hex(.MaskAux)
            ' This runs last, so any CheckedChanged handler it triggers acts on the boxes that
            ' were just filled.
            SetModuleType(.ModuleIDAux)
        End With
    End Sub
End Class

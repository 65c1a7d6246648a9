''' <summary>
''' A vertical slider whose knob is dragged along a track, with a gray strip that runs from the top
''' of the track down to the knob's center. Positions are kept in pixels scaled by MyScale: a knob
''' top of 0 means 100 percent and YMAX * MyScale means 0 percent. KnobPosition reports that
''' percentage with action 0 while the knob is dragged and 1 when the mouse is released. Set
''' ScaleFactor before MoveTo, because it fixes the pixel range, and setting it moves the knob back
''' to 70. With Ctrl held, knob mouse events go to the control's own mouse handlers instead of
''' dragging, and key presses are passed to the frmMap three parents up.
''' </summary>
Public Class ucVSlider

    ''' <summary>
    ''' This is the knob's largest top at scale 1; the code multiplies it by MyScale to get the real
    ''' range.
    ''' </summary>
    Private Const YMAX As Integer = 200
    Private Const UCH As Integer = 272
    Private Const H As Integer = 232
    Private Const W As Integer = 32

    Private Moving As Boolean = False
    ''' <summary>
    ''' Records where in the knob the pointer pressed, so the drag keeps that grab offset.
    ''' </summary>
    Private Yo As Integer
    Private MyScale As Single = 1.0F


    Public Event KnobPosition(ByVal sender As Object, ByVal value As Double, ByVal action As Integer)

    Public Property TextColor() As Color
        Get
            Return lblValue.ForeColor
        End Get

        Set(ByVal value As Color)
            lblValue.ForeColor = value
        End Set
    End Property

    Public Property SlideColor() As Color
        Get
            Return Me.BackColor
        End Get

        Set(ByVal value As Color)
            Me.BackColor = value
        End Set
    End Property

    Public WriteOnly Property ScaleFactor() As Single

        Set(ByVal value As Single)
            MyScale = value
            Dim newfont As Font
            Me.Height = CInt(UCH * value)
            Me.Width = CInt(W * value)
            pctSlider.Width = CInt(12 * value)
            pctSlider.Height = CInt(H * value)
            pctSlider.Left = (Me.Width - pctSlider.Width) \ 2
            pctKnob.Width = CInt(32 * value)
            pctKnob.Height = pctKnob.Width

            pctSliderGray.Width = pctSlider.Width
            pctSliderGray.Left = pctSlider.Left
            ' Only scales 0.5, 1 and 2 change the label font and position; any other scale leaves
            ' them as they were.
            Select Case value
                Case 0.5F
                    newfont = New Font(lblValue.Font.Name, 6, lblValue.Font.Style)
                    lblValue.Font = newfont
                    lblValue.Left = CInt(0 * value)
                    pctSliderGray.Top = pctSlider.Height - 3
                Case 1
                    newfont = New Font(lblValue.Font.Name, 8, lblValue.Font.Style)
                    lblValue.Font = newfont
                    lblValue.Left = CInt(5 * value)
                    pctSliderGray.Top = pctSlider.Height - 5
                Case 2
                    newfont = New Font(lblValue.Font.Name, 16, lblValue.Font.Style)
                    lblValue.Font = newfont
                    lblValue.Left = CInt(10 * value)
                    pctSliderGray.Top = pctSlider.Height - 9
            End Select
            lblValue.Top = CInt(H * value) + 2
            Me.MoveTo = 70
        End Set
    End Property


    Public WriteOnly Property MoveTo() As Integer
        Set(ByVal value As Integer)
            ' The value is turned from a percentage into a knob top: at scale 1, MoveTo 70 gives
            ' 200 - 70 * 200 / 100 = 60; at scale 0.5 it gives 100 - 70 = 30.
            value = CInt(YMAX * MyScale - value * (YMAX * MyScale) / 100)
            If value < 0 Then value = 0
            If value > YMAX * MyScale Then value = CInt(YMAX * MyScale)
            Select Case MyScale
                Case 0.5F
                    pctSliderGray.Top = 3
                Case 1
                    pctSliderGray.Top = 5
                Case 2
                    pctSliderGray.Top = 9
            End Select
            pctKnob.Top = value
            ' The gray strip reaches from its top down to the knob's center, which covers the part
            ' of the track above the knob.
            pctSliderGray.Height = value + pctKnob.Height \ 2
        End Set

    End Property

    Public WriteOnly Property Value() As String
        Set(ByVal value As String)
            lblValue.Text = value
        End Set
    End Property


    Private Sub pctKnob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseDown
        If ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
            Me.OnMouseDown(e)
        Else

            Moving = True
            Yo = e.Y

        End If
    End Sub


    Private Sub pctKnob_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseMove
        Dim pos As Integer

        If ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
            Me.OnMouseMove(e)
        Else
            If Moving Then
                ' e.Y is measured from the knob, which moves with each step, so adding the change
                ' from Yo to the knob's top follows the pointer without a jump.
                pos = pctKnob.Top + (e.Y - Yo)

                If pos < 0 Then pos = 0
                If pos > YMAX * MyScale Then pos = CInt(YMAX * MyScale)

                pctKnob.Top = pos
                Select Case MyScale
                    Case 0.5F
                        pctSliderGray.Top = 3
                    Case 1
                        pctSliderGray.Top = 5
                    Case 2
                        pctSliderGray.Top = 9
                End Select
                pctSliderGray.Height = pos + pctKnob.Height \ 2

                ' The percentage is found from the knob top: at scale 1, a top of 60 reports (200
                ' - 60) * 100 / 200 = 70.
                RaiseEvent KnobPosition(Me, ((YMAX * MyScale - pctKnob.Top) * 100) / (YMAX * MyScale), 0)

            End If
        End If
    End Sub

    Private Sub pctKnob_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseUp

        If ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
            Me.OnMouseUp(e)
        End If

        ' Moving is cleared, and the final position is raised with action 1, even when Ctrl was
        ' held.
        Moving = False

        RaiseEvent KnobPosition(Me, ((YMAX * MyScale - pctKnob.Top) * 100) / (YMAX * MyScale), 1)
    End Sub

    Private Sub ucVSlider_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown

        If Me Is Nothing Then Exit Sub
        If Me.Parent Is Nothing Then Exit Sub
        If Me.Parent.Parent Is Nothing Then Exit Sub
        If Me.Parent.Parent.Parent Is Nothing Then Exit Sub

        ' The cast assumes the third ancestor is a frmMap; if it is a control of another type, the
        ' cast throws.
        Dim f As frmMap = CType(Me.Parent.Parent.Parent, frmMap)
        f.frmMap_PreviewKeyDown(f, e)

    End Sub

End Class

''' <summary>
''' Horizontal slider control in which a knob picture box is dragged along a track and a blue fill
''' picture box stretches from the track's start to the knob's centre. ScaleFactor resizes every
''' part and then puts the knob at a start position through MoveTo. MoveTo and dragging share
''' MyScale, so positions run from 0 to XMAX*MyScale pixels and are reported as percentages.
''' KnobPosition fires with action 0 while dragging and 1 on release. Holding Ctrl passes mouse
''' events to the control itself, and key previews go to the frmMap three parents up.
''' </summary>
Public Class ucHSlider

#Region "Variables"
    ''' <summary>
    ''' Knob travel in unscaled pixels: 100 percent maps to XMAX*MyScale, which is 200 at scale 1.
    ''' </summary>
    Private Const XMAX As Integer = 200
    Private Const UCW As Integer = 272
    Private Const W As Integer = 232
    Private Const H As Integer = 32

    Private Moving As Boolean = False
    ''' <summary>
    ''' Cursor X inside the knob at grab time, so the knob keeps the same point under the cursor
    ''' while it moves.
    ''' </summary>
    Private Xo As Integer
    ''' <summary>
    ''' Set only through ScaleFactor; MoveTo and the drag handlers use it to size the pixel range.
    ''' </summary>
    Private MyScale As Single = 1
#End Region

#Region "Events"
    Public Event KnobPosition(ByVal sender As Object, ByVal value As Double, ByVal action As Integer)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Define the color of the text
    ''' </summary>
    ''' <value></value>
    Public Property TextColor() As System.Drawing.Color
        Get
            Return Me.lblValue.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.lblValue.ForeColor = value
        End Set
    End Property
    ''' <summary>
    ''' indicates the color of the slide
    ''' </summary>
    ''' <value></value>
    Public Property SlideColor() As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' indicates the scale factor of the control
    ''' </summary>
    ''' <value></value>
    Public WriteOnly Property ScaleFactor() As Single
        Set(ByVal value As Single)
            MyScale = value
            Me.Width = UCW * value
            Me.Height = H * value
            pctSlider.Width = W * value
            pctSlider.Height = 12 * value
            ' Integer division centres the track, e.g. at scale 2 the height is 64 and the track
            ' is 24, so Top is 20.
            pctSlider.Top = (Me.Height - pctSlider.Height) \ 2

            pctKnob.Height = H * value
            pctKnob.Width = pctKnob.Height

            pctSliderBlue.Height = pctSlider.Height
            pctSliderBlue.Top = pctSlider.Top

            ' Only 0.5, 1 and 2 change the font, label top and fill start; any other scale keeps
            ' the previous ones.
            Select Case value
                Case 0.5
                    Dim fn As New Font(lblValue.Font.Name, 6, lblValue.Font.Style)
                    lblValue.Font = fn
                    lblValue.Top = 8 * value
                    pctSliderBlue.Left = 3
                Case 1
                    Dim fn As New Font(lblValue.Font.Name, 8, lblValue.Font.Style)
                    lblValue.Font = fn
                    lblValue.Top = 8 * value
                    pctSliderBlue.Left = 5
                Case 2
                    Dim fn As New Font(lblValue.Font.Name, 16, lblValue.Font.Style)
                    lblValue.Font = fn
                    lblValue.Top = 10 * value
                    pctSliderBlue.Left = 9
            End Select

            lblValue.Left = W * value
            ' MoveTo reads 30 as a percentage, so at scale 1 the knob goes to 60 px.
            MoveTo = XMAX * 0.15
        End Set
    End Property
    ''' <summary>
    ''' Indicates the position of the knob
    ''' </summary>
    ''' <value></value>
    Public WriteOnly Property MoveTo() As Integer
        Set(ByVal value As Integer)
            ' Percent to pixels; storing the result in an Integer rounds it, e.g. 45 at scale 0.5
            ' gives 22.5, which becomes 22.
            value = value * (XMAX * MyScale) / 100
            If value < 0 Then value = 0
            If value > (XMAX * MyScale) Then value = XMAX * MyScale

            pctKnob.Left = value
            ' The fill ends at the knob's horizontal centre.
            pctSliderBlue.Width = value + pctKnob.Width \ 2
        End Set
    End Property
    ''' <summary>
    ''' It displays the value of the knob
    ''' </summary>
    ''' <value></value>
    Public WriteOnly Property Value() As String
        Set(ByVal value As String)
            lblValue.Text = value
        End Set
    End Property
    ''' <summary>
    ''' It displays the image of the cursor according to the selected mode
    ''' </summary>
    ''' <value></value>
    Public WriteOnly Property SetImage() As Integer
        Set(ByVal value As Integer)
            ' The assigned value is not read; the image depends only on ProjectTarget.
            If ProjectTarget = Target.WEBS Or ProjectTarget = Target.DFCP4 Then
                Me.pctKnob.Image = Me.pctKnob.ErrorImage
            Else
                Me.pctKnob.Image = Me.pctKnob.InitialImage
            End If
        End Set
    End Property
#End Region

#Region "Control Events"

    Private Sub pctKnob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseDown
        ' With Ctrl held the press goes to the control's own mouse handling and no drag starts.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            Me.OnMouseDown(e)
        Else
            Moving = True
            Xo = e.X
        End If
    End Sub

    Private Sub pctKnob_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseMove
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            Me.OnMouseMove(e)
        ElseIf Moving Then
            ' e.X is relative to the knob, so its offset from Xo is the drag distance since the
            ' grab.
            Dim knobValue As Integer = pctKnob.Left + (e.X - Xo)
            If knobValue < 0 Then knobValue = 0
            If knobValue > (XMAX * MyScale) Then knobValue = XMAX * MyScale
            pctKnob.Left = knobValue
            pctSliderBlue.Width = knobValue + pctKnob.Width \ 2

            ' Position as a percent, e.g. Left 100 at scale 1 gives 50.
            RaiseEvent KnobPosition(Me, pctKnob.Left * 100 / (XMAX * MyScale), 0)
        End If
    End Sub

    Private Sub pctKnob_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctKnob.MouseUp
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseUp(e)
        ' Moving is cleared and action 1 is raised on every release, even when no drag was
        ' started.
        Moving = False
        RaiseEvent KnobPosition(Me, pctKnob.Left * 100 / (XMAX * MyScale), 1)
    End Sub

    Private Sub ucHSlider_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        If Me Is Nothing Then Exit Sub
        If Me.Parent Is Nothing Then Exit Sub
        ' The control must sit three levels inside a frmMap, because the third ancestor is cast to
        ' that type.
        If Me.Parent.Parent Is Nothing Then Exit Sub
        If Me.Parent.Parent.Parent Is Nothing Then Exit Sub
        Dim cntrl As frmMap = Me.Parent.Parent.Parent
        cntrl.frmMap_PreviewKeyDown(cntrl, e)
    End Sub

#End Region

End Class

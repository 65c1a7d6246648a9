''' <summary>
''' Draws a vertical bar graph by stretching a background shape over the whole control and sizing a
''' foreground shape to a percentage of it, anchored at the bottom. Both the Value setter and the
''' Resize handler run the same height and top arithmetic, so the bar is right after either a new
''' value or a new size. MyValue holds the last percentage so that a resize can redraw the bar, and
''' it starts at 50.
''' </summary>
Public Class ucVBarGraph

    Private Const BORDERWIDTH As Integer = 1

    Private MyValue As Integer = 50

    Public WriteOnly Property Value() As Integer

        Set(ByVal value As Integer)
            MyValue = value

            ' Integer division truncates the height: with a background 99 high and value 50, the
            ' bar is 99 * 50 \ 100 = 49 high.
            shpForeground.Height = (shpBackground.Height * MyValue) \ 100
            ' The top is placed so that the bar's bottom meets the background's bottom; with a
            ' border width of 1 and the 49-high bar, the top is 99 - 49 + 1 - 1 = 50.
            shpForeground.Top = shpBackground.Height - shpForeground.Height + shpForeground.BorderWidth - 1
        End Set

    End Property

    Public Property Color() As Color
        Get
            Return shpBackground.BackColor
        End Get

        Set(ByVal value As Color)
            shpBackground.BackColor = value
        End Set
    End Property

    Public Property BarColor() As Color
        Get
            Return shpForeground.BackColor
        End Get

        Set(ByVal value As Color)
            shpForeground.BackColor = value
            shpForeground.FillColor = value
        End Set
    End Property

    Public Property GradientBarColor() As Color
        Get
            Return shpForeground.FillGradientColor
        End Get

        Set(ByVal value As Color)
            shpForeground.FillGradientColor = value
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            ' Only the foreground's color is read back, because the setter gives both shapes the
            ' same color.
            Return shpForeground.BorderColor
        End Get

        Set(ByVal value As Color)
            shpBackground.BorderColor = value
            shpForeground.BorderColor = value
        End Set
    End Property

    Private Sub vBarGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        shpBackground.Top = 0
        ' One pixel is taken off the height and width so that the shape's border still fits inside
        ' the control.
        shpBackground.Height = Me.Height - 1

        shpBackground.Left = 0
        shpBackground.Width = Me.Width - 1

        shpForeground.Height = (shpBackground.Height * MyValue) \ 100
        shpForeground.Top = shpBackground.Height - shpForeground.Height + shpForeground.BorderWidth - 1
        shpForeground.Left = shpBackground.Left
        shpForeground.Width = shpBackground.Width
    End Sub

End Class

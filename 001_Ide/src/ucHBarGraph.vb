''' <summary>
''' Draws a horizontal bar from two shapes: a background that fills the control and a foreground
''' whose width is the stored Value, read as a percentage of the background width. The width is
''' recomputed whenever Value is set and on every resize, so the bar keeps its proportion as the
''' control changes size. The remaining properties only forward colours to the two shapes.
''' </summary>
Public Class ucHBarGraph

    Const BORDERWIDTH As Integer = 1

    Private MyValue As Integer = 50

    Public WriteOnly Property Value() As Integer
        Set(ByVal value As Integer)
            MyValue = value
            ' Integer percentage of the background width, e.g. width 200 and value 50 give 100.
            Me.shpForeground.Width = (Me.shpBackground.Width * MyValue) \ 100
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return Me.shpBackground.BackColor
        End Get
        Set(ByVal value As Color)
            Me.shpBackground.BackColor = value
        End Set
    End Property

    Public Property BarColor() As Color
        Get
            Return Me.shpForeground.BackColor
        End Get
        Set(ByVal value As Color)
            Me.shpForeground.BackColor = value
            ' Both colours are set so the bar looks the same whether the shape paints its back
            ' colour or its fill.
            Me.shpForeground.FillColor = value
        End Set
    End Property

    Public Property GradientBarColor() As Color
        Get
            Return Me.shpForeground.FillGradientColor
        End Get
        Set(ByVal value As Color)
            Me.shpForeground.FillGradientColor = value
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            ' The getter reads only the foreground, but the setter keeps both shapes the same.
            Return Me.shpForeground.BorderColor
        End Get
        Set(ByVal value As Color)
            Me.shpBackground.BorderColor = value

            Me.shpForeground.BorderColor = value
        End Set
    End Property

    Private Sub hBarGraph_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' With BORDERWIDTH 1 the shapes start at 0 and are one pixel smaller than the control, so
        ' the right and bottom borders stay visible.
        Me.shpBackground.Top = BORDERWIDTH - 1
        Me.shpBackground.Height = (Me.Height - BORDERWIDTH)

        Me.shpBackground.Left = BORDERWIDTH - 1
        Me.shpBackground.Width = (Me.Width - BORDERWIDTH)

        ' Reapplies the stored percentage to the new background width.
        Me.shpForeground.Width = (Me.shpBackground.Width * MyValue) \ 100
        Me.shpForeground.Top = Me.shpBackground.Top
        Me.shpForeground.Left = Me.shpBackground.Left
        Me.shpForeground.Height = Me.shpBackground.Height

    End Sub

End Class

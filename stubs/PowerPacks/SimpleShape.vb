' Stands in for SimpleShape of Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs), which no
' registry serves: a shape with a bounding rectangle, a back colour and a solid or gradient fill.

Public MustInherit Class SimpleShape
    Inherits Shape

    Private MyBounds As New Rectangle(0, 0, 75, 23)
    Private MyBackColor As Color = SystemColors.Control
    Private MyBackStyle As BackStyle = BackStyle.Transparent
    Private MyFillColor As Color = Color.Black
    Private MyFillGradientColor As Color = Color.White
    Private MyFillGradientStyle As FillGradientStyle = FillGradientStyle.None
    Private MyFillStyle As FillStyle = FillStyle.Transparent

    Public Property Location() As Point
        Get
            Return MyBounds.Location
        End Get
        Set(ByVal value As Point)
            ' Setting Location in this stub only stores the new value and calls Invalidate to
            ' redraw; it raises no move or location-changed event. The PowerPacks SimpleShape
            ' raises such events when its bounds change. The Size, Left, Top, Width and Height
            ' setters behave the same way as this one.
            MyBounds.Location = value
            Invalidate()
        End Set
    End Property

    Public Property Size() As Size
        Get
            Return MyBounds.Size
        End Get
        Set(ByVal value As Size)
            MyBounds.Size = value
            Invalidate()
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return MyBounds.X
        End Get
        Set(ByVal value As Integer)
            MyBounds.X = value
            Invalidate()
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return MyBounds.Y
        End Get
        Set(ByVal value As Integer)
            MyBounds.Y = value
            Invalidate()
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return MyBounds.Width
        End Get
        Set(ByVal value As Integer)
            MyBounds.Width = value
            Invalidate()
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return MyBounds.Height
        End Get
        Set(ByVal value As Integer)
            MyBounds.Height = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Painted only when BackStyle is Opaque.</summary>
    Public Property BackColor() As Color
        Get
            Return MyBackColor
        End Get
        Set(ByVal value As Color)
            MyBackColor = value
            Invalidate()
        End Set
    End Property

    Public Property BackStyle() As BackStyle
        Get
            Return MyBackStyle
        End Get
        Set(ByVal value As BackStyle)
            MyBackStyle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Painted over the back colour when FillStyle is Solid; the gradient's first colour.</summary>
    Public Property FillColor() As Color
        Get
            Return MyFillColor
        End Get
        Set(ByVal value As Color)
            MyFillColor = value
            Invalidate()
        End Set
    End Property

    Public Property FillGradientColor() As Color
        Get
            Return MyFillGradientColor
        End Get
        Set(ByVal value As Color)
            MyFillGradientColor = value
            Invalidate()
        End Set
    End Property

    Public Property FillGradientStyle() As FillGradientStyle
        Get
            Return MyFillGradientStyle
        End Get
        Set(ByVal value As FillGradientStyle)
            MyFillGradientStyle = value
            Invalidate()
        End Set
    End Property

    Public Property FillStyle() As FillStyle
        Get
            Return MyFillStyle
        End Get
        Set(ByVal value As FillStyle)
            MyFillStyle = value
            Invalidate()
        End Set
    End Property

End Class

' Stands in for ShapeContainer of Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs), which no
' registry serves: a control, filling its parent, that paints its shapes and passes its mouse events to
' the enabled shape under the cursor.

Public Class ShapeContainer
    Inherits UserControl

    Private ReadOnly MyShapes As ShapeCollection
    ' The shape a button was pressed on gets the moves and the release until the button is let go.
    Private Captured As Shape

    Public Sub New()
        MyShapes = New ShapeCollection(Me)
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        Dock = DockStyle.Fill
    End Sub

    ''' <summary>The shapes, the first on top.</summary>
    Public ReadOnly Property Shapes() As ShapeCollection
        Get
            Return MyShapes
        End Get
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        For i As Integer = MyShapes.Count - 1 To 0 Step -1
            MyShapes(i).Paint(e.Graphics)
        Next
    End Sub

    Private Function ShapeAt(ByVal x As Integer, ByVal y As Integer) As Shape
        For Each s As Shape In MyShapes
            If s.Enabled AndAlso s.HitTest(x, y) Then Return s
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Captured = ShapeAt(e.X, e.Y)
        If Captured IsNot Nothing Then Captured.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim s As Shape = If(Captured IsNot Nothing AndAlso e.Button <> MouseButtons.None, Captured, ShapeAt(e.X, e.Y))
        If s IsNot Nothing Then s.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim s As Shape = If(Captured, ShapeAt(e.X, e.Y))
        Captured = Nothing
        If s IsNot Nothing Then s.OnMouseUp(e)
    End Sub

End Class

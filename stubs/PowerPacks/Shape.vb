' Stands in for Shape of Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs), which no registry
' serves: a shape held and painted by a ShapeContainer, with the border, Enabled, Name and the mouse
' events that the container raises on the shape under the cursor.

Imports System.ComponentModel

Public MustInherit Class Shape
    Inherits Component

    Private MyParent As ShapeContainer
    Private MyBorderColor As Color = SystemColors.WindowText
    Private MyBorderWidth As Integer = 1

    Public Event MouseDown As MouseEventHandler
    Public Event MouseMove As MouseEventHandler
    Public Event MouseUp As MouseEventHandler

    Public Property Name() As String = ""

    ' A disabled shape is painted but gets no mouse events.
    Public Property Enabled() As Boolean = True

    Public ReadOnly Property Parent() As ShapeContainer
        Get
            Return MyParent
        End Get
    End Property

    Public Property BorderColor() As Color
        Get
            Return MyBorderColor
        End Get
        Set(ByVal value As Color)
            MyBorderColor = value
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return MyBorderWidth
        End Get
        Set(ByVal value As Integer)
            MyBorderWidth = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Repaints the container, after any change that shows.</summary>
    Public Sub Invalidate()
        If MyParent IsNot Nothing Then MyParent.Invalidate()
    End Sub

    Friend Sub SetParent(ByVal value As ShapeContainer)
        MyParent = value
    End Sub

    Friend MustOverride Sub Paint(ByVal g As Graphics)

    ''' <summary>True when the point, in the container's coordinates, is on the shape.</summary>
    Friend MustOverride Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean

    Protected Friend Overridable Sub OnMouseDown(ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(Me, e)
    End Sub

    Protected Friend Overridable Sub OnMouseMove(ByVal e As MouseEventArgs)
        RaiseEvent MouseMove(Me, e)
    End Sub

    Protected Friend Overridable Sub OnMouseUp(ByVal e As MouseEventArgs)
        RaiseEvent MouseUp(Me, e)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso MyParent IsNot Nothing Then MyParent.Shapes.Remove(Me)
        MyBase.Dispose(disposing)
    End Sub

End Class

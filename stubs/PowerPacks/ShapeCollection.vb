' Stands in for ShapeCollection of Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs), which no
' registry serves: the shapes of a ShapeContainer, which become its children as they are added.

Imports System.Collections.ObjectModel

Public Class ShapeCollection
    Inherits Collection(Of Shape)

    Private ReadOnly Owner As ShapeContainer

    Friend Sub New(ByVal owner As ShapeContainer)
        Me.Owner = owner
    End Sub

    Public Sub AddRange(ByVal shapes() As Shape)
        For Each s As Shape In shapes
            Add(s)
        Next
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
        If item.Parent IsNot Nothing AndAlso item.Parent IsNot Owner Then item.Parent.Shapes.Remove(item)
        MyBase.InsertItem(index, item)
        item.SetParent(Owner)
        Owner.Invalidate()
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Me(index).SetParent(Nothing)
        MyBase.RemoveItem(index)
        Owner.Invalidate()
    End Sub

End Class

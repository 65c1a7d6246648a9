' Stands in for RectangleShape of Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs), which no
' registry serves: a rectangle painted with its back colour, its solid or gradient fill, and its border.

Imports System.Drawing.Drawing2D

Public Class RectangleShape
    Inherits SimpleShape

    ''' <summary>
    ''' The fill covers Width x Height pixels from Location; the border's outline runs along the
    ''' rectangle's edges, so a 59 x 19 shape at (0,0) fills a 60 x 20 control with its border.
    ''' </summary>
    Friend Overrides Sub Paint(ByVal g As Graphics)
        Dim r As New Rectangle(Left, Top, Width, Height)

        If BackStyle = BackStyle.Opaque Then
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, r)
            End Using
        End If

        If FillStyle = FillStyle.Solid Then
            If FillGradientStyle = FillGradientStyle.None Then
                Using b As New SolidBrush(FillColor)
                    g.FillRectangle(b, r)
                End Using
            ElseIf Width > 0 And Height > 0 Then
                ' The gradient runs from FillColor (top or left) to FillGradientColor (bottom or right).
                Dim mode As LinearGradientMode = If(FillGradientStyle = FillGradientStyle.Vertical, LinearGradientMode.Vertical, LinearGradientMode.Horizontal)
                Using b As New LinearGradientBrush(New Rectangle(Left - 1, Top - 1, Width + 2, Height + 2), FillColor, FillGradientColor, mode)
                    g.FillRectangle(b, r)
                End Using
            End If
        End If

        If BorderWidth > 0 Then
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawRectangle(p, r)
            End Using
        End If
    End Sub

    Friend Overrides Function HitTest(ByVal x As Integer, ByVal y As Integer) As Boolean
        Return x >= Left And x <= Left + Width And y >= Top And y <= Top + Height
    End Function

End Class

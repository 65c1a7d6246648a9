''' <summary>
''' Reads colours from the picture box image and keeps the last one read, which backs the Color,
''' Red, Green and Blue properties and is shown on the label as "R,G,B" text and as its background.
''' The indexer takes display coordinates and divides them by the stored scale to reach the matching
''' image pixel. ScaleFactor must be set first so that this mapping matches the displayed size, and
''' it also recentres the label. Mouse events on the picture box are raised as the control's own
''' events only while Ctrl is held, and key previews go to the frmMap that hosts it.
''' </summary>
Public Class ucCircularColorPicker

    Private Const W As Integer = 240
    Private Const H As Integer = 240

    Private MyPicking As Boolean = False
    Private MyColor As Color = Color.White
    Private Myscale As Single = 1

    Default Public ReadOnly Property GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
        Get
            ' Both bounds are exclusive, so x or y equal to 0 also fails; out-of-range points
            ' return the previous colour and leave the label unchanged.
            If x > 0 And x < pctColorPicker.Width And y > 0 And y < pctColorPicker.Height Then
                Using bm As Bitmap = New Bitmap(pctColorPicker.Image)
                    ' Display coordinates are mapped back to image pixels, e.g. scale 2 and x =
                    ' 101 give Floor(50.5) = 50.
                    MyColor = bm.GetPixel(CInt(Math.Floor(x / Myscale)), CInt(Math.Floor(y / Myscale)))
                End Using
                lblColorPicker.Text = Format(Red, "") + "," + Format(Green, "") + "," + Format(Blue, "")
                lblColorPicker.BackColor = MyColor
            End If
            Return MyColor
        End Get
    End Property

    Public ReadOnly Property Color() As Color
        Get
            Return MyColor
        End Get
    End Property

    Public ReadOnly Property Red() As Integer
        Get
            ' Masks the red byte of the packed ARGB value and shifts it down, e.g. &HFFFF8040 And
            ' &HFF0000 = &HFF0000, divided by &H10000 gives 255.
            Return (MyColor.ToArgb() And &HFF0000) \ &H10000 And &HFF
        End Get
    End Property

    Public ReadOnly Property Green() As Integer
        Get
            Return (MyColor.ToArgb() And &HFF00) \ &H100 And &HFF
        End Get
    End Property

    Public ReadOnly Property Blue() As Integer
        Get
            Return MyColor.ToArgb() And &HFF
        End Get
    End Property

    Public Property Picking() As Boolean
        Get
            Return MyPicking
        End Get
        Set(ByVal value As Boolean)
            MyPicking = value
        End Set
    End Property

    Public WriteOnly Property ScaleFactor() As Single
        Set(ByVal value As Single)
            Myscale = value
            ' The base size of 240 is multiplied, e.g. 1.5 gives a 360 by 360 control, with the
            ' picture box matched to it.
            Me.Width = W * value
            Me.Height = H * value
            pctColorPicker.Width = Me.Width
            pctColorPicker.Height = Me.Height
            ' Integer division centres the label horizontally over the resized picture box.
            lblColorPicker.Left = ((pctColorPicker.Width - lblColorPicker.Width) \ 2)
        End Set
    End Property

    Private Sub pctColorPicker_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseDown
        ' Without Ctrl the click stays on the picture box and is not raised as the control's
        ' MouseDown.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then OnMouseDown(e)
    End Sub

    Private Sub pctColorPicker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseMove
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseMove(e)
    End Sub

    Private Sub pctColorPicker_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseUp
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseUp(e)
    End Sub

    Private Sub ucCircularColorPicker_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' The control is expected to sit three parent levels below a frmMap, whose key handler
        ' then receives the preview.
        Dim formularioactivo As frmMap = Me.Parent.Parent.Parent
        formularioactivo.frmMap_PreviewKeyDown(formularioactivo, e)
    End Sub

End Class

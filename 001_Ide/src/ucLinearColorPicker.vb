Public Class ucLinearColorPicker
#Region "Variables"
    Private Const W As Integer = 240
    Private Const H As Integer = 240

    Private MyPicking As Boolean = False
    Private MyColor As System.Drawing.Color = Color.White
    Private Myscale As Single = 1
#End Region

#Region "Properties"
    ''' <summary>
    ''' Retrieve the color of the point from the image
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Default Public ReadOnly Property GetPixel(ByVal x As Integer, ByVal y As Integer) As System.Drawing.Color
        Get
            ' Points at 0 or on the far edges are ignored, leaving the previous colour and label
            ' unchanged.
            If x > 0 And x < (pctColorPicker.Width) And y > 0 And y < pctColorPicker.Height Then
                ' A new Bitmap copy of the image is made on every read.
                Using bmp As New Bitmap(pctColorPicker.Image)
                    ' Dividing by the scale maps a point on the stretched picture back to image
                    ' pixels, e.g. 200 at scale 2 reads pixel 100.
                    MyColor = bmp.GetPixel(CInt(Math.Floor(x / Myscale)), CInt(Math.Floor(y / Myscale)))
                End Using
                ' The label shows the values as "R,G,B" and takes the picked colour as its
                ' background.
                lblColorPicker.Text = Format(Red, "") & "," & Format(Green, "") & "," & Format(Blue, "")
                lblColorPicker.BackColor = MyColor
            End If
            Return MyColor
        End Get
    End Property
    ''' <summary>
    ''' Indicates the color of the point
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public ReadOnly Property Color() As System.Drawing.Color
        Get
            Return MyColor
        End Get
    End Property
    ''' <summary>
    ''' Gets the color value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public ReadOnly Property Red() As Integer
        Get
            ' Masking before dividing keeps the alpha byte out of the result; for &HFF336699 this
            ' gives 51, Green 102 and Blue 153.
            Return (MyColor.ToArgb() And &HFF0000) \ &H10000 And &HFF
        End Get
    End Property
    ''' <summary>
    ''' Gets the color value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public ReadOnly Property Green() As Integer
        Get
            Return (MyColor.ToArgb() And &HFF00) \ &H100 And &HFF
        End Get
    End Property
    ''' <summary>
    ''' Gets the color value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public ReadOnly Property Blue() As Integer
        Get
            Return MyColor.ToArgb() And &HFF
        End Get
    End Property
    ''' <summary>
    ''' It sets how I can change the color for a color picker. False indicates that never you can choose a new color
    ''' </summary>
    ''' <value></value>
    Public Property Picking() As Boolean
        Get
            Return MyPicking
        End Get
        Set(ByVal value As Boolean)
            MyPicking = value
        End Set
    End Property
    ''' <summary>
    ''' Indicates the scale factor of the control
    ''' </summary>
    ''' <value></value>
    Public WriteOnly Property ScaleFactor() As Single
        Set(ByVal value As Single)
            ' The scale is kept so GetPixel can map points back to the unscaled image.
            Myscale = value
            Me.Width = W * value
            Me.Height = H * value
            pctColorPicker.Width = Me.Width
            pctColorPicker.Height = Me.Height
            ' Centres the label horizontally over the picture.
            lblColorPicker.Left = (pctColorPicker.Width - lblColorPicker.Width) \ 2
        End Set
    End Property
#End Region

#Region "Control Events"
    Private Sub pctColorPicker_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseDown
        ' With Ctrl held, mouse input is passed on as this control's own event.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseDown(e)
    End Sub

    Private Sub pctColorPicker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseMove
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseMove(e)
    End Sub

    Private Sub pctColorPicker_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctColorPicker.MouseUp
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then Me.OnMouseUp(e)
    End Sub

    Private Sub ucLinearColorPicker_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' Key presses go to the frmMap three parents up.
        Dim cntrl As frmMap = Me.Parent.Parent.Parent
        cntrl.frmMap_PreviewKeyDown(cntrl, e)
    End Sub

#End Region
End Class

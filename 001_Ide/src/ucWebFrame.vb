' A user control that shows a web browser inside a coloured background shape acting as a frame.
' Setting WebAddress navigates the browser, and ShowBorder switches scroll bars and the inset
' between a wide and a one-pixel margin. Two Resize handlers lay out the browser and the
' background, and ShowBorder reruns the browser layout at once.
Imports System.Windows.Forms

Public Class ucWebFrame

#Region "Declarations"

    ''' <summary>
    ''' Margin in pixels on each side of the browser while the border shows; a control 200 high
    ''' gives a browser 200 - 1 - 20 = 179 high at top 10.
    ''' </summary>
    Private Const BORDERWIDTH As Integer = 10
    Private BorderVisible As Boolean = True

#End Region

#Region "Properties"

    Public Property FrameColor() As Color
        Get
            Return shpBackground.BackColor
        End Get
        Set(ByVal Value As Color)
            shpBackground.BackColor = Value
        End Set
    End Property

    Public Property WebAddress() As String
        Get
            If webFrame.Url Is Nothing Then
                ' Before any page has loaded the Url is Nothing, so an empty string is returned
                ' instead.
                Return ""
            Else
                Return webFrame.Url.ToString
            End If
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then Exit Property
            If value.Equals("about:blank") Then Exit Property
            If Not value.StartsWith("http://") And Not value.StartsWith("https://") Then value = "http://" + value
            ' A malformed address is ignored and the current page stays.
            Try
                webFrame.Navigate(value)
            Catch ex As UriFormatException
                'Skip
            End Try
        End Set
    End Property

    Public Property ShowBorder() As Boolean
        Get
            Return BorderVisible
        End Get
        Set(ByVal value As Boolean)
            BorderVisible = value
            webFrame.ScrollBarsEnabled = value
            ' Relays out the browser right away; the handler never reads its arguments, so Nothing
            ' is passed.
            webFrame_Resize(Nothing, Nothing)
        End Set
    End Property

#End Region

#Region "Sub/Function"

#End Region

#Region "Methods"

#End Region

#Region "Events"

    Private Sub webFrame_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If BorderVisible Then
            webFrame.Top = BORDERWIDTH
            webFrame.Height = Me.Height - 1 - (BORDERWIDTH * 2)
            webFrame.Left = BORDERWIDTH
            webFrame.Width = Me.Width - 1 - (BORDERWIDTH * 2)
        Else
            webFrame.Top = 1
            webFrame.Height = Me.Height - 2
            webFrame.Left = 1
            webFrame.Width = Me.Width - 2
        End If
    End Sub

    Private Sub shpBackground_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shpBackground.MouseDown
        ' Press and move are raised as the control's own events only while Ctrl is held.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
        Me.OnMouseDown(e)
        End If
    End Sub

    Private Sub shpBackground_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shpBackground.MouseMove
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
        Me.OnMouseMove(e)
        End If
    End Sub

    Private Sub shpBackground_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shpBackground.MouseUp
        ' Release is raised whether or not Ctrl is held.
        Me.OnMouseUp(e)
    End Sub

    Private Sub ucWebFame_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        shpBackground.Top = 0
        shpBackground.Height = MyClass.Height - 1
        shpBackground.Left = 0
        shpBackground.Width = Me.Width - 1
    End Sub

#End Region

End Class

Imports System.ComponentModel

''' <summary>
''' An entry of an options menu: MenuImage and MenuTitle on a line, highlighted while Selected.
''' A click raises OptionsMenuClick.
''' </summary>
<DefaultEvent("OptionsMenuClick")> _
Public Class ctl_options_menu
    Inherits Control

    Public Event OptionsMenuClick(ByVal sender As ctl_options_menu)

    Private _title As String = ""
    Private _image As Image = Nothing
    Private _selected As Boolean = False

    Public Sub New()
        ' UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer leave all drawing to OnPaint,
        ' buffered; ResizeRedraw repaints on every resize so the centred image and the trimmed
        ' title follow the new size.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property MenuTitle As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            ' Each of the three setters repaints at once, so changing a title, image or selection
            ' needs no further call.
            Invalidate()
        End Set
    End Property

    Public Property MenuImage As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value
            Invalidate()
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        If _selected Then
            Using back As New SolidBrush(Color.FromArgb(58, 150, 192))
                e.Graphics.FillRectangle(back, r)
            End Using
        End If
        ' The image sits 4 pixels inside the left padding and the title starts 6 pixels after it:
        ' with Padding.Left 0 and a 16-pixel image, text begins at x = 4 + 16 + 6 = 26.
        Dim x As Integer = Padding.Left + 4
        If _image IsNot Nothing Then
            ' Drawn at its own size, not scaled; an image taller than the control gets a negative
            ' top and is cut off.
            e.Graphics.DrawImage(_image, x, (r.Height - _image.Height) \ 2, _image.Width, _image.Height)
            x += _image.Width + 6
        End If
        TextRenderer.DrawText(e.Graphics, _title, Font, New Rectangle(x, 0, r.Width - x, r.Height), _
                              If(_selected, Color.White, Color.Black), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        ' Raised after the base OnClick, so ordinary Click handlers run first.
        RaiseEvent OptionsMenuClick(Me)
    End Sub

End Class

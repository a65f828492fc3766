Imports System.ComponentModel

''' <summary>
''' The players' position bar: a bar filled up to Value (Min to Max, in seconds). Clicking or
''' dragging sets Value and raises Scroll.
''' </summary>
<DefaultEvent("Scroll")> _
Public Class ctl_player_trackbar
    Inherits Control

    ''' <summary>
    ''' Raised only from SetFromMouse, so a left-button press or drag raises it but assigning Value
    ''' in code does not.
    ''' </summary>
    Public Event Scroll(ByVal sender As Object, ByVal e As EventArgs)

    Private _min As Integer = 0
    Private _max As Integer = 100
    Private _value As Integer = 0

    Public Sub New()
        ' With UserPaint, AllPaintingInWmPaint and double buffering, OnPaint draws the whole
        ' control. ResizeRedraw repaints it on every resize, so the filled width follows the new
        ' size.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    <DefaultValue(0)> _
    Public Property Min As Integer
        Get
            Return _min
        End Get
        Set(ByVal value As Integer)
            _min = value
            ' Min above Max pulls Max up to it, and Value is reassigned so it is clamped into the
            ' new range. Example: with Max 30 and Value 10, setting Min to 50 gives Max 50 and
            ' Value 50.
            If _max < _min Then _max = _min
            Me.Value = _value
        End Set
    End Property

    <DefaultValue(100)> _
    Public Property Max As Integer
        Get
            Return _max
        End Get
        Set(ByVal value As Integer)
            ' Max cannot drop below Min. Example: with Min 0, setting Max to -5 gives Max 0, and
            ' Value becomes 0.
            _max = Math.Max(value, _min)
            Me.Value = _value
        End Set
    End Property

    ''' <summary>Kept between Min and Max.</summary>
    <DefaultValue(0)> _
    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' Example: with a range of 0 to 100, 150 becomes 100 and -3 becomes 0. Every set
            ' repaints, even when the value is unchanged.
            _value = Math.Max(_min, Math.Min(_max, value))
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        Using back As New SolidBrush(Color.FromArgb(60, 60, 60))
            e.Graphics.FillRectangle(back, r)
        End Using
        ' When Min equals Max only the background is drawn, which avoids dividing by zero.
        If _max > _min Then
            ' Example: width 200, Min 0, Max 100 and Value 25 give 200*25/100 = 50 pixels filled.
            Dim w As Integer = CInt(r.Width * (_value - _min) / (_max - _min))
            Using fill As New SolidBrush(If(Enabled, Color.FromArgb(70, 150, 230), Color.Gray))
                e.Graphics.FillRectangle(fill, New Rectangle(r.X, r.Y, w, r.Height))
            End Using
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then SetFromMouse(e.X)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button = MouseButtons.Left Then SetFromMouse(e.X)
    End Sub

    Private Sub SetFromMouse(ByVal x As Integer)
        ' A zero width would divide by zero below.
        If Width <= 0 Then Exit Sub
        ' x is clamped to 0..Width first. Example: Min 0, Max 100, Width 200 and x 50 give 25, and
        ' x -10 gives Min. Scroll is raised even when Value did not change.
        Value = _min + CInt((_max - _min) * Math.Max(0, Math.Min(Width, x)) / Width)
        RaiseEvent Scroll(Me, EventArgs.Empty)
    End Sub

End Class

Imports System.ComponentModel

''' <summary>
''' The players' volume bar: ten steps (Value 0 to 10), filled up to Value. Clicking or dragging
''' sets Value and raises Scroll.
''' </summary>
<DefaultEvent("Scroll")> _
Public Class myVolume
    Inherits Control

    Public Event Scroll(ByVal sender As Object, ByVal e As EventArgs)

    Public Const Maximum As Integer = 10
    Private _value As Integer = Maximum

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>Kept between 0 and 10.</summary>
    <DefaultValue(Maximum)> _
    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            _value = Math.Max(0, Math.Min(Maximum, value))
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        Using back As New SolidBrush(Color.FromArgb(60, 60, 60))
            e.Graphics.FillRectangle(back, r)
        End Using
        Dim w As Integer = CInt(r.Width * _value / Maximum)
        Using fill As New SolidBrush(If(Enabled, Color.FromArgb(70, 150, 230), Color.Gray))
            e.Graphics.FillRectangle(fill, New Rectangle(r.X, r.Y, w, r.Height))
        End Using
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
        If Width <= 0 Then Exit Sub
        Value = CInt(Maximum * Math.Max(0, Math.Min(Width, x)) / Width)
        RaiseEvent Scroll(Me, EventArgs.Empty)
    End Sub

End Class

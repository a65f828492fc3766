Imports System.ComponentModel

''' <summary>
''' A panel that draws a 1-px line on the side(s) named by Border3DSide.
''' </summary>
Public Class myPanel
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Bottom matches the DefaultValue attribute below, so the designer writes nothing for a panel
    ''' left at Bottom.
    ''' </summary>
    Private _border3DSide As Border3DSide = Border3DSide.Bottom

    Public Sub New()
        ' ResizeRedraw makes a resize repaint the whole panel, so the lines follow the new edges
        ' instead of staying where the old ones were.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>The side on which the line is drawn (All draws a frame, Middle nothing).</summary>
    <Category("Appearance"), DefaultValue(GetType(Border3DSide), "Bottom")> _
    Public Property Border3DSide() As Border3DSide
        Get
            Return _border3DSide
        End Get
        Set(ByVal value As Border3DSide)
            _border3DSide = value
            ' Repaints at once so the new side shows without waiting for another redraw.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        ' A collapsed or zero-size panel has no pixel to draw on.
        If r.Width <= 0 OrElse r.Height <= 0 Then Return
        Using pen As New Pen(SystemColors.ControlDark)
            ' Each side is a separate flag bit, so a combined value such as All passes several of
            ' these tests.
            If (_border3DSide And Border3DSide.Top) = Border3DSide.Top Then
                e.Graphics.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top)
            End If
            If (_border3DSide And Border3DSide.Bottom) = Border3DSide.Bottom Then
                ' Right and Bottom lie one past the last pixel: on a 100 x 20 panel this line runs
                ' at y = 19 from x = 0 to 99.
                e.Graphics.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            End If
            If (_border3DSide And Border3DSide.Left) = Border3DSide.Left Then
                e.Graphics.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom - 1)
            End If
            If (_border3DSide And Border3DSide.Right) = Border3DSide.Right Then
                e.Graphics.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
            End If
        End Using
    End Sub
End Class

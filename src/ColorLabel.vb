' Paints a small square swatch in its BackColor, with an outer border in BorderColor and a
' one-pixel white border just inside it. Hovering draws a red outer border straight onto the
' control, and leaving draws BorderColor again. These two strokes are made outside the paint
' cycle, so any later repaint brings back the normal BorderColor border.
Imports System.ComponentModel
Imports ScreenRecordingSuite.Tools

Public Class ColorLabel
  Inherits Control

  Public Sub New(ByVal BackgroundColor As Color)
    Me.BackColor = BackgroundColor
    ' Custom painting with double buffering, plus a redraw on every resize, means both borders are
    ' always drawn at the current size without flicker.
    Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    Me.UpdateStyles()
  End Sub

  Private _borderColor As Color = System.Drawing.Color.FromArgb(65, 173, 236)
  <DefaultValue(GetType(Color), "65, 173, 236")> _
  Property BorderColor() As Color
    Set(ByVal value As Color)
      _borderColor = value
      Me.Invalidate()
    End Set
    Get
      Return _borderColor
    End Get
  End Property

  Protected Overrides ReadOnly Property DefaultSize() As Size
    Get
      Return New Size(16, 16)
    End Get
  End Property
  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
    Try
      Dim g As Graphics = e.Graphics
      Dim r As Rectangle = Me.ClientRectangle
      Using b As New SolidBrush(BackColor)
        g.FillRectangle(b, r)
      End Using
      ControlPaint.DrawBorder(g, r, BorderColor, ButtonBorderStyle.Solid)
      ' Shrinking the rectangle by one pixel on each side puts the white border just inside the
      ' colored one; for example, a 16x16 client area gets a 14x14 inner outline.
      r.Inflate(-1, -1)
      ControlPaint.DrawBorder(g, r, Color.White, ButtonBorderStyle.Solid)
    Catch ex As Exception
      log(ex.ToString)
    End Try
  End Sub

  Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
    Try
      Dim g As Graphics = Me.CreateGraphics()
      Dim r As Rectangle = Me.ClientRectangle
      ControlPaint.DrawBorder(g, r, Color.Red, ButtonBorderStyle.Solid)
      g.Dispose()
    Catch ex As Exception
      log(ex.ToString)
    End Try
    MyBase.OnMouseEnter(e)
  End Sub

  Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
    Try
      Dim g As Graphics = Me.CreateGraphics()
      Dim r As Rectangle = Me.ClientRectangle
      ControlPaint.DrawBorder(g, r, BorderColor, ButtonBorderStyle.Solid)
      g.Dispose()
    Catch ex As Exception
      log(ex.ToString)
    End Try
    MyBase.OnMouseLeave(e)
  End Sub
End Class

' Draws a borderless form as a red dash-dot frame, with a paused label when the shared recording
' status is paused. The constructor sets up double-buffered user painting, and OnPaint redraws the
' whole frame on each paint.
Option Strict On
Option Explicit On
Imports System.Drawing.Drawing2D

Public Class frmTest

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' Without ResizeRedraw, a resize would repaint only the newly exposed strips, leaving the
        ' old frame edges behind.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)

        Me.UpdateStyles()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
    End Sub
    ''' <summary>
    ''' Begin implementing our own paint routines
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)
        Me.SuspendLayout()

        Dim g As Graphics = e.Graphics
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
        g.SmoothingMode = SmoothingMode.HighSpeed

        Dim rc As Rectangle = Me.DisplayRectangle

        Dim myPen As New Pen(Brushes.Red, ScreenRecording.RegionBolderWidth)
        myPen.DashStyle = DashStyle.DashDot

        ' Shrinks the area by 2 pixels on each side, so a 400x300 area becomes a 396x296 rectangle
        ' starting at (2,2).
        rc = New Rectangle(rc.X + 2, rc.Y + 2, rc.Width - 4, rc.Height - 4)

        g.DrawRectangle(myPen, rc)
        myPen.Dispose()

        Dim myFont As New Font(Me.Font.FontFamily, 15, FontStyle.Regular, GraphicsUnit.Point)

        If ScreenRecording.Status = ScreenRecording.recordingStatus.Paused Then
            ' The text is offset by the pen width on both axes so it sits inside the frame line.
            g.DrawString(Lang.commPaused, myFont, Brushes.Red, ScreenRecording.RegionBolderWidth, ScreenRecording.RegionBolderWidth)
        End If
        myFont.Dispose()

        Me.ResumeLayout()

    End Sub

End Class

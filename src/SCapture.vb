''' <summary>
''' Screen pictures, taken with Graphics.CopyFromScreen (works under Mono/X11), with the
''' default cursor drawn at the cursor position when asked.
''' </summary>
Public Class SCapture

    ''' <summary>The whole primary screen, the size of Var.screenWidth x Var.screenHeight.</summary>
    Public Shared Function FullScreen(ByVal includeMouse As Boolean) As Image
        Return ScreenRectangle(Screen.PrimaryScreen.Bounds, includeMouse)
    End Function

    ''' <summary>One rectangle of the screen, in screen coordinates; Nothing when it is empty.</summary>
    Public Shared Function ScreenRectangle(ByVal rect As Rectangle, ByVal includeMouse As Boolean) As Image
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Return Nothing
        Dim bmp As New Bitmap(rect.Width, rect.Height, Imaging.PixelFormat.Format32bppArgb)
        Try
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(rect.Location, Point.Empty, rect.Size, CopyPixelOperation.SourceCopy)
                If includeMouse Then DrawCursor(g, rect.Location)
            End Using
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        Return bmp
    End Function

    ''' <summary>Draws the default cursor where the cursor is, its hot spot on the cursor position.</summary>
    Private Shared Sub DrawCursor(ByVal g As Graphics, ByVal origin As Point)
        Try
            Dim cur As Cursor = Cursors.Default
            Dim pos As Point = Cursor.Position
            Dim hotSpot As Point = cur.HotSpot
            Dim bounds As New Rectangle(pos.X - origin.X - hotSpot.X, pos.Y - origin.Y - hotSpot.Y, cur.Size.Width, cur.Size.Height)
            cur.Draw(g, bounds)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

End Class

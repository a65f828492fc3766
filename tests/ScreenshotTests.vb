Imports System.Drawing.Imaging
Imports System.Reflection

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ScreenshotTests

    ''' <summary>The picked area in every test: over the empty desktop, clear of the main window.</summary>
    Private ReadOnly area As New Rectangle(20, 20, 200, 150)

    <SetUp>
    Public Sub QuickScreenshotsAndNoPictureOnTheClipboard()
        ' Both options start off, so the main window stays up and no cursor is drawn into the
        ' pictures.
        Config.screenshotHideMe = False
        Config.screenshotIncludeMouse = False
        ' Loads /dev/null into the clipboard, so it holds no PNG. ClipboardPicture then fails
        ' unless the test itself copied a picture.
        Using p As Process = Process.Start(New ProcessStartInfo("xclip", "-selection clipboard -i /dev/null") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

#Region "Driving the picker"
    ''' <summary>
    ''' Clicks the main window's Screenshot button and hands the open picker to drive. True when the
    ''' picker closed itself by the end of drive (otherwise it is closed here).
    ''' </summary>
    Private Function TakeScreenshot(ByVal f As frmMain, ByVal drive As Action(Of selectScreenshotRegion)) As Boolean
        ' These are written inside the timer tick and read after the click returns.
        Dim closedItself As Boolean = False
        Dim failure As Exception = Nothing
        Dim watch As New Timer With {.Interval = 50}
        AddHandler watch.Tick, Sub()
                                   ' Ticks every 50 ms until the picker is open and visible. The
                                   ' timer stops before drive runs, so a later tick can't enter
                                   ' drive a second time while drive pumps messages.
                                   Dim picker As selectScreenshotRegion = Application.OpenForms.OfType(Of selectScreenshotRegion).FirstOrDefault
                                   If picker Is Nothing OrElse Not picker.Visible Then Return
                                   watch.Stop()
                                   Try
                                       ' Exceptions from drive, including failed assertions, are
                                       ' caught here rather than escaping from a timer tick into
                                       ' the message loop. They are thrown again after the click.
                                       drive(picker)
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   ' Read before the forced close below, so the result tells
                                   ' whether drive's own steps closed the picker.
                                   closedItself = Not picker.Visible
                                   ' Enabled as by the press that cancels; Mono does not close a disabled form.
                                   picker.Enabled = True
                                   If picker.Visible Then picker.Close()
                               End Sub
        watch.Start()
        ' The timer starts first because the picker opens while this click is handled and is
        ' driven from the tick.
        f.toolScreenshot.PerformButtonClick()
        watch.Dispose()
        ' ExceptionDispatchInfo keeps the original stack trace, so a failure reports the
        ' assertion's own line.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return closedItself
    End Function

    ''' <summary>
    ''' This overload opens a main window for the screenshot and disposes it afterwards.
    ''' </summary>
    Private Function TakeScreenshot(ByVal drive As Action(Of selectScreenshotRegion)) As Boolean
        Using f As New frmMain
            f.Show()
            Return TakeScreenshot(f, drive)
        End Using
    End Function

    Private Sub Mouse(ByVal picker As Form, ByVal what As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        ' The OnMouse handlers are protected on Control, so they are reached through reflection.
        ' Each call passes one click at (x,y) in the picker's coordinates, which equal screen
        ' coordinates because the picker covers the screen.
        GetType(Control).GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(picker, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    Private Sub Drag(ByVal picker As Form, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(picker, "Down", MouseButtons.Left, x1, y1)
        ' The middle move uses integer division. A drag from (60,60) to (100,100) passes (80,80),
        ' giving the three stroke points the undo test expects.
        Mouse(picker, "Move", MouseButtons.Left, (x1 + x2) \ 2, (y1 + y2) \ 2)
        Mouse(picker, "Move", MouseButtons.Left, x2, y2)
        Mouse(picker, "Up", MouseButtons.Left, x2, y2)
    End Sub

    Private Sub Click(ByVal picker As Form, ByVal x As Integer, ByVal y As Integer)
        Mouse(picker, "Down", MouseButtons.Left, x, y)
        Mouse(picker, "Up", MouseButtons.Left, x, y)
    End Sub

    ''' <summary>
    ''' Drags the test area and returns the drawing toolbar; the form is enabled as the mouse hook
    ''' does on the first press.
    ''' </summary>
    Private Function PickArea(ByVal picker As selectScreenshotRegion) As DrawToolsScreenshot
        ' With the test area this drags from (20,20) to (220,170).
        Drag(picker, area.Left, area.Top, area.Right, area.Bottom)
        picker.Enabled = True
        Return Part(Of DrawToolsScreenshot)(picker, "drawToolsControl")
    End Function

    Private Function Part(Of T)(ByVal picker As selectScreenshotRegion, ByVal name As String) As T
        ' Reads a non-public instance property of the picker by name and casts it to T.
        Return CType(GetType(selectScreenshotRegion).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(picker), T)
    End Function

    ''' <summary>The clipboard's picture as other programs get it (image/png through xclip).</summary>
    Private Function ClipboardPicture() As Bitmap
        ' -t image/png asks xclip for the clipboard in that type only.
        Dim psi As New ProcessStartInfo("xclip", "-o -selection clipboard -t image/png") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim ms As New MemoryStream
            ' Pumped, in case this process still owns the clipboard and has to answer.
            Dim copy As Threading.Tasks.Task = p.StandardOutput.BaseStream.CopyToAsync(ms)
            ' A five-second deadline. On timeout xclip is killed and the exit-code check fails
            ' instead of the test hanging.
            Dim until As Date = Now.AddSeconds(5)
            While Not copy.IsCompleted AndAlso Now < until
                Pump(20)
            End While
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
            ' xclip exits non-zero when the clipboard has no PNG, as after the setup's clearing.
            Assert.AreEqual(0, p.ExitCode, "the clipboard holds a PNG picture")
            Return New Bitmap(ms)
        End Using
    End Function

    ''' <summary>
    ''' Answers the save dialog that comes next with the file name, or Cancel for Nothing.
    ''' </summary>
    Private Sub AnswerSaveDialog(ByVal fileName As String)
        ' Must be called before the click that opens the dialog. The dialog is modal, and this
        ' timer's ticks run inside its loop.
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms
                                       Dim controls As List(Of Control) = AllControls(dialog)
                                       ' The save dialog is recognised by a combo box holding a
                                       ' default name that starts with "Screenshot_".
                                       Dim nameBox As ComboBox = controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.Text.StartsWith("Screenshot_"))
                                       If nameBox Is Nothing Then Continue For
                                       ' Disposed at once, so the dialog is answered only once.
                                       watch.Dispose()
                                       If fileName IsNot Nothing Then nameBox.Text = fileName
                                       ' The button is found by its caption: Cancel when no name
                                       ' is given, otherwise Save.
                                       controls.OfType(Of Button).First(Function(b) b.Text = If(fileName Is Nothing, "Cancel", "Save")).PerformClick()
                                       Exit For
                                   Next
                               End Sub
        watch.Start()
    End Sub

    Private Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            ' Collects depth-first, each control followed by all of its descendants.
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    Private Function IsRed(ByVal c As Color) As Boolean
        ' Red means R above 180 with G and B below 90, so the shaded edges of a red mark still
        ' count.
        Return c.R > 180 AndAlso c.G < 90 AndAlso c.B < 90
    End Function
#End Region

    <Test>
    Public Sub ScreenshotButtonCopiesTheDraggedAreaWithItsRectangle()
        Dim drew As Boolean = TakeScreenshot(Sub(picker)
                                                 ' The picker equals the screen, so a picture pixel
                                                 ' is the picker point less the area's (20,20)
                                                 ' origin.
                                                 Assert.AreEqual(Screen.PrimaryScreen.Bounds, picker.Bounds, "the picker covers the screen")
                                                 Dim tools As DrawToolsScreenshot = PickArea(picker)
                                                 Assert.IsTrue(tools.Visible, "the drawing toolbar shows under the area")
                                                 ' The toolbar sits 3 px under the area's bottom: 170
                                                 ' + 3 = 173.
                                                 Assert.AreEqual(area.Bottom + 3, tools.Top)
                                                 tools.buttonRectangle.PerformClick()
                                                 ' The rectangle from (40,40) to (120,100) becomes
                                                 ' (20,20)-(100,80) in the picture. (20,50) lies on
                                                 ' its left side, (60,80) on its bottom and (60,50)
                                                 ' inside it.
                                                 Drag(picker, 40, 40, 120, 100)
                                                 tools.buttonAccept.PerformButtonClick()
                                             End Sub)
        Assert.IsTrue(drew, "accept closes the picker")
        Using picture As Bitmap = ClipboardPicture()
            Assert.AreEqual(area.Size, picture.Size)
            Assert.IsTrue(IsRed(picture.GetPixel(20, 50)), "the rectangle's left side")
            Assert.IsTrue(IsRed(picture.GetPixel(60, 80)), "the rectangle's bottom side")
            Assert.IsFalse(IsRed(picture.GetPixel(60, 50)), "inside the rectangle")
        End Using
    End Sub

    <Test>
    Public Sub ScreenshotOptionsAreKeptAndHideMeHidesTheMainWindowWhileTaking()
        Dim visibleWhileTaking As Boolean = True
        Using f As New frmMain
            f.Show()
            f.toolCaptureCursor.PerformClick()
            f.toolHideMeWhenScreenshot.PerformClick()
            Assert.IsTrue(f.toolCaptureCursor.Checked AndAlso f.toolHideMeWhenScreenshot.Checked)
            ' Drive only notes whether the main window is visible while the picker is open;
            ' TakeScreenshot then closes the picker.
            TakeScreenshot(f, Sub(picker) visibleWhileTaking = f.Visible)
            Assert.IsFalse(visibleWhileTaking)
            Assert.IsTrue(f.Visible, "the main window is back after the screenshot")
        End Using
        ScreenRecordingSuite.My.Settings.Reload()
        ' After the reload, both options read back true, so they were saved.
        Assert.IsTrue(Config.screenshotIncludeMouse AndAlso Config.screenshotHideMe)
        Using f As New frmMain
            f.Show()
            Assert.IsTrue(f.toolCaptureCursor.Checked AndAlso f.toolHideMeWhenScreenshot.Checked)
        End Using
    End Sub

    <Test>
    Public Sub DragIsNormalisedAndAMovedAreaStaysOnTheScreen()
        Dim whole, upward, moved As Rectangle
        TakeScreenshot(Sub(picker)
                           ' From the first pixel to the last is the whole screen.
                           Drag(picker, 0, 0, Var.screenWidth - 1, Var.screenHeight - 1)
                           ' The inclusive end pixel makes the width and height the full screen
                           ' size.
                           whole = picker.SelectedImageRect
                           ' Undo with no marks drops this area, so the next drag picks a new one.
                           picker.Enabled = True
                           Part(Of DrawToolsScreenshot)(picker, "drawToolsControl").buttonUndo.PerformClick()
                           Drag(picker, 300, 250, 100, 100)
                           ' The upward drag from (300,250) to (100,100) comes out normalised as
                           ' (100,100,200,150).
                           upward = picker.SelectedImageRect
                           ' Hovers and presses at (200,175), the area's centre. The drag moves
                           ' the area by (-600, screenHeight+225), far past the lower-left corner.
                           ' It is held at (0, screenHeight-150) with its size kept.
                           Mouse(picker, "Move", MouseButtons.None, 200, 175)
                           Mouse(picker, "Down", MouseButtons.Left, 200, 175)
                           Mouse(picker, "Move", MouseButtons.Left, -400, Var.screenHeight + 400)
                           Mouse(picker, "Up", MouseButtons.Left, -400, Var.screenHeight + 400)
                           moved = picker.SelectedImageRect
                       End Sub)
        Assert.AreEqual(New Rectangle(0, 0, Var.screenWidth, Var.screenHeight), whole)
        Assert.AreEqual(New Rectangle(100, 100, 200, 150), upward)
        Assert.AreEqual(New Rectangle(0, Var.screenHeight - 150, 200, 150), moved)
    End Sub

    <Test>
    Public Sub UndoTakesBackTheLastMarkThenTheAreaAndRightClickStepsBackThenCancels()
        Dim cancelled As Boolean = TakeScreenshot(Sub(picker)
                                                      Dim tools As DrawToolsScreenshot = PickArea(picker)
                                                      tools.buttonRectangle.PerformClick()
                                                      Drag(picker, 40, 40, 100, 100)
                                                      Drag(picker, 120, 60, 200, 150)
                                                      tools.buttonUndo.PerformClick()
                                                      ' The second rectangle is gone and the first remains
                                                      ' as (40,40,60,60).
                                                      Assert.AreEqual(1, picker.OperateManager.OperateCount)
                                                      Assert.AreEqual(New Rectangle(40, 40, 60, 60), picker.OperateManager.OperateList(0).Data)
                                                      ' A plain click with the line or highlight tool leaves no point for the next stroke.
                                                      For Each tool As ToolStripButton In {tools.buttonLine, tools.buttonHighLight}
                                                          tool.PerformClick()
                                                          Click(picker, 50, 50)
                                                          Drag(picker, 60, 60, 100, 100)
                                                          ' Stroke 1 holds only the three drag points, with
                                                          ' nothing from the click at (50,50). This is checked
                                                          ' for each tool, and each stroke is undone before
                                                          ' the next.
                                                          CollectionAssert.AreEqual(New Point() {New Point(60, 60), New Point(80, 80), New Point(100, 100)}, picker.OperateManager.OperateList(1).Data, tool.Name)
                                                          tools.buttonUndo.PerformClick()
                                                      Next
                                                      ' The context-menu Undo takes off the remaining
                                                      ' rectangle, just as the button does.
                                                      Part(Of ToolStripMenuItem)(picker, "menuItemUndo").PerformClick()
                                                      Assert.AreEqual(0, picker.OperateManager.OperateCount)
                                                      Assert.IsTrue(picker.SelectedImage)
                                                      tools.buttonUndo.PerformClick()
                                                      Assert.IsFalse(picker.SelectedImage, "undo with no marks drops the area")

                                                      ' Right-button release outside the area drops the
                                                      ' area but keeps the picker open. A second release,
                                                      ' with no area left, closes it.
                                                      PickArea(picker)
                                                      Mouse(picker, "Up", MouseButtons.Right, 600, 500)
                                                      Assert.IsFalse(picker.SelectedImage, "right click outside the area drops it")
                                                      Assert.IsTrue(picker.Visible)
                                                      picker.Enabled = True ' by the mouse hook, on the press
                                                      Mouse(picker, "Up", MouseButtons.Right, 600, 500)
                                                  End Sub)
        Assert.IsTrue(cancelled, "right click with no area closes the picker")
    End Sub

    <Test>
    Public Sub TypedTextIsKeptAndEmptyTextDropped()
        Dim closed As Boolean = TakeScreenshot(Sub(picker)
                                                   Dim tools As DrawToolsScreenshot = PickArea(picker)
                                                   Dim box As TextBox = Part(Of TextBox)(picker, "textBox")
                                                   tools.buttonText.PerformClick()
                                                   ' With the text tool, a click inside the area opens
                                                   ' the text box at that point.
                                                   Click(picker, 50, 40)
                                                   Assert.IsTrue(box.Visible)
                                                   ' Clicking elsewhere while the box is empty drops
                                                   ' the text without adding a mark.
                                                   Click(picker, 150, 150)
                                                   Assert.AreEqual(0, picker.OperateManager.OperateCount, "an empty text is dropped")
                                                   Assert.IsFalse(box.Visible)
                                                   Click(picker, 50, 40)
                                                   box.Text = "WWW"
                                                   ' Clicking away commits "WWW" as one completed mark
                                                   ' placed at (50,40).
                                                   Click(picker, 150, 150)
                                                   Dim data As DrawTextData = DirectCast(picker.OperateManager.OperateList.Single.Data, DrawTextData)
                                                   Assert.AreEqual("WWW", data.Text)
                                                   Assert.IsTrue(data.Completed)
                                                   Assert.AreEqual(New Point(50, 40), data.TextRect.Location)
                                                   ' A double click inside the area takes the picture.
                                                   Mouse(picker, "DoubleClick", MouseButtons.Left, 100, 100)
                                               End Sub)
        Assert.IsTrue(closed)
        Using picture As Bitmap = ClipboardPicture()
            Assert.AreEqual(area.Size, picture.Size)
            Dim redPixels As Integer = 0
            ' Text at picker (50,40) lands at picture (30,20). This window covers its first
            ' letters, and more than 20 red pixels count as drawn text.
            For x As Integer = 30 To 70
                For y As Integer = 20 To 40
                    If IsRed(picture.GetPixel(x, y)) Then redPixels += 1
                Next
            Next
            Assert.Greater(redPixels, 20, "the text is in the picture")
        End Using
    End Sub

    <Test>
    Public Sub ImageFilterChangesTheAreaAndClearTakesItOff()
        TakeScreenshot(Sub(picker)
                           Dim tools As DrawToolsScreenshot = PickArea(picker)
                           ' Invert is picked from the filter drop-down by its key.
                           tools.buttonImageFilter.DropDownItems("Invert").PerformClick()
                           tools.buttonAccept.PerformButtonClick()
                       End Sub)
        Dim inverted As Bitmap = ClipboardPicture()
        TakeScreenshot(Sub(picker)
                           Dim tools As DrawToolsScreenshot = PickArea(picker)
                           tools.buttonImageFilter.DropDownItems("Invert").PerformClick()
                           tools.buttonRectangle.PerformClick()
                           Drag(picker, 40, 40, 100, 100)
                           ' Clear takes off both the filter and the rectangle, so this second
                           ' picture should match the screen.
                           tools.buttonClear.PerformClick()
                           tools.buttonAccept.PerformButtonClick()
                       End Sub)
        Dim plain As Bitmap = ClipboardPicture()
        ' The screen is captured afterwards as the reference. The inverted picture must hold 255
        ' minus each channel, and the plain one the same colour. (20,50) lies where the
        ' rectangle's left side was, so it also shows the mark is gone.
        Using screen As Bitmap = CType(SCapture.ScreenRectangle(area, False), Bitmap)
            For Each p As Point In {New Point(5, 5), New Point(20, 50), New Point(150, 120)}
                Dim s As Color = screen.GetPixel(p.X, p.Y)
                Assert.AreEqual(Color.FromArgb(255 - s.R, 255 - s.G, 255 - s.B).ToArgb, inverted.GetPixel(p.X, p.Y).ToArgb)
                Assert.AreEqual(s.ToArgb, plain.GetPixel(p.X, p.Y).ToArgb)
            Next
        End Using
        inverted.Dispose()
        plain.Dispose()
    End Sub

    <Test>
    Public Sub SaveWritesTheFormatOfTheExtensionAndRemembersIt()
        ' An extension with no known format, .xyz, is saved as PNG.
        Dim formats As New Dictionary(Of String, ImageFormat) From {{".jpg", ImageFormat.Jpeg}, {".bmp", ImageFormat.Bmp}, {".xyz", ImageFormat.Png}}
        For Each ext As String In formats.Keys
            Dim file As String = Path.Combine(Folder, "screenshot" & ext)
            ' The old file is deleted so Image.FromFile reads the file written in this pass.
            If IO.File.Exists(file) Then IO.File.Delete(file)
            Dim closed As Boolean = TakeScreenshot(Sub(picker)
                                                       AnswerSaveDialog(file)
                                                       PickArea(picker).buttonSave.PerformClick()
                                                   End Sub)
            Assert.IsTrue(closed)
            Using saved As Image = Image.FromFile(file)
                ' RawFormat gives the encoding actually written, whatever the extension says.
                Assert.AreEqual(formats(ext).Guid, saved.RawFormat.Guid, ext)
                Assert.AreEqual(area.Size, saved.Size)
            End Using
            ' The format is remembered as the extension without its dot, "xyz" included.
            Assert.AreEqual(ext.TrimStart("."c), Config.screenshotOutputFormat)
        Next
        ' A cancelled save closes the picker and keeps the last format.
        Dim cancelled As Boolean = TakeScreenshot(Sub(picker)
                                                      AnswerSaveDialog(Nothing)
                                                      PickArea(picker).buttonSave.PerformClick()
                                                  End Sub)
        Assert.IsTrue(cancelled)
        ' Cancelling leaves the format from the last save, "xyz".
        Assert.AreEqual("xyz", Config.screenshotOutputFormat)
    End Sub

End Class

Imports System.Collections.Specialized
Imports System.Reflection

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WebcamTests

    ''' <summary>
    ''' Resets every setting the tests read: an emptied output folder of their own, an empty
    ''' recording list, no hotkeys or hotkey tips and no default camera. Each test then starts
    ''' alike, whatever ran before it.
    ''' </summary>
    <SetUp>
    Public Sub OwnSettings()
        Config.outputFolder = Path.Combine(Folder, "webcam")
        If Directory.Exists(Config.outputFolder) Then Directory.Delete(Config.outputFolder, True)
        Config.recordingList = New StringCollection
        Config.audioSource = 0
        Config.hotkeyEnabled = False
        Config.tipsHotkeyShow = False
        Config.webCamDefaultDeviceName = ""
        Config.webCamEditFontSize = "12"
        Config.webCamEditFontBackColorEnable = False
        Environment.SetEnvironmentVariable("STANDIN_WEBCAMS", Nothing)
    End Sub

    ''' <summary>
    ''' Stops a recording that a failed test may have left running and clears the camera list
    ''' variable for the tests that follow.
    ''' </summary>
    <TearDown>
    Public Sub NoRecordingLeft()
        ScreenRecording.StopRecording()
        Environment.SetEnvironmentVariable("STANDIN_WEBCAMS", Nothing)
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' The method is looked up on Control itself, so the protected On... handlers of any control
    ''' can be reached. The call still runs the control's own override.
    ''' </summary>
    Private Shared Sub Invoke(ByVal target As Object, ByVal method As String, ByVal ParamArray args As Object())
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>
    ''' GetField on the runtime type finds a private field only when that exact type declares it,
    ''' not a base class.
    ''' </summary>
    Private Shared Function PrivateField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' The loose bounds allow for the colour shift of the video's compression.
    ''' </summary>
    Private Shared Function IsRed(ByVal c As Color) As Boolean
        Return c.R > 170 AndAlso c.G < 90 AndAlso c.B < 90
    End Function
#End Region

    <Test>
    Public Sub WebcamRecordingShowsTheCameraInTheRegionWithTheEditPopupsTextImageAndEffect()
        Config.tipsWebcamShow = True
        Dim tipsText As String = ""
        Using f As New frmMain
            f.Show()
            Pump(100)
            ' Toolbar clicks block while these dialogs are open modally, so the timers drive them:
            ' one picks a 320 x 240 area at 100,100 and the other answers the tips with "don't
            ' show again".
            Using pick As Timer = PickArea(New Size(320, 240), New Point(100, 100)),
                  answer As Timer = WhenShown(Of frmRecordingTips)(Sub(tips)
                                                     tipsText = tips.lblContent.Text
                                                     tips.cbDontShow.Checked = True
                                                     tips.btnOK.PerformClick()
                                                 End Sub)
                f.toolWebcam.PerformClick()
            End Using
            ' Rethrows what a dialog drive threw, so a failed drive fails here and not as a hang.
            ThrowDriveFailure()
            Assert.AreEqual(Lang.recordTipsWebcam, tipsText)
            Assert.IsFalse(Config.tipsWebcamShow)
            Assert.AreEqual(ScreenRecording.recordingStatus.Recording, ScreenRecording.Status)
            Dim area As Rectangle = ScreenRecording.CaptureRect
            Dim webcam As frmOverlayWebcam = Application.OpenForms.OfType(Of frmOverlayWebcam).Single
            ' The camera starts 4 px inside the area's bottom-right corner. For an area at x 100
            ' and 320 wide, its left edge is 416 minus its width.
            Assert.AreEqual(New Point(area.Right - 4 - webcam.Width, area.Bottom - 4 - webcam.Height), webcam.Location, "bottom right, inside the area")

            Dim bar As frmControlBar = Application.OpenForms.OfType(Of frmControlBar).Single
            bar.btnWebcam.PerformClick()
            Dim edit As frmWebcamEdit = Application.OpenForms.OfType(Of frmWebcamEdit).Single
            Assert.IsTrue(edit.Visible)
            ' The edit popup must lie outside the captured rectangle, or it would appear in the
            ' video.
            Assert.IsFalse(area.IntersectsWith(edit.Bounds), "the popup is not recorded")
            edit.rtbText.Text = "REC %longTime%"
            edit.PositionText.Position = Var.Position.TopLeft
            edit.PositionImage.Position = Var.Position.BottomRight
            ' The first picture of the list: a red diamond.
            Invoke(edit.flpImages.Controls(0), "OnClick", EventArgs.Empty)
            ' The effect picture is found by its filter name, Invert, not by its place in the
            ' list.
            Invoke(edit.flpImageEffect.Controls.Cast(Of webcamPicturebox).Single(Function(p) p.ImageFilter = "Invert"), "OnClick", EventArgs.Empty)
            ' A second press of the bar button hides the popup.
            bar.btnWebcam.PerformClick()
            Assert.IsFalse(edit.Visible)
            ' Moves the pointer to the screen corner, outside the area that starts at 100,100.
            Cursor.Position = Point.Empty
            Pump(2500)
            bar.btnStop.PerformClick()
            Pump(100)
            Assert.IsTrue(webcam.IsDisposed AndAlso edit.IsDisposed)
            Assert.AreEqual("REC %longTime%", Config.webCamEditLastText, "kept for the next time")

            Dim frameFile As String = Path.Combine(Folder, "webcam.png")
            ' -sseof -0.5 seeks to half a second before the end, and one frame is written as a
            ' PNG.
            Run("ffmpeg", "-v error -y -sseof -0.5 -i """ & ScreenRecording.OutputFile & """ -frames:v 1 """ & frameFile & """")
            Using frame As New Bitmap(frameFile)
                ' A point of the camera's 320 x 240 picture in the video.
                Dim at As Func(Of Integer, Integer, Color) = Function(x, y) frame.GetPixel(webcam.Left - area.Left + x * webcam.ClientSize.Width \ 320, webcam.Top - area.Top + y * webcam.ClientSize.Height \ 240)
                Dim last As Color = at(300, 60)
                ' Inverting the blue bar gives high red and green with low blue.
                Assert.IsTrue(last.R > 170 AndAlso last.G > 170 AndAlso last.B < 90, "the blue bar inverted: " & last.ToString)
                Assert.IsTrue(IsRed(at(284, 204)), "the diamond at the bottom right: " & at(284, 204).ToString)
                Dim red As Integer = 0
                ' Counts red pixels in the top-left band, where the text was placed.
                For y As Integer = 4 To 24
                    For x As Integer = 4 To 100
                        If IsRed(at(x, y)) Then red += 1
                    Next
                Next
                Assert.Greater(red, 5, "the text at the top left")
            End Using
        End Using
    End Sub

    <Test>
    Public Sub MoveToItemsDraggingAndResizingKeepTheWebcamInsideTheArea()
        Dim area As New Rectangle(100, 100, 400, 300)
        Using webcam As New frmOverlayWebcam(area)
            webcam.Show()
            Pump(300)
            Dim w As Integer = webcam.Width, h As Integer = webcam.Height
            ' The area spans x 100 to 500 and y 100 to 400, and each place keeps a 4 px margin:
            ' the right edge is 496 - w and the centre is 100 + (400 - w) \ 2.
            Dim expected As New Dictionary(Of ToolStripMenuItem, Point) From {
                {webcam.MoveToTopLeftToolStripMenuItem, New Point(104, 104)},
                {webcam.MoveToTopToolStripMenuItem, New Point(100 + (400 - w) \ 2, 104)},
                {webcam.MoveToTopRightToolStripMenuItem, New Point(496 - w, 104)},
                {webcam.MoveToLeftToolStripMenuItem, New Point(104, 100 + (300 - h) \ 2)},
                {webcam.MoveToRightToolStripMenuItem, New Point(496 - w, 100 + (300 - h) \ 2)},
                {webcam.MoveToBottomLeftToolStripMenuItem, New Point(104, 396 - h)},
                {webcam.MoveToBottomToolStripMenuItem, New Point(100 + (400 - w) \ 2, 396 - h)},
                {webcam.MoveToBottomRightToolStripMenuItem, New Point(496 - w, 396 - h)}}
            For Each item As ToolStripMenuItem In expected.Keys
                item.PerformClick()
                Assert.AreEqual(expected(item), webcam.Location, item.Text)
            Next

            ' Dragged by the picture so that its left edge would lie on the area's edge: it stays
            ' inside the frame's border, as it does on the right.
            Dim player As Control = DirectCast(PrivateField(webcam, "_cameraPlayer"), Control)
            Dim grab As New Point(20, 20)
            Invoke(player, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, grab.X, grab.Y, 0))
            ' The drag uses Cursor.Position, since the event's coordinates stay at the grab point.
            ' The cursor puts the left edge on x 100, and it stops at 104; y becomes 150 - 20 =
            ' 130.
            Cursor.Position = New Point(area.Left + grab.X, area.Top + 50)
            Pump(50)
            Invoke(player, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, grab.X, grab.Y, 0))
            Invoke(player, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, grab.X, grab.Y, 0))
            Assert.AreEqual(New Point(104, 130), webcam.Location)
            ' A cursor far past the area leaves the camera at the bottom-right margin.
            Cursor.Position = New Point(1000, 700)
            Pump(50)
            Invoke(player, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, grab.X, grab.Y, 0))
            Invoke(player, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, grab.X, grab.Y, 0))
            Invoke(player, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, grab.X, grab.Y, 0))
            Assert.AreEqual(New Point(496 - w, 396 - h), webcam.Location)

            webcam.MoveToTopLeftToolStripMenuItem.PerformClick()
            ' 700 x 700 from 104,104 is cut to the inner area: 400 - 8 by 300 - 8.
            webcam.Size = New Size(700, 700)
            Assert.AreEqual(New Rectangle(104, 104, 392, 292), webcam.Bounds, "resized up to the area's border")
        End Using
    End Sub

    <Test>
    Public Sub TheDefaultCameraIsShownAndNoCameraIsTold()
        Environment.SetEnvironmentVariable("STANDIN_WEBCAMS", "Front;Back")
        Dim devices As New AForge.Video.DirectShow.FilterInfoCollection(AForge.Video.DirectShow.FilterCategory.VideoInputDevice)
        Dim area As New Rectangle(100, 100, 400, 300)
        ' The default name "Back" must select the second listed device. An unknown name, "Gone",
        ' falls back to the first.
        For Each choice As String() In {New String() {"Back", devices(1).MonikerString}, New String() {"Gone", devices(0).MonikerString}}
            Config.webCamDefaultDeviceName = choice(0)
            Using webcam As New frmOverlayWebcam(area)
                webcam.Show()
                Pump(100)
                Dim source As AForge.Video.DirectShow.VideoCaptureDevice = DirectCast(PrivateField(webcam, "videoSource"), AForge.Video.DirectShow.VideoCaptureDevice)
                Assert.AreEqual(choice(1), source.MonikerString, "default """ & choice(0) & """")
                Assert.IsTrue(source.IsRunning)
            End Using
        Next

        ' ";" leaves no camera to list, so showing must report webcamNotFound and keep the default
        ' bottom-right place.
        Environment.SetEnvironmentVariable("STANDIN_WEBCAMS", ";")
        Using webcam As New frmOverlayWebcam(area)
            Assert.AreEqual(Lang.webcamNotFound, CaptureMessageBox(Sub() webcam.Show()))
            Assert.AreEqual(New Point(496 - webcam.Width, 396 - webcam.Height), webcam.Location, "still in its place")
        End Using
    End Sub

    <Test>
    Public Sub PlaceholdersBecomeTheTime()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The invariant culture gives fixed patterns, HH:mm for short time and HH:mm:ss for long
        ' time, so the expected text matches on any machine.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            ' Both %fullTime% markers are replaced, and %date% is left as it is.
            Assert.AreEqual("at 13:05 | 13:05:09 | 12/15/2012 13:05:09 | 12/15/2012 13:05:09 %date%",
                            frmWebcamEdit.replaceTimePlaceholders("at %shortTime% | %longTime% | %fullTime% | %fullTime% %date%", New Date(2012, 12, 15, 13, 5, 9)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class

Imports System.Collections.Specialized

''' <summary>
''' Runs on a single-threaded apartment thread, which Windows Forms requires for its forms, timers
''' and clipboard.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RecordingTests

    <SetUp>
    Public Sub OwnOutputFolder()
        ' Each test gets a fresh recordings folder under Folder, so any file found there was
        ' written by that test. Emptying recordingList lets tests compare the whole list.
        Config.outputFolder = Path.Combine(Folder, "recordings")
        If Directory.Exists(Config.outputFolder) Then Directory.Delete(Config.outputFolder, True)
        Config.recordingList = New StringCollection
        ' Audio and the hotkey tips start off, so a test that does not answer a tips form never
        ' meets one. The region test turns the tips back on for itself.
        Config.audioSource = 0
        Config.tipsHotkeyShow = False
    End Sub

    <TearDown>
    Public Sub NoRecordingLeft()
        ' Stops whatever a failed test left running. StartRecording refuses a second recording
        ' while one runs (the one-at-a-time check below), so a leftover recording would make later
        ' tests fail.
        ScreenRecording.StopRecording()
    End Sub

#Region "Helpers"
    Private Function Probe(ByVal file As String, ByVal entries As String) As String
        ' With -v error ffprobe prints only errors, and nw=1 drops the section wrappers. The
        ' output is then bare key=value lines such as "width=320" and "height=240", which the size
        ' checks match across the line feed.
        Return Run("ffprobe", "-v error -show_entries " & entries & " -of default=nw=1 """ & file & """")
    End Function

    Private Function Duration(ByVal file As String) As Double
        ' Val reads the leading number and stops at the first other character, so "duration=2.43"
        ' plus a line feed gives 2.43 once the key is removed. Output with no number gives 0,
        ' which fails the range check.
        Return Val(Probe(file, "format=duration").Replace("duration=", ""))
    End Function
#End Region

    <Test>
    Public Sub RegionRecordingWithPauseGivesAVideoOfTheRegionInTheList()
        Config.hotkeyEnabled = True
        Config.hotkeyRecordingPause = "F10"
        Config.tipsHotkeyShow = True
        Dim hotkeyTipsShown As Boolean = False
        ' Records the log's length before the test, or 0 when there is no log yet. The last check
        ' reads only text past this point, so entries from earlier tests can't satisfy it.
        Dim logged As Integer = If(IO.File.Exists(Tools.LogFile), IO.File.ReadAllText(Tools.LogFile).Length, 0)
        Using f As New frmMain
            f.Show()
            Pump(100)
            ' Both timers are set up before the Record click, so they can answer the area picker
            ' and the tips form that open while that click is handled.
            Using pick As Timer = PickArea(New Size(320, 240), New Point(100, 100)),
                  answer As Timer = WhenShown(Of frmRecordingTips)(Sub(tips)
                                                     ' The hotkey form of the tips shows the pause-hotkey
                                                     ' label and hides the general content. Ticking
                                                     ' "don't show" before OK must clear tipsHotkeyShow,
                                                     ' which is checked below.
                                                     hotkeyTipsShown = tips.lblPauseHotkey.Visible AndAlso Not tips.lblContent.Visible
                                                     tips.cbDontShow.Checked = True
                                                     tips.btnOK.PerformClick()
                                                 End Sub)
                f.toolRecord.PerformButtonClick()
            End Using
            ThrowDriveFailure()
            Assert.IsTrue(hotkeyTipsShown, "the hotkey tips")
            Assert.IsFalse(Config.tipsHotkeyShow)
            Assert.AreEqual(ScreenRecording.recordingStatus.Recording, ScreenRecording.Status)
            Assert.IsFalse(f.Visible)
            Dim box As frmRegionBox = Application.OpenForms.OfType(Of frmRegionBox).Single
            ' The picked area is 320x240 at (100,100). The box frames it with 4 px on each side,
            ' so it sits at (96,96) and is 328x248.
            Assert.AreEqual(New Rectangle(96, 96, 328, 248), box.Bounds)
            Dim bar As frmControlBar = Application.OpenForms.OfType(Of frmControlBar).Single
            Assert.IsTrue(bar.Visible)
            ' The bar sits directly under the box, left-aligned with it: 96 + 248 = 344.
            Assert.AreEqual(New Point(96, 344), bar.Location)

            Pump(1200)
            bar.btnPause.PerformClick()
            Assert.AreEqual(ScreenRecording.recordingStatus.Paused, ScreenRecording.Status)
            Assert.AreEqual(Lang.mainResume, bar.btnPause.Text)
            ' The box's bottom-right grip drags the recorded area bigger, and back.
            For Each size As Size In {New Size(368, 288), box.Size}
                ' The array is built before the first drag, so box.Size there is the starting
                ' 328x248 and the second pass drags the box back to it. Each pass hovers and
                ' presses on the grip at (Width-2, Height-2), then drags to the target size in box
                ' coordinates.
                Raise(box, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, box.Width - 2, box.Height - 2, 0))
                Raise(box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, box.Width - 2, box.Height - 2, 0))
                Raise(box, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, size.Width, size.Height, 0))
                Raise(box, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, size.Width, size.Height, 0))
                Pump(100)
                Dim capturer As BytescoutScreenCapturingLib.CapturerClass = ScreenRecording.ScreenCapturer
                ' The capture stays anchored at (100,100) and is the box size less 8. So 368x288
                ' gives 360x280, and 328x248 restores 320x240, all while paused.
                Assert.AreEqual(New Rectangle(100, 100, size.Width - 8, size.Height - 8), New Rectangle(capturer.CaptureRectLeft, capturer.CaptureRectTop, capturer.CaptureRectWidth, capturer.CaptureRectHeight))
            Next
            Pump(2000)
            f.menuPause.PerformClick()
            Assert.AreEqual(ScreenRecording.recordingStatus.Recording, ScreenRecording.Status)
            Pump(1200)
            ' The bar counts 1.2 s before the pause and 1.2 s after it. The 2 s paused and the
            ' resize pumps are left out, so it reads 00:00:02.
            StringAssert.StartsWith("00:00:02", bar.lblTime.Text)
            f.menuStop.PerformClick()
            Pump(100)

            Dim file As String = ScreenRecording.OutputFile
            StringAssert.IsMatch("^Recording_\d{8}_\d{6}\.mp4$", Path.GetFileName(file))
            Assert.AreEqual(Config.outputFolder, Path.GetDirectoryName(file))
            Assert.IsTrue(f.Visible)
            ' Stopping disposes both the control bar and the region box, and brings the main
            ' window back.
            Assert.IsTrue(bar.IsDisposed AndAlso box.IsDisposed)
            Assert.AreEqual(Path.GetFileName(file), f.lvRecodList.Items(0).Text)
            ' The settings list keeps the full path, while the list view shows only the file name.
            CollectionAssert.AreEqual(New String() {file}, Config.recordingList.Cast(Of String).ToArray)
            StringAssert.Contains("width=320" & vbLf & "height=240", Probe(file, "stream=width,height"))
            ' 2.4 s recorded; the 2 s pause is not in the video.
            Assert.That(Duration(file), Iz.InRange(2.0, 3.8))
            ' Registering the hotkey fails without user32, and the failure must appear in the log
            ' text written during this test.
            StringAssert.Contains("RegisterHotKey", IO.File.ReadAllText(Tools.LogFile).Substring(logged), "no user32: logged")
        End Using
    End Sub

    <Test>
    Public Sub FullScreenShowsItsTipsUntilDismissedAndRecordsTheScreen()
        Config.tipsFullscreenShow = True
        ' Counts how often the tips appear, across both WhenShown blocks.
        Dim shown As Integer = 0
        Using f As New frmMain
            f.Show()
            Using WhenShown(Of frmRecordingTips)(Sub(tips)
                                                     shown += 1
                                                     Assert.IsTrue(tips.lblContent.Visible)
                                                     tips.btnOK.PerformClick()
                                                 End Sub)
                f.toolFullScreen.PerformClick()
            End Using
            ThrowDriveFailure()
            Assert.AreEqual(1, shown)
            ' Closing the tips with OK alone, without the tick, leaves the flag on.
            Assert.IsTrue(Config.tipsFullscreenShow, "shown again next time")
            ' Full screen captures the whole 1280x800 screen from the origin.
            Assert.AreEqual(New Rectangle(0, 0, 1280, 800), ScreenRecording.CaptureRect)
            ' No room beside the area and no hotkeys (no user32): the bar waits in the corner.
            Dim bar As frmControlBar = Application.OpenForms.OfType(Of frmControlBar).Single
            ' The 340x56 bar goes to the bottom-right corner: 1280 - 340 = 940 and 800 - 56 = 744.
            Assert.AreEqual(New Rectangle(940, 744, 340, 56), bar.Bounds)
            bar.Hide()
            ' The menu item brings a hidden bar back.
            f.menuShowRecordingToolbar.PerformClick()
            Assert.IsTrue(bar.Visible)
            Pump(1000)
            bar.btnStop.PerformClick()
            Dim file As String = ScreenRecording.OutputFile
            StringAssert.Contains("width=1280" & vbLf & "height=800", Probe(file, "stream=width,height"))

            Using WhenShown(Of frmRecordingTips)(Sub(tips)
                                                     shown += 1
                                                     tips.cbDontShow.Checked = True
                                                     tips.btnOK.PerformClick()
                                                 End Sub)
                ' This first click shows the tips (shown becomes 2) with "don't show" ticked,
                ' which clears the flag. After the stop, the second click starts recording with no
                ' tips, so shown stays 2 and the status is Recording.
                f.toolFullScreen.PerformClick()
                ScreenRecording.StopRecording()
                Assert.IsFalse(Config.tipsFullscreenShow)
                f.toolFullScreen.PerformClick()
                Pump(200)
            End Using
            ThrowDriveFailure()
            Assert.AreEqual(2, shown)
            Assert.AreEqual(ScreenRecording.recordingStatus.Recording, ScreenRecording.Status)
            ScreenRecording.StopRecording()
        End Using
    End Sub

    <Test>
    Public Sub AroundMouseRecordsTheChosenSizeFollowingThePointerUntilExit()
        Dim file As String
        Using f As New frmMain
            f.Show()
            Using PickArea(New Size(320, 240), New Point(10, 10))
                f.toolAroundMouse.PerformClick()
            End Using
            ThrowDriveFailure()
            Dim box As frmRegionBox = Application.OpenForms.OfType(Of frmRegionBox).Single
            Cursor.Position = New Point(640, 400)
            Pump(400)
            ' The 328x248 box is centred on the pointer: 640 - 164 = 476 and 400 - 124 = 276.
            Assert.AreEqual(New Point(476, 276), box.Location)
            Cursor.Position = New Point(1270, 790)
            Pump(400)
            ' Centring on (1270,790) would give (1106,666). The box is held back so the 320x240
            ' capture ends at the screen edge: 1280 - 320 - 4 = 956 and 800 - 240 - 4 = 556, with
            ' the 4 px border off screen.
            Assert.AreEqual(New Point(956, 556), box.Location, "kept on the screen")
            file = ScreenRecording.OutputFile
            ' Exiting during a recording stops and saves it. After the window is disposed, the
            ' status is Stopped and the file is in the list.
            f.menuExit.PerformClick()
            Pump(100)
            Assert.IsTrue(f.IsDisposed)
        End Using
        Assert.AreEqual(ScreenRecording.recordingStatus.Stopped, ScreenRecording.Status)
        CollectionAssert.Contains(Config.recordingList, file)
        StringAssert.Contains("width=320" & vbLf & "height=240", Probe(file, "stream=width,height"))
    End Sub

    <Test>
    Public Sub PauseResumeAndStopKeepTheirOrderAndRaiseTheirEvents()
        Dim events As New List(Of String)
        Dim recording As ScreenRecording.eventRecordingEventHandler = Sub() events.Add("recording")
        Dim paused As ScreenRecording.eventPausedEventHandler = Sub() events.Add("paused")
        ' The handler reads Status as the event is raised, so "stopped Stopped" shows the status
        ' is already updated when eventStopped fires.
        Dim stopped As ScreenRecording.eventStoppedEventHandler = Sub() events.Add("stopped " & ScreenRecording.Status.ToString)
        AddHandler ScreenRecording.eventRecording, recording
        AddHandler ScreenRecording.eventPaused, paused
        AddHandler ScreenRecording.eventStopped, stopped
        Try
            ' With nothing recording, pause, resume and stop do nothing and raise no events.
            ScreenRecording.PauseRecording()
            ScreenRecording.ResumeRecording()
            ScreenRecording.StopRecording()
            Assert.IsEmpty(events, "nothing to act on")

            Dim file As String = ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)
            ' A 10x10 area is refused outright.
            Assert.IsFalse(ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(0, 0, 10, 10), file), "below the smallest size")
            Assert.IsTrue(ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(1250, 790, 101, 75), file))
            ' The 101x75 size is trimmed to an even 100x74, then moved back onto the screen: 1280
            ' - 100 = 1180 and 800 - 74 = 726.
            Assert.AreEqual(New Rectangle(1180, 726, 100, 74), ScreenRecording.CaptureRect, "even and on the screen")
            ' A second start is refused while one runs, and the running recording carries on.
            Assert.IsFalse(ScreenRecording.StartRecording(ScreenRecording.recordingType.fullScreen, Rectangle.Empty, file & ".2"), "one at a time")
            Pump(500)
            ScreenRecording.PauseRecording()
            ' The repeated pause raises nothing. PauseOrResumeRecording from Paused resumes, which
            ' gives the second "recording".
            ScreenRecording.PauseRecording()
            ScreenRecording.PauseOrResumeRecording()
            Pump(500)
            ScreenRecording.StopRecording()
            ' The repeated stop and the resume after stopping add nothing, so exactly four events
            ' are expected.
            ScreenRecording.StopRecording()
            ScreenRecording.ResumeRecording()
            CollectionAssert.AreEqual(New String() {"recording", "paused", "recording", "stopped Stopped"}, events)
            Assert.IsTrue(IO.File.Exists(file))
        Finally
            ' The events belong to ScreenRecording itself, not to an instance, so handlers left
            ' attached would fire during later tests.
            RemoveHandler ScreenRecording.eventRecording, recording
            RemoveHandler ScreenRecording.eventPaused, paused
            RemoveHandler ScreenRecording.eventStopped, stopped
        End Try
    End Sub

    <Test>
    Public Sub AutoNamesTakeNoExistingFile()
        Dim first, second As String
        ' The folder is created so the first name can be taken by an empty file.
        Directory.CreateDirectory(Config.outputFolder)
        Do
            first = ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)
            IO.File.WriteAllText(first, "")
            second = ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)
        Loop Until Path.GetFileName(second).StartsWith(Path.GetFileNameWithoutExtension(first))
        ' The first name exists as a file, so the second gets "_1" before the extension: X.mp4 is
        ' taken, so the result is X_1.mp4.
        Assert.AreEqual(Path.ChangeExtension(first, Nothing) & "_1.mp4", second)
    End Sub

    <Test>
    Public Sub UnregisteredRecordingCarriesTheWatermarkAndTheTrialLimit()
        Assert.IsFalse(Reg.Registered)
        ' The test expects to run unregistered, where the recording limit is the trial value.
        Assert.AreEqual(Var.UnregRecordSeconds, ScreenRecording.RecordLimitSeconds)
        Dim file As String = ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)
        Assert.IsTrue(ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(200, 200, 320, 240), file))
        ' The watermark is applied as the capturer's red overlay caption.
        Assert.AreEqual(Var.WaterMaskString, ScreenRecording.ScreenCapturer.OverlayingRedTextCaption)
        ScreenRecording.StopRecording()
    End Sub

    <Test>
    Public Sub AudioChoiceIsKeptAndGivesTheVideoASoundTrack()
        Using f As New frmMain
            f.Show()
            f.toolDeviceSound.PerformClick()
            ' Device sound is stored as audioSource 2, and only its menu item is checked.
            Assert.AreEqual(2, Config.audioSource)
            Assert.IsTrue(f.toolDeviceSound.Checked)
            Assert.IsFalse(f.toolNoneAudio.Checked OrElse f.toolSystemSound.Checked OrElse f.toolBothSystemSoundAndDeviceSound.Checked)
        End Using
        ' Reload reads the settings back from their store, so the second window shows what was
        ' saved, not the value held in memory.
        ScreenRecordingSuite.My.Settings.Reload()
        Using f As New frmMain
            f.Show()
            Assert.IsTrue(f.toolDeviceSound.Checked AndAlso Not f.toolSystemSound.Checked)
        End Using
        Dim file As String = ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)
        ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(0, 0, 64, 64), file)
        Pump(800)
        ScreenRecording.StopRecording()
        ' With device sound chosen, the video gets an audio stream.
        StringAssert.Contains("codec_type=audio", Probe(file, "stream=codec_type"))
    End Sub

End Class

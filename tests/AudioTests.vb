Imports System.Collections.Specialized

''' <summary>
''' The forms are created and clicked on this test thread, and WinForms needs a single-threaded
''' apartment for that.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AudioTests

    <SetUp>
    Public Sub NewOutputFolder()
        ' Each test writes into a new folder with a unique name and starts from an empty recording
        ' list, so no file or list entry from an earlier test is counted.
        Config.outputFolder = Path.Combine(Folder, "audio-" & Guid.NewGuid().ToString("N"))
        Config.recordingList = New StringCollection
        Config.audioSource = 1
    End Sub

    ''' <summary>The audio stream of the file: "codec,seconds".</summary>
    Private Function AudioStream(ByVal file As String) As String()
        ' ffprobe prints one CSV line per audio stream, and p=0 drops the section name. Trim
        ' removes the trailing newline, so the split gives for example {"mp3", "2.52"}. A file
        ' without sound gives a single empty string.
        Return Run("ffprobe", String.Format("-v error -select_streams a -show_entries stream=codec_name,duration -of csv=p=0 ""{0}""", file)).Trim().Split(","c)
    End Function

    ''' <summary>Which of the tones 440 and 660 Hz the file's sound holds ("440+660"; "" for none).</summary>
    Private Function Tones(ByVal file As String) As String
        Dim raw As String = Path.Combine(Folder, "sound.raw")
        ' The old raw file is removed first. If the decode then fails, no file is left, and the
        ' result is "" instead of a stale answer.
        IO.File.Delete(raw)
        Run("ffmpeg", String.Format("-y -v error -i ""{0}"" -vn -ac 1 -ar 44100 -f s16le ""{1}""", file, raw))
        Dim found As New List(Of String)
        If Not IO.File.Exists(raw) Then Return ""
        Dim bytes() As Byte = IO.File.ReadAllBytes(raw)
        ' Each sample is two bytes of signed 16-bit little-endian.
        Dim count As Integer = bytes.Length \ 2
        For Each hz As Integer In {440, 660}
            ' The tone's amplitude (1: full scale) from its term of the Fourier sum.
            Dim re As Double = 0, im As Double = 0
            For i As Integer = 0 To count - 1
                Dim sample As Double = BitConverter.ToInt16(bytes, i * 2) / 32768
                ' This is a single term of the discrete Fourier sum, at exactly hz, rather than a
                ' full spectrum.
                re += sample * Math.Cos(2 * Math.PI * hz * i / 44100)
                im += sample * Math.Sin(2 * Math.PI * hz * i / 44100)
            Next
            ' For a sine of amplitude A lasting many periods, the magnitude of the sum is about
            ' A·count/2, so doubling it and dividing by count gives back A. For example, a
            ' half-scale tone gives about 0.5, while a frequency that is absent stays near 0,
            ' below the 0.02 threshold.
            If 2 * Math.Sqrt(re * re + im * im) / count > 0.02 Then found.Add(hz.ToString())
        Next
        Return String.Join("+", found)
    End Function

    ''' <summary>True when the list's column header is on the screen (not the list's own colour).</summary>
    Private Function HeaderShown(ByVal list As ListView) As Boolean
        Pump(300)
        ' When the header is shown, the point 5 px from the right edge and 8 px down falls in the
        ' header row. If its pixel has the list's BackColor, the header is taken as not shown.
        Dim corner As Point = list.PointToScreen(New Point(list.ClientSize.Width - 5, 8))
        Using shot As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(corner, Point.Empty, New Size(1, 1))
            End Using
            Return shot.GetPixel(0, 0).ToArgb() <> list.BackColor.ToArgb()
        End Using
    End Function

    Private Function ControlBar() As frmControlBar
        ' Single throws unless exactly one control bar is open, so this also checks that count.
        Return Application.OpenForms.OfType(Of frmControlBar).Single()
    End Function

    <Test>
    Public Sub OnlyAudioRecordsAnMp3WithoutThePausedTimeIntoTheList()
        Using f As New frmMain
            f.Show()
            Dim total As Stopwatch = Stopwatch.StartNew()
            f.toolOnlyAudio.PerformClick()
            Dim bar As frmControlBar = ControlBar()
            Assert.IsFalse(f.Visible)
            Assert.IsFalse(bar.btnEdit.Visible, "nothing on the screen to draw on")
            Pump(1500)
            bar.btnPause.PerformClick()
            Dim paused As Stopwatch = Stopwatch.StartNew()
            Assert.AreEqual(Lang.mainResume, bar.btnPause.Text)
            ' After about 1.5 s of recording, the timer must read between 1 and 9 seconds, neither
            ' zero nor ten or more.
            StringAssert.StartsWith("00:00:0", bar.lblTime.Text)
            Assert.AreNotEqual("00:00:00", bar.lblTime.Text)
            Pump(1500)
            paused.Stop()
            bar.btnPause.PerformClick()
            Assert.AreEqual(Lang.mainPause, bar.btnPause.Text)
            Pump(1000)
            bar.btnStop.PerformClick()
            total.Stop()
            Pump(200)

            Assert.IsTrue(bar.IsDisposed)
            Assert.IsTrue(f.Visible)
            Assert.AreEqual(1, f.lvRecodList.Items.Count)
            Assert.IsTrue(HeaderShown(f.lvRecodList))
            Dim file As String = CStr(f.lvRecodList.Items(0).Tag)
            Assert.AreEqual(Config.outputFolder, Path.GetDirectoryName(file))
            StringAssert.StartsWith("Audio_", Path.GetFileName(file))
            StringAssert.EndsWith(".mp3", file)
            Dim stream() As String = AudioStream(file)
            Assert.AreEqual("mp3", stream(0))
            ' The paused 1.5 s are not in it.
            Dim recorded As Double = total.Elapsed.TotalSeconds - paused.Elapsed.TotalSeconds
            Assert.That(Val(stream(1)), [Is].InRange(recorded - 0.4, recorded + 0.1))
        End Using
    End Sub

    <Test>
    Public Sub TrayMenuPausesAndStopsTheAudioRecordingAndNoScreenRecordingStartsBeside()
        Using f As New frmMain
            f.Show()
            f.toolOnlyAudio.PerformClick()
            Assert.IsFalse(f.toolRecord.Enabled)
            Pump(1000)
            f.cmsTray.Show(Point.Empty)
            Assert.IsTrue(f.menuPause.Enabled)
            Assert.IsTrue(f.menuStop.Enabled)
            Assert.AreEqual(Lang.mainPause, f.menuPause.Text)
            f.menuPause.PerformClick()
            f.cmsTray.Close()
            ' The menu is closed and opened again after Pause, so that its item texts are read as
            ' they stand at the new opening.
            f.cmsTray.Show(Point.Empty)
            Assert.AreEqual(Lang.mainResume, f.menuPause.Text)
            Assert.AreEqual(Lang.mainResume, ControlBar().btnPause.Text)
            f.menuStop.PerformClick()
            f.cmsTray.Close()

            Assert.IsTrue(f.toolRecord.Enabled)
            Assert.IsTrue(f.Visible)
            Assert.AreEqual(0, Application.OpenForms.OfType(Of frmControlBar).Count)
            Assert.AreEqual(1, f.lvRecodList.Items.Count)
            ' About one second was recorded before Stop, and the range allows for start and stop
            ' delays.
            Assert.That(Val(AudioStream(CStr(f.lvRecodList.Items(0).Tag))(1)), [Is].InRange(0.7, 1.5))
        End Using
    End Sub

    <Test>
    Public Sub AudioMenuPicksTheSoundOfScreenRecordings()
        Using f As New frmMain
            f.Show()
            For Each source As KeyValuePair(Of ToolStripMenuItem, String) In New Dictionary(Of ToolStripMenuItem, String) From {
                    {f.toolSystemSound, "440"}, {f.toolDeviceSound, "660"}, {f.toolBothSystemSoundAndDeviceSound, "440+660"}, {f.toolNoneAudio, ""}}
                source.Key.PerformClick()
                Assert.IsTrue(ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(0, 0, 320, 240), ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)))
                Pump(1500)
                ScreenRecording.StopRecording()
                Assert.AreEqual(source.Value, Tones(ScreenRecording.OutputFile), source.Key.Text)
            Next
        End Using
    End Sub

    <Test>
    Public Sub ClosingTheMainWindowEndsTheAudioRecordingAndKeepsItsFile()
        Dim f As New frmMain
        f.Show()
        f.toolOnlyAudio.PerformClick()
        Pump(800)
        f.Close()
        f.Dispose()
        ScreenRecordingSuite.My.Settings.Reload()
        ' Stop was never pressed, yet closing the window must leave exactly one entry, an mp3
        ' file.
        Assert.AreEqual(1, Config.recordingList.Count)
        Dim file As String = Config.recordingList(0)
        StringAssert.EndsWith(".mp3", file)
        Assert.AreEqual("mp3", AudioStream(file)(0))
    End Sub

End Class

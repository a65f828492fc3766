Imports System.Collections.Specialized

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class AudioTests

    <SetUp>
    Public Sub NewOutputFolder()
        Config.outputFolder = Path.Combine(Folder, "audio-" & Guid.NewGuid().ToString("N"))
        Config.recordingList = New StringCollection
        Config.audioSource = 1
    End Sub

    ''' <summary>The audio stream of the file: "codec,seconds".</summary>
    Private Function AudioStream(ByVal file As String) As String()
        Return Run("ffprobe", String.Format("-v error -select_streams a -show_entries stream=codec_name,duration -of csv=p=0 ""{0}""", file)).Trim().Split(","c)
    End Function

    Private Function ControlBar() As frmControlBar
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
            Pump(1500)
            bar.btnPause.PerformClick()
            Dim paused As Stopwatch = Stopwatch.StartNew()
            Assert.AreEqual(Lang.mainResume, bar.btnPause.Text)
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
            Dim file As String = CStr(f.lvRecodList.Items(0).Tag)
            Assert.AreEqual(Config.outputFolder, Path.GetDirectoryName(file))
            StringAssert.StartsWith("Audio_", Path.GetFileName(file))
            StringAssert.EndsWith(".mp3", file)
            Dim stream() As String = AudioStream(file)
            Assert.AreEqual("mp3", stream(0))
            ' The paused 1.5 s are not in it.
            Dim recorded As Double = total.Elapsed.TotalSeconds - paused.Elapsed.TotalSeconds
            Assert.That(CDbl(Val(stream(1))), [Is].InRange(recorded - 0.4, recorded + 0.1))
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
            f.cmsTray.Show(Point.Empty)
            Assert.AreEqual(Lang.mainResume, f.menuPause.Text)
            Assert.AreEqual(Lang.mainResume, ControlBar().btnPause.Text)
            f.menuStop.PerformClick()
            f.cmsTray.Close()

            Assert.IsTrue(f.toolRecord.Enabled)
            Assert.IsTrue(f.Visible)
            Assert.AreEqual(0, Application.OpenForms.OfType(Of frmControlBar).Count)
            Assert.AreEqual(1, f.lvRecodList.Items.Count)
            Assert.That(CDbl(Val(AudioStream(CStr(f.lvRecodList.Items(0).Tag))(1))), [Is].InRange(0.7, 1.5))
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
        Assert.AreEqual(1, Config.recordingList.Count)
        Dim file As String = Config.recordingList(0)
        StringAssert.EndsWith(".mp3", file)
        Assert.AreEqual("mp3", AudioStream(file)(0))
    End Sub

End Class

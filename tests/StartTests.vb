Imports System.Collections.Specialized

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    <Test>
    Public Sub MainWindowShowsTheKeptRecordingsAndDropsMissingOnes()
        Dim video As String = MakeVideo("kept.mp4", 2)
        Dim missing As String = Path.Combine(Folder, "gone.mp4")
        ' The missing path comes first so that the form must skip it and still list the video
        ' after it; the check after closing expects the saved list to hold only the video.
        Config.recordingList = New StringCollection From {missing, video}

        Using f As New frmMain
            f.Show()
            ' Pumping lets the form finish filling its list before the items are read.
            Pump(200)
            Assert.AreEqual(1, f.lvRecodList.Items.Count)
            Dim item As ListViewItem = f.lvRecodList.Items(0)
            Assert.AreEqual("kept.mp4", item.Text)
            ' The size column has one decimal and a KB unit; a two-second 320 x 240 test video
            ' falls in that range.
            StringAssert.IsMatch("^\d+\.\d KB$", item.SubItems(1).Text)
            ' The video was made two seconds long, so its length column must read 00:00:02.
            Assert.AreEqual("00:00:02", item.SubItems(2).Text)
            Assert.AreEqual(Config.outputFolder, f.txtOuput.Text)
            StringAssert.Contains(App.Version, f.llVersionInfo.Text)
        End Using
        CollectionAssert.AreEqual(New String() {video}, Config.recordingList.Cast(Of String).ToArray)
    End Sub

    <Test>
    Public Sub AddedRecordingIsKeptForTheNextStart()
        Config.recordingList = New StringCollection
        Dim video As String = MakeVideo("added.mp4", 1)
        Using f As New frmMain
            f.Show()
            f.AddRecording(video)
            ' The same path added twice still gives one item, so duplicates are ignored.
            f.AddRecording(video)
            Assert.AreEqual(1, f.lvRecodList.Items.Count)
        End Using
        ' Reload reads the stored settings back, so the list check proves the addition was saved
        ' and not only kept in memory.
        ScreenRecordingSuite.My.Settings.Reload()
        CollectionAssert.Contains(Config.recordingList, video)
        Assert.AreEqual("F10", Config.hotkeyRecordingPause, "settings not read before the save keep their defaults")
    End Sub

    <Test>
    Public Sub StartEndsWhileTheSingleInstanceNameIsHeld()
        Dim exe As String = GetType(frmMain).Assembly.Location
        Dim created As Boolean
        ' The mutex is owned here under the assembly's full name, so the second start finds the
        ' name taken.
        Using held As New Threading.Mutex(True, GetType(frmMain).Assembly.FullName, created)
            Dim exitCode As Integer = -1
            ' The second start runs the program's entry point in its own AppDomain, on an STA
            ' thread like a normal start.
            Dim domain As AppDomain = AppDomain.CreateDomain("second start", Nothing, Path.GetDirectoryName(exe), Nothing, False)
            Dim second As New Threading.Thread(Sub() exitCode = domain.ExecuteAssembly(exe)) With {.IsBackground = True}
            second.SetApartmentState(Threading.ApartmentState.STA)
            second.Start()
            ' If the start opened the main window, the thread would stay in its message loop and
            ' the join would time out after 20 seconds.
            Assert.IsTrue(second.Join(20000), "the start ends instead of opening the main window")
            Assert.AreEqual(0, exitCode)
            held.ReleaseMutex()
        End Using
    End Sub

    <Test>
    Public Sub FormatsOfTimeRegionAndColor()
        ' 3725.9 s is 1 h, 2 min and 5.9 s, and the fraction is dropped, which gives 01:02:05.
        Assert.AreEqual("01:02:05", FormatTimeFromSecondsToHHMMSS(3725.9))
        Assert.AreEqual(New Size(1024, 768), getRegionSize("Full Screen (1024x768)"))
        Assert.AreEqual(Size.Empty, getRegionSize("Custom"))
        ' The alpha byte goes on top, then R, G and B: 128, 10, 20 and 30 become &H80, &H0A, &H14
        ' and &H1E.
        Assert.AreEqual(&H800A141EUI, Color2UInteger(Color.FromArgb(128, 10, 20, 30)))
        Assert.AreEqual(Color.FromArgb(128, 10, 20, 30).ToArgb, UInteger2Color(&H800A141EUI).ToArgb)
    End Sub

End Class

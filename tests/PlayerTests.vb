Imports System.Collections.Specialized
Imports System.Reflection
Imports MediaInfoWrapper
Imports ScreenRecordingSuite.Zenvitor

''' <summary>
''' Checks the full player, the file-information window and the recording list on the main window,
''' mostly by clicking through frmMain on clips made for each test. Player tests start mplayer
''' through frmFullPlayer and then poll its status, time position and trackbar. Press hands keys to
''' the window's own command-key processing. Some tests call CreatMplayerArguments and
''' CheckMediaFileType directly, to check the player's argument line and how a file's streams decide
''' its media type. TearDown closes any player or information window a test left open.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PlayerTests

    <TearDown>
    Public Sub CloseOpenedWindows()
        ' ToList takes a copy first, because closing a form removes it from Application.OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf f Is frmFullPlayer OrElse TypeOf f Is frmFileInformation Then f.Close()
        Next
    End Sub

#Region "Player"
    <Test>
    Public Sub PlayOpensThePlayerThatShowsTheRecordingToItsEnd()
        ' A 3-second clip with sound, so the time shown below must end in 00:00:03.
        Dim video As String = MakeVideo("play.mp4", 3, withAudio:=True)
        Config.recordingList = New StringCollection From {video}
        ' The setting is turned off only while the main window opens the player, and set back to
        ' True right after.
        Config.PlayerShowShortcutKey = False
        Using f As New frmMain
            f.Show()
            f.lvRecodList.Items(0).Selected = True
            f.btnPlay.PerformClick()
            Dim player As frmFullPlayer = Application.OpenForms.OfType(Of frmFullPlayer)().Single()
            Config.PlayerShowShortcutKey = True
            Assert.AreEqual("play.mp4", player.Text)

            ' The trackbar counts seconds, so a value of 1 shows that playback has moved on; 5
            ' seconds are allowed for it.
            Assert.IsTrue(WaitFor(Function() player.player_trackbar.Value >= 1, 5000), "the played time goes on")
            Assert.AreEqual(PlayerStatus.Playing, player.Status)
            StringAssert.EndsWith(" / 00:00:03", player.lblPlayedTime.Text)
            Dim video_area As Control = player.MediaPlayer.pVideo
            Dim shot As New Bitmap(40, 40)
            Using g As Graphics = Graphics.FromImage(shot)
                ' Copies a 40x40 patch of the screen around the centre of the video area, so the
                ' check sees what is actually drawn in the window.
                g.CopyFromScreen(video_area.PointToScreen(New Point(video_area.Width \ 2 - 20, video_area.Height \ 2 - 20)), Point.Empty, shot.Size)
            End Using
            Assert.AreNotEqual(Color.Black.ToArgb, shot.GetPixel(20, 20).ToArgb, "the picture is drawn in the player")

            ' At the clip's end the player must return to Stopped, end its mplayer process and
            ' reset the trackbar to 0, within 8 s.
            Assert.IsTrue(WaitFor(Function() player.Status = PlayerStatus.Stopped, 8000), "the player stops at the end")
            Assert.IsTrue(player.MediaPlayer.Mplayer.HasExited)
            Assert.AreEqual(0, player.player_trackbar.Value)
        End Using
    End Sub

    <Test>
    Public Sub PlayerKeysPauseSeekAndSetTheSound()
        ' The clip is 30 seconds long, so a 20-second seek forward still lands inside it.
        Dim video As String = MakeVideo("keys.mp4", 30, withAudio:=True)
        Using player As frmFullPlayer = Playing(video)
            Dim mp As Mplayer = player.MediaPlayer.Mplayer

            Press(player, Keys.Space)
            Assert.AreEqual(PlayerStatus.Paused, player.Status)
            Pump(300)
            ' The position is read after 300 ms of pause and again 700 ms later, and the two
            ' readings must be equal.
            Dim at As Double = mp.TimePosition
            Pump(700)
            Assert.AreEqual(at, mp.TimePosition, "the player itself stands still")
            Press(player, Keys.Space)
            Assert.AreEqual(Mplayer.MediaStatus.Playing, mp.PlayStatus)

            ' The volume starts at 10, so Down gives 9 and Up gives 10 again; the new value is
            ' also saved to Config.PlayerVolume.
            player.MyVolume1.Value = 10
            Press(player, Keys.Down)
            Assert.AreEqual(9, player.MyVolume1.Value)
            Assert.AreEqual(9, Config.PlayerVolume)
            Press(player, Keys.M)
            Assert.IsTrue(mp.isMute)
            Press(player, Keys.Up)
            Assert.AreEqual(10, player.MyVolume1.Value)
            Assert.IsFalse(mp.isMute, "a volume change gives the sound back")

            ' From just after the start, Right skips 20 s and lands between 20 and 25, counting
            ' the time played in between.
            Press(player, Keys.Right)
            Pump(700)
            Assert.That(mp.TimePosition, Iz.InRange(20, 25), "Right goes 20 seconds on")
            Press(player, Keys.Left)
            Pump(700)
            Assert.That(mp.TimePosition, Iz.LessThan(10), "Left goes 20 seconds back")
            Assert.IsFalse(mp.HasExited, "the player took every command")
            ' Two more 20-second skips from below 10 would pass 30, so the trackbar stops at the
            ' clip's length, 30, and playback then ends.
            Press(player, Keys.Right)
            Press(player, Keys.Right)
            Assert.AreEqual(30, player.player_trackbar.Value, "a seek stops at the end")
            Assert.IsTrue(WaitFor(Function() player.Status = PlayerStatus.Stopped, 5000))
        End Using
    End Sub

    <Test>
    Public Sub SpaceAfterASeekWhilePausedPausesWhereTheSeekWent()
        ' A 60-second clip, so a 20-second seek leaves plenty of room.
        Dim video As String = MakeVideo("seek.mp4", 60)
        Using player As frmFullPlayer = Playing(video)
            Dim mp As Mplayer = player.MediaPlayer.Mplayer
            Press(player, Keys.Space)
            ' Right while paused resumes playback from the seek point.
            Press(player, Keys.Right)
            Assert.AreEqual(PlayerStatus.Playing, player.Status, "the player plays on from the seek")
            Pump(700)
            Press(player, Keys.Space)
            Assert.AreEqual(PlayerStatus.Paused, player.Status)
            Pump(700)
            ' After pausing again, the position is still near the seek, 20 to 25 s, and not back
            ' near 0.
            Assert.That(mp.TimePosition, Iz.InRange(20, 25), "no new playback from the start")
        End Using
    End Sub

    <Test>
    Public Sub SizeKeysFitTheWindowToTheVideoWithinTheScreen()
        ' Every expected size below is worked from the screen's working area, and the player's
        ' frame adds 2 pixels of width and 46 of height to the video.
        Dim area As Rectangle = My.Computer.Screen.WorkingArea
        Using player As New frmFullPlayer
            player.Init(MakeVideo("wide.mp4", 1, 1280, 720))
            ' 100 %: 1282 px do not fit, so the window takes the screen's width and keeps the aspect.
            Dim fitted As New Size(area.Width, CInt((area.Width - 2) * 720 / 1280 + 46))
            Assert.AreEqual(fitted, player.Size)
            ' D1 gives the half-size video, 640x360, plus the frame: 642x406. D3 goes back to the
            ' fitted size.
            Press(player, Keys.D1)
            Assert.AreEqual(New Size(642, 406), player.Size)
            Press(player, Keys.D3)
            Assert.AreEqual(fitted, player.Size)
        End Using
        Using player As New frmFullPlayer
            player.Init(MakeVideo("tall.mp4", 1, 720, 1280))
            ' A video taller than it is wide is limited by the screen height instead: the height
            ' is the working area's, and the width follows the 720:1280 aspect plus the 2-pixel
            ' frame.
            Assert.AreEqual(New Size(CInt((area.Height - 46) * 720 / 1280 + 2), area.Height), player.Size)
        End Using
    End Sub

    <Test>
    Public Sub MediaTypeComesFromTheStreamsAndOnlyMediaIsPlayed()
        Dim audio As String = Path.Combine(Folder, "tone.mp3")
        ' A 1-second tone with no picture, and after it a text file named .mp4 with no media
        ' streams at all.
        Run("ffmpeg", String.Format("-y -loglevel error -f lavfi -i sine=duration=1 ""{0}""", audio))
        Dim text As String = Path.Combine(Folder, "notes.mp4")
        File.WriteAllText(text, "not a video")
        ' The type follows the streams found, not the extension: both, video only, audio only, or
        ' Invalid for the text file.
        Assert.AreEqual(Mplayer.MediaFileType.BothVideoAndAudio, CheckMediaFileType(New MediaInfo(MakeVideo("both.mp4", 1, withAudio:=True))))
        Assert.AreEqual(Mplayer.MediaFileType.VideoOnly, CheckMediaFileType(New MediaInfo(MakeVideo("silent.mp4", 1))))
        Assert.AreEqual(Mplayer.MediaFileType.AudioOnly, CheckMediaFileType(New MediaInfo(audio)))
        Assert.AreEqual(Mplayer.MediaFileType.Invalid, CheckMediaFileType(New MediaInfo(text)))

        ' Playing the Invalid file must leave the player stopped, with its mplayer process ended.
        Config.recordingList = New StringCollection From {text}
        Using f As New frmMain
            f.Show()
            f.lvRecodList.Items(0).Selected = True
            f.btnPlay.PerformClick()
            Dim player As frmFullPlayer = Application.OpenForms.OfType(Of frmFullPlayer)().Single()
            Assert.AreEqual(Mplayer.MediaFileType.Invalid, player.MediaType)
            Assert.AreEqual(PlayerStatus.Stopped, player.Status)
            Assert.IsTrue(player.MediaPlayer.Mplayer.HasExited)
        End Using
    End Sub

    <Test>
    Public Sub PlayerArgumentsCarryTheEditSettings()
        Dim video As String = MakeVideo("args.mp4", 1)
        Dim mi As New MediaInfo(video)
        Dim mp As New Mplayer
        ' With nothing enabled, the line holds only the fixed options, the given volume 70 and the
        ' quoted file name at the end.
        mp.CreatMplayerArguments(mi, New EffectInfo, New SubtitleInfo, New AudioInfo, New CropInfo, False, 70)
        Assert.AreEqual("-slave -idle -quiet -nolirc -ao pulse,alsa,null -softvol -volume 70 """ & video & """", mp.Arguments)

        ' Every edit is on. Brightness 50 gives 0.5, contrast −20 gives 0.8 and saturation 10
        ' gives 1.1 in eq2, with gamma 1. Volume 150 appears as 100, True adds -loop 0, and a
        ' disabled AudioInfo gives -nosound.
        mp.CreatMplayerArguments(mi,
                                 New EffectInfo With {.Enabled = True, .Brightness = 50, .Contrast = -20, .Saturation = 10, .AudioDelay = 1.5D},
                                 New SubtitleInfo With {.Enabled = True, .SubtitleFile = "/x/a b.srt", .Encoding = "cp1252", .Size = 4, .Delay = -2, .Pos = 90},
                                 New AudioInfo With {.Enable = False},
                                 New CropInfo With {.Enabled = True, .Left = 10, .Top = 20, .Width = 100, .Height = 80},
                                 True, 150)
        For Each part As String In {" -volume 100 ", " -loop 0", " -nosound", " -vf-add crop=100:80:10:20", " -vf-add eq2=1:0.8:0.5:1.1", " -delay 1.5",
                                    " -sub ""/x/a b.srt""", " -subcp cp1252", " -subfont-text-scale 4", " -subdelay -2", " -subpos 90"}
            StringAssert.Contains(part, mp.Arguments)
        Next
        ' The file name stays the last argument, whatever options come before it.
        StringAssert.EndsWith(" """ & video & """", mp.Arguments)

        ' Nothing is passed for effect, audio and crop. With UseSubtitleID set, track id 1 is used
        ' and the file is ignored.
        mp.CreatMplayerArguments(mi, Nothing, New SubtitleInfo With {.Enabled = True, .UseSubtitleID = True, .SubtitleID = 1, .SubtitleFile = "/x/a.srt"}, Nothing, Nothing, False, 100)
        StringAssert.Contains(" -sid 1 ", mp.Arguments)
        StringAssert.DoesNotContain("-sub ", mp.Arguments)
    End Sub
#End Region

#Region "File information"
    <Test>
    Public Sub FileInformationShowsTheStreamsAndCopiesThem()
        Dim video As String = MakeVideo("info.mp4", 1, withAudio:=True)
        Config.recordingList = New StringCollection From {video}
        Using f As New frmMain
            f.Show()
            f.lvRecodList.Items(0).Selected = True
            f.menuFileInformation.PerformClick()
            Dim info As frmFileInformation = Application.OpenForms.OfType(Of frmFileInformation)().Single()
            ' The window's text is a report whose first section is General; it must name the file
            ' and have Video and Audio sections.
            Dim content As String = info.rtbContent.Text
            StringAssert.StartsWith("General", content)
            StringAssert.Contains(video, content)
            ' Carriage returns are removed so the check holds whichever line ending the text box
            ' uses.
            StringAssert.Contains("Video" & vbLf, content.Replace(vbCr, ""))
            StringAssert.Contains("Audio" & vbLf, content.Replace(vbCr, ""))

            ' The copy link is fired through its protected OnLinkClicked with its first link, and
            ' CaptureMessageBox returns the text of the message it shows.
            Dim shown As String = CaptureMessageBox(Sub() Raise(info.llCopy, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(info.llCopy.Links(0))))
            Assert.AreEqual(Lang.commCopiedToClipboard, shown)
            ' The clipboard must hold exactly the text shown.
            Assert.AreEqual(content, Clipboard.GetText())
        End Using
    End Sub
#End Region

#Region "List"
    <Test>
    Public Sub RenameInPlaceRenamesTheFileAndKeepsTheList()
        Dim video As String = MakeVideo("before.mp4", 1)
        ' A second file whose name is used below as a name that is already taken.
        Dim taken As String = MakeVideo("taken.mp4", 1)
        Dim renamed As String = Path.Combine(Folder, "after.mp4")
        ' The target name is deleted first, so the final rename cannot meet a leftover file.
        If File.Exists(renamed) Then File.Delete(renamed)
        Config.recordingList = New StringCollection From {video}
        Using f As New frmMain
            f.Show()
            f.lvRecodList.Items(0).Selected = True
            f.btnRename.PerformClick()
            Assert.IsTrue(f.editbox.Visible)
            Assert.AreEqual("before.mp4", f.editbox.Text)

            f.editbox.Text = "taken.mp4"
            ' Enter with a taken name brings up a message naming it, and neither the file nor the
            ' list row changes.
            StringAssert.Contains("taken.mp4", CaptureMessageBox(Sub() Raise(f.editbox, "OnKeyDown", New KeyEventArgs(Keys.Enter))))
            Assert.IsTrue(File.Exists(video), "a name that is taken changes nothing")
            Assert.AreEqual("before.mp4", f.lvRecodList.Items(0).Text)

            f.btnRename.PerformClick()
            f.editbox.Text = "after.mp4"
            ' Escape closes the edit box without renaming.
            Raise(f.editbox, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.IsFalse(f.editbox.Visible)
            Assert.IsTrue(File.Exists(video), "Esc leaves the name")

            f.btnRename.PerformClick()
            f.editbox.Text = "after.mp4"
            Raise(f.editbox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.IsFalse(f.editbox.Visible)
            Assert.IsFalse(File.Exists(video))
            Assert.IsTrue(File.Exists(renamed))
            Assert.AreEqual("after.mp4", f.lvRecodList.Items(0).Text)
            ' The row's Tag holds the full path, which must now be the new one.
            Assert.AreEqual(renamed, f.lvRecodList.Items(0).Tag)
        End Using
        ' Checked after the main window is disposed: the saved list holds only the new path, and
        ' the taken file was not touched.
        CollectionAssert.AreEqual(New String() {renamed}, Config.recordingList.Cast(Of String).ToArray)
        Assert.IsTrue(File.Exists(taken))
    End Sub

    <Test>
    Public Sub RemoveTakesRecordingsOffTheListAndDeleteAlsoOffTheDisk()
        Dim first As String = MakeVideo("first.mp4", 1)
        Dim second As String = MakeVideo("second.mp4", 1)
        Dim third As String = MakeVideo("third.mp4", 1)
        Config.recordingList = New StringCollection From {first, second, third}
        Using f As New frmMain
            f.Show()
            ' With nothing selected the action buttons are disabled; selecting a row enables
            ' Remove, Delete, Play and Rename.
            Assert.IsFalse(f.btnRemove.Enabled, "nothing selected, nothing to act on")
            f.lvRecodList.Items(0).Selected = True
            Assert.IsTrue(f.btnRemove.Enabled AndAlso f.btnDelete.Enabled AndAlso f.btnPlay.Enabled AndAlso f.btnRename.Enabled)
            f.btnRemove.PerformClick()
            Assert.AreEqual(2, f.lvRecodList.Items.Count)
            Assert.IsTrue(File.Exists(first), "Remove leaves the file")
            ' The removed row was the selected one, so nothing is selected now and Remove is
            ' disabled again.
            Assert.IsFalse(f.btnRemove.Enabled)

            f.menuSelectAll.PerformClick()
            Assert.AreEqual(2, f.lvRecodList.SelectedItems.Count)
            ' Delete asks first, and answering No keeps both the rows and the files.
            Assert.AreEqual(Lang.mainDeleteConfirm, CaptureMessageBox(Sub() f.btnDelete.PerformClick(), answer:=DialogResult.No))
            Assert.AreEqual(2, f.lvRecodList.Items.Count)
            Assert.IsTrue(File.Exists(second) AndAlso File.Exists(third), "No keeps the files")
            CaptureMessageBox(Sub() f.btnDelete.PerformClick(), answer:=DialogResult.Yes)
            Assert.AreEqual(0, f.lvRecodList.Items.Count)
            Assert.IsFalse(File.Exists(second) OrElse File.Exists(third))
            Assert.IsFalse(f.btnDelete.Enabled)
        End Using
        ' After the window is gone, the saved recording list is empty too.
        Assert.AreEqual(0, Config.recordingList.Count)
    End Sub
#End Region

#Region "Helpers"
    ''' <summary>Hands a key to the player as the window's key processing does.</summary>
    ''' <summary>A shown player that has begun to play the video.</summary>
    Private Shared Function Playing(ByVal video As String) As frmFullPlayer
        ' Init loads the file, then the window is shown and playback started. The function returns
        ' only after mplayer reports more than half a second played, within 5 s.
        Dim player As New frmFullPlayer
        player.Init(video)
        player.Show()
        player.PlayVideo()
        Assert.IsTrue(WaitFor(Function() player.MediaPlayer.Mplayer.TimePosition > 0.5, 5000))
        Return player
    End Function

    Private Shared Sub Press(ByVal player As frmFullPlayer, ByVal key As Keys)
        ' &H100 is WM_KEYDOWN; the key code goes in wParam and lParam is zero.
        Dim msg As Message = Message.Create(player.Handle, &H100, New IntPtr(CInt(key)), IntPtr.Zero)
        ' ProcessCmdKey is protected, so it is reached by reflection and given the message and the
        ' key, as the window gets a command key.
        GetType(frmFullPlayer).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(player, New Object() {msg, key})
    End Sub

#End Region

End Class

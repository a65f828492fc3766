Imports System.Collections.Specialized
Imports System.Reflection
Imports MediaInfoWrapper
Imports ScreenRecordingSuite.Zenvitor

''' <summary>
''' Drives the converter and video-edit windows the way a user would, and checks both the edit
''' values they store on a ListItem and the mencoder argument line built from them. Tests that open
''' frmMain reach frmConverter through the main list. The other tests build a ListItem from a
''' generated clip and open frmEditVideo on it directly. The edit dialog writes trim, crop, effect
''' and subtitle settings back to the item only when OK is clicked. The helpers at the end drive a
''' modal dialog from a timer, fake a mouse drag given in fractions of a control's size, and sample
''' the centre of a decoded frame.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ConverterTests

    ''' <summary>
    ''' Runs after every test, so a failing assertion cannot leave a converter, editor or finished
    ''' window open for the next test.
    ''' </summary>
    <TearDown>
    Public Sub CloseOpenedWindows()
        ' ToList copies the open forms first, because disposing a form removes it from
        ' Application.OpenForms and would change the collection during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf f Is frmConverter OrElse TypeOf f Is frmEditVideo OrElse TypeOf f Is frmConvertFinished Then f.Dispose()
        Next
    End Sub

    <Test>
    Public Sub ConvertMakesTheTrimmedCroppedBrightenedPartOfARecording()
        ' A 6-second 160x120 clip with sound; the 2-to-5-second trim and the 160-pixel width below
        ' are the numbers the later checks work from.
        Dim video As String = MakeVideo("convert.mp4", 6, 160, 120, withAudio:=True)
        Config.recordingList = New StringCollection From {video}
        Dim output As String = Path.Combine(Folder, "converted")
        ' The output folder is emptied first, so the file inspected at the end can only come from
        ' this run.
        If Directory.Exists(output) Then Directory.Delete(output, True)
        Config.convertOutputFolder = output
        ' With this prompt on, frmConvertFinished appears when the queue is done, and that window
        ' is what the test waits for.
        Config.ConvertFinishedPrompt = True
        Using f As New frmMain
            f.Show()
            f.toolConverter.PerformClick()
            Dim converter As frmConverter = Application.OpenForms.OfType(Of frmConverter)().Single()
            Assert.IsTrue(converter.ctlGettingStarted.Visible, "the getting-started steps show while the list is empty")
            f.lvRecodList.Items(0).Selected = True
            f.btnConvert.PerformClick()
            ' AreSame checks that Convert on the main window adds to the converter already open
            ' instead of opening a second one; Single also fails if two exist.
            Assert.AreSame(converter, Application.OpenForms.OfType(Of frmConverter)().Single())
            Assert.AreEqual(1, converter.lvConvertList.Items.Count)
            Assert.IsFalse(converter.ctlGettingStarted.Visible)
            ' The ListItem in the row's Tag is the object the edit dialog changes, so the asserts
            ' after the dialog read it directly.
            Dim item As ListItem = CType(converter.lvConvertList.Items(0).Tag, ListItem)

            converter.lvConvertList.Items(0).Selected = True
            ' The editor is modal, so its controls are set from inside WhileShown's timer, and
            ' clicking OK ends the dialog so that PerformClick can return.
            WhileShown(Of frmEditVideo)(Sub() converter.btnVideoEdit.PerformClick(),
                                        Sub(edit)
                                            edit.cbTrim.Checked = True
                                            ' The trim pickers count time from their MinDate, so
                                            ' MinDate plus 2 and plus 5 seconds is a trim from 2 s
                                            ' to 5 s.
                                            Dim day As Date = edit.dtpTrimStartTime.MinDate
                                            edit.dtpTrimStartTime.Value = day.AddSeconds(2)
                                            edit.dtpTrimEndTime.Value = day.AddSeconds(5)
                                            edit.cbCrop.Checked = True
                                            ' Dragging from a quarter to three quarters of the
                                            ' picture should crop the middle half: on the 160x120
                                            ' clip that is Left 40 and Width 80, with one pixel of
                                            ' slack for rounding.
                                            Drag(edit.player.pVideo, New PointF(0.25, 0.25), New PointF(0.75, 0.75))
                                            edit.cbEffect.Checked = True
                                            edit.nudbrightness.Value = 40
                                            edit.btnOK.PerformClick()
                                        End Sub)
            Assert.IsTrue(item.Trim.Enabled)
            Assert.AreEqual({2, 5}, {item.Trim.StartTime, item.Trim.EndTime})
            Assert.IsTrue(item.Crop.Enabled)
            Assert.That(item.Crop.Left, Iz.InRange(39, 41), "the frame dragged over the middle of the picture")
            Assert.That(item.Crop.Width, Iz.InRange(79, 81))
            Assert.AreEqual(40, item.Effect.Brightness)

            converter.btnStart.PerformClick()
            ' Nothing else signals the end of the conversion, so the test polls for up to 30
            ' seconds for the finished window.
            Assert.IsTrue(WaitFor(Function() Application.OpenForms.OfType(Of frmConvertFinished)().Any(), 30000), "the finished window comes")
            Assert.AreEqual("1 task(s) has been finished.", Application.OpenForms.OfType(Of frmConvertFinished)().Single().lblMsg.Text)
            ' Column 2 of the converter row holds the task's status text.
            Assert.AreEqual(Lang.commFinished, converter.lvConvertList.Items(0).SubItems(2).Text)
            Dim mi As New MediaInfo(Path.Combine(output, "convert.mp4"))
            ' PlayTime is read in milliseconds: the 3-second trim (5 − 2) with 10 % slack either
            ' way gives 2700 to 3300.
            Assert.That(Val(mi.General(0).PlayTime), Iz.InRange(2700, 3300), "the trimmed 3 seconds")
            ' The encoded size is the crop rounded down to even numbers, so a crop 81 wide comes
            ' out 80 wide.
            Assert.AreEqual(item.Crop.Width - item.Crop.Width Mod 2, CInt(mi.Video(0).Width))
            Assert.AreEqual(item.Crop.Height - item.Crop.Height Mod 2, CInt(mi.Video(0).Height))
        End Using
    End Sub

    <Test>
    Public Sub VideoEditCancelLeavesTheItemAsItWas()
        ' A 4-second 160x120 clip, so the untouched defaults are a trim of 0 to 4 and a crop
        ' covering the whole 160x120 frame.
        Dim item As New ListItem(MakeVideo("cancel.mp4", 4, 160, 120))
        ' The TrimInfo reference is kept so the assert below can show that Cancel does not swap in
        ' a new object.
        Dim trim As TrimInfo = item.Trim
        Using edit As New frmEditVideo(item)
            edit.Show()
            Pump(200)
            edit.cbTrim.Checked = True
            edit.dtpTrimStartTime.Value = edit.dtpTrimStartTime.MinDate.AddSeconds(1)
            edit.cbCrop.Checked = True
            Drag(edit.player.pVideo, New PointF(0.1, 0.1), New PointF(0.5, 0.5))
            edit.cbEffect.Checked = True
            edit.nudbrightness.Value = 30
            ' Every kind of edit is switched on and changed before Cancel, so each assert below
            ' checks that one of them was thrown away.
            edit.btnCancel.PerformClick()
        End Using
        Assert.AreSame(trim, item.Trim)
        Assert.IsFalse(item.Trim.Enabled)
        Assert.AreEqual({0, 4}, {item.Trim.StartTime, item.Trim.EndTime})
        Assert.IsFalse(item.Crop.Enabled)
        Assert.AreEqual({0, 0, 160, 120}, {item.Crop.Left, item.Crop.Top, item.Crop.Width, item.Crop.Height})
        Assert.IsFalse(item.Effect.Enabled)
        Assert.AreEqual(0, item.Effect.Brightness)
    End Sub

    <Test>
    Public Sub TrimStartStaysBeforeItsEnd()
        ' An 8-second clip, long enough that a start of 5 and an end of 3 both lie inside it.
        Dim item As New ListItem(MakeVideo("trim.mp4", 8, 160, 120))
        Using edit As New frmEditVideo(item)
            edit.Show()
            Pump(200)
            edit.cbTrim.Checked = True
            Dim day As Date = edit.dtpTrimStartTime.MinDate
            edit.dtpTrimStartTime.Value = day.AddSeconds(5)
            ' The end is set to 3 s while the start is 5 s. The editor moves the start to one
            ' second before the new end (3 − 1 = 2), so the trim lasts one second, shown as
            ' 00:00:01, and the bar's range is 2 to 3.
            edit.dtpTrimEndTime.Value = day.AddSeconds(3)
            Assert.AreEqual(day.AddSeconds(2), edit.dtpTrimStartTime.Value, "an end before the start moves the start back")
            Assert.AreEqual("00:00:01", edit.lblTrimDuration.Text)
            Assert.AreEqual({2, 3}, {edit.trimBar.RangeMinimum, edit.trimBar.RangeMaximum})
            ' An end at 0 leaves no room before it, so the start goes to 0 and the end is raised
            ' to 1 second.
            edit.dtpTrimEndTime.Value = day
            Assert.AreEqual(day, edit.dtpTrimStartTime.Value)
            Assert.AreEqual(day.AddSeconds(1), edit.dtpTrimEndTime.Value, "an end at 0 is moved to 1 second")
            edit.btnOK.PerformClick()
        End Using
        Assert.AreEqual({0, 1}, {item.Trim.StartTime, item.Trim.EndTime})
        ' With StartTime and EndTime both 0 the trim is empty, and the argument line then has no
        ' "-edl" text at all, which also rules out "-hr-edl-seek".
        item.Trim.EndTime = 0
        StringAssert.DoesNotContain("-edl", item.CreatMencoderArguments(AppConst.OutputSetting.Profiles(0), "out.mp4"), "an empty trim keeps the whole file")
    End Sub

    <Test>
    Public Sub TrimStartsAtItsOwnPictureWithKeyFramesFarApart()
        ' Brighter by the second and with one key frame only, so a picture tells its time.
        Dim video As String = Path.Combine(Folder, "ramp.mp4")
        ' The lavfi source makes an 8-second 160x120 clip at 10 frames a second whose luma rises
        ' by 20 each second (16 + T × 20), with neutral chroma so the picture stays grey.
        Run("ffmpeg", "-y -loglevel error -f lavfi -i color=black:size=160x120:rate=10:duration=8,geq=lum='16+T*20':cb=128:cr=128 -pix_fmt yuv420p """ & video & """")
        Dim item As New ListItem(video)
        ' A trim from 2 to 6 seconds, so the output should last about 4 s, checked below as 3800
        ' to 4200 ms.
        item.Trim = New TrimInfo With {.Enabled = True, .StartTime = 2, .EndTime = 6}
        Dim output As String = Path.Combine(Folder, "ramp-trimmed.mp4")
        ' mencoder is run with the same argument line the converter would build, so this checks
        ' that line without opening the window.
        Run(ListItem.ProgramPath(Var.MencoderName), item.CreatMencoderArguments(AppConst.OutputSetting.Profiles(0), output))
        Assert.That(Val(New MediaInfo(output).General(0).PlayTime), Iz.InRange(3800, 4200))
        ' The centre of the output's first frame must match the source at 2 s within 4 levels; a
        ' cut that began earlier in the source would show a darker picture.
        Assert.AreEqual(Brightness(video, 2), Brightness(output, 0), 4, "the first picture is the one at the trim start")
    End Sub

    <Test>
    Public Sub CropCanBeSetAfterThePreviewHasEnded()
        ' A 1-second clip, so the preview player finishes quickly.
        Dim item As New ListItem(MakeVideo("ended.mp4", 1, 160, 120))
        Using edit As New frmEditVideo(item)
            edit.Show()
            ' Waits up to 8 seconds for the preview's mplayer process to exit before cropping is
            ' turned on.
            Assert.IsTrue(WaitFor(Function() edit.player.Mplayer.HasExited, 8000), "the preview ends")
            Pump(300)
            edit.cbCrop.Checked = True
            Pump(500)
            ' Turning crop on after the preview has ended must leave the editor open.
            Assert.IsTrue(edit.Visible)
            Drag(edit.player.pVideo, New PointF(0.25, 0.25), New PointF(0.75, 0.75))
            Pump(300)
            edit.btnOK.PerformClick()
        End Using
        Assert.IsTrue(item.Crop.Enabled)
        Assert.That(item.Crop.Width, Iz.InRange(79, 81))
    End Sub

    <Test>
    Public Sub ArgumentsCarryTheEditsThatAreOn()
        Dim video As String = MakeVideo("args.mp4", 4, 160, 120)
        Dim item As New ListItem(video)
        Dim setting As AppConst.OutputSetting = AppConst.OutputSetting.Profiles(1)
        Dim plain As String = item.CreatMencoderArguments(setting, "out.avi")
        ' Profile 1's own arguments must follow the quoted input and output names at the very
        ' start of the line.
        StringAssert.StartsWith(String.Format("""{0}"" -o ""out.avi"" {1}", video, setting.Arguments), plain)
        ' With no edits switched on, none of the trim, filter, delay or subtitle options may
        ' appear.
        For Each part As String In {"-edl", "-vf", "-delay", "-sub", "-sid"}
            StringAssert.DoesNotContain(part, plain)
        Next
        ' The clip is made without withAudio, and the line must then carry -nosound.
        StringAssert.Contains("-nosound", plain, "a file without sound is converted without")

        item.Trim = New TrimInfo With {.Enabled = True, .StartTime = 1, .EndTime = 3}
        ' The crop's width 101 and height 61 are odd on purpose, because the filter must use 100
        ' and 60.
        item.Crop = New CropInfo With {.Enabled = True, .Left = 3, .Top = 5, .Width = 101, .Height = 61}
        item.Effect = New EffectInfo With {.Enabled = True, .Contrast = 20, .Brightness = -50, .Saturation = 10, .AudioDelay = 0.5D}
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture writes decimals with a comma, so switching to it shows that the numbers
        ' in the line do not depend on the current culture; Finally restores the culture even if
        ' building the line throws.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim edited As String
        Try
            edited = item.CreatMencoderArguments(setting, "out.avi")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' A trim from 1 to 3 is written as an EDL seek plus -endpos 2, the length 3 − 1.
        StringAssert.Contains(" -hr-edl-seek -endpos 2", edited)
        ' The eq2 values are 1:1.2:-0.5:1.1, that is gamma 1, contrast 1 + 20/100, brightness
        ' −50/100 and saturation 1 + 10/100, and they come after the crop with its sizes made
        ' even.
        StringAssert.Contains(" -vf crop=100:60:3:5,eq2=1:1.2:-0.5:1.1", edited, "even sizes, then the effects")
        StringAssert.Contains(" -delay 0.5", edited)

        item.Crop.Enabled = False
        item.Effect.Enabled = False
        ' Disabling crop and effect while keeping their values must drop -vf entirely.
        StringAssert.DoesNotContain("-vf", item.CreatMencoderArguments(setting, "out.avi"))
    End Sub

    <Test>
    Public Sub SubtitlesNeedASourceAndAreTheChosenFileOrTrack()
        Dim video As String = MakeVideo("subs.mp4", 3, 160, 120)
        Dim srt As String = Path.Combine(Folder, "subs.srt")
        ' One cue from 0 to 2 s is enough for a valid SRT file.
        IO.File.WriteAllText(srt, "1" & vbLf & "00:00:00,000 --> 00:00:02,000" & vbLf & "Hello" & vbLf)
        Dim withTrack As String = Path.Combine(Folder, "subs-track.mp4")
        ' The same clip with the SRT muxed in as a mov_text stream, so this copy has a subtitle
        ' track of its own.
        Run("ffmpeg", String.Format("-y -loglevel error -i ""{0}"" -i ""{1}"" -c:v copy -c:s mov_text ""{2}""", video, srt, withTrack))

        Dim item As New ListItem(video)
        Using edit As New frmEditVideo(item)
            edit.Show()
            Pump(200)
            Assert.IsFalse(edit.rbSubtitleBuildIn.Enabled, "without a track of its own only a file can be chosen")
            ' Subtitles are switched on with no file and no track chosen.
            edit.cbSubtitle.Checked = True
            edit.btnOK.PerformClick()
        End Using
        Assert.IsFalse(item.Subtitle.Enabled, "subtitles without a file are off again")

        item.Subtitle.Enabled = True
        ' With a file set, reopening the editor must select the plug-in option and show the file's
        ' path.
        item.Subtitle.SubtitleFile = srt
        Using edit As New frmEditVideo(item)
            edit.Show()
            Pump(200)
            Assert.IsTrue(edit.rbSubtitlePlugIn.Checked)
            Assert.AreEqual(srt, edit.txtSubtitlePath.Text)
            edit.btnOK.PerformClick()
        End Using
        Dim args As String = item.CreatMencoderArguments(AppConst.OutputSetting.Profiles(0), "out.mp4")
        StringAssert.Contains(String.Format(" -sub ""{0}"" -ass", srt), args)
        StringAssert.DoesNotContain("-sid", args)

        Dim tracked As New ListItem(withTrack)
        Using edit As New frmEditVideo(tracked)
            edit.Show()
            Pump(200)
            edit.cbSubtitle.Checked = True
            edit.rbSubtitleBuildIn.Checked = True
            ' Setting the index to −1 first makes the change to 0 a real change, so the selection
            ' handler runs even if 0 was already selected.
            edit.cbSubtitleBuildIn.SelectedIndex = -1
            edit.cbSubtitleBuildIn.SelectedIndex = 0
            edit.btnOK.PerformClick()
        End Using
        Assert.IsTrue(tracked.Subtitle.Enabled, "the file's own track is a source")
        args = tracked.CreatMencoderArguments(AppConst.OutputSetting.Profiles(0), "out.mp4")
        ' The chosen track is passed by its id, 0, and no -sub file option appears.
        StringAssert.Contains(" -sid 0 -ass", args)
        StringAssert.DoesNotContain("-sub ", args)
    End Sub

#Region "Helpers"
    ''' <summary>Runs open, which shows a T as a dialog, and drives that window once it is shown.</summary>
    Private Shared Sub WhileShown(Of T As Form)(ByVal open As Action, ByVal drive As Action(Of T))
        ' driven is set inside the timer handler, and the assert at the end fails if drive never
        ' ran.
        Dim driven As Boolean = False
        ' A WinForms timer ticks on the UI thread, including inside a modal dialog's message loop,
        ' so it can reach the dialog while open is still blocked showing it.
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                   ' The timer is stopped before drive runs, so a further tick
                                   ' cannot drive the window a second time while drive is still
                                   ' pumping messages.
                                   watch.Stop()
                                   driven = True
                                   drive(f)
                               End Sub
        watch.Start()
        ' open returns only once the dialog closes, so drive must close it, as the OK and Cancel
        ' clicks in the tests do.
        open()
        watch.Dispose()
        Assert.IsTrue(driven, "the window was shown")
    End Sub

    ''' <summary>A left-button drag on the control between two points given as parts of its size.</summary>
    Private Shared Sub Drag(ByVal area As Control, ByVal from As PointF, ByVal [to] As PointF)
        ' The fractions map to pixels of the control's current size: on a 320-wide area, 0.25
        ' becomes x 80 and 0.75 becomes x 240.
        Dim x1 As Integer = CInt(area.Width * from.X), y1 As Integer = CInt(area.Height * from.Y)
        Dim x2 As Integer = CInt(area.Width * [to].X), y2 As Integer = CInt(area.Height * [to].Y)
        ' One press, a single move straight to the end point and a release there, each with the
        ' left button.
        Raise(area, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0))
        Raise(area, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x2, y2, 0))
        Raise(area, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x2, y2, 0))
    End Sub

    ''' <summary>The red of the picture's middle at the given second, as ffmpeg decodes it.</summary>
    Private Shared Function Brightness(ByVal video As String, ByVal seconds As Double) As Integer
        ' The same frame.png is overwritten on every call.
        Dim picture As String = Path.Combine(Folder, "frame.png")
        ' InvariantCulture writes the seconds with a dot. With -ss placed after -i, ffmpeg decodes
        ' up to that time, so the frame saved is the one at the requested second.
        Run("ffmpeg", String.Format(Globalization.CultureInfo.InvariantCulture, "-y -loglevel error -i ""{0}"" -ss {1} -frames:v 1 ""{2}""", video, seconds, picture))
        Using b As New Bitmap(picture)
            ' The red value of the centre pixel; the ramp clip is grey, so red follows its
            ' brightness.
            Return b.GetPixel(b.Width \ 2, b.Height \ 2).R
        End Using
    End Function

#End Region

End Class

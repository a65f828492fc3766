Imports System.Collections.Specialized
Imports System.Reflection

''' <summary>
''' Records a screen region while drawing on it through the control bar's editor, and checks both
''' what the editor keeps in its OperateManager and what ends up in the recorded video. Mouse, Drag
''' and Click call Control's protected mouse handlers on the editor form by reflection, so no real
''' pointer is needed. EditingDuringARecording starts a 320x240 region recording at (100, 100) and
''' opens the editor from a new control bar. SetUp gives each test a freshly emptied output folder
''' and an empty recording list, and TearDown stops any recording that is still running.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DrawOnScreenTests

    ''' <summary>
    ''' Runs before each test: recordings go to a folder emptied here, and the recording list, audio
    ''' source and hotkey-tips setting start from the same values every time.
    ''' </summary>
    <SetUp>
    Public Sub OwnOutputFolder()
        Config.outputFolder = Path.Combine(Folder, "draw-recordings")
        If Directory.Exists(Config.outputFolder) Then Directory.Delete(Config.outputFolder, True)
        Config.recordingList = New StringCollection
        Config.audioSource = 0
        Config.tipsHotkeyShow = False
    End Sub

    ''' <summary>
    ''' Stops any recording a failed test left running before the next test starts its own.
    ''' </summary>
    <TearDown>
    Public Sub NoRecordingLeft()
        ScreenRecording.StopRecording()
    End Sub

#Region "Driving the editor"
    ''' <summary>
    ''' what is "Down", "Move" or "Up". The matching OnMouse method is protected on Control, so it
    ''' is reached by reflection, and it always gets a click count of 1.
    ''' </summary>
    Private Sub Mouse(ByVal editor As Form, ByVal what As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' A drag is one press, one move straight to the end point, and a release there.
    ''' </summary>
    Private Sub Drag(ByVal editor As Form, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Mouse(editor, "Down", MouseButtons.Left, x1, y1)
        Mouse(editor, "Move", MouseButtons.Left, x2, y2)
        Mouse(editor, "Up", MouseButtons.Left, x2, y2)
    End Sub

    ''' <summary>
    ''' A click has no move, so the press and the release happen at the same point.
    ''' </summary>
    Private Sub Click(ByVal editor As Form, ByVal x As Integer, ByVal y As Integer)
        Mouse(editor, "Down", MouseButtons.Left, x, y)
        Mouse(editor, "Up", MouseButtons.Left, x, y)
    End Sub

    Private Function Editor() As editRecordRegion
        ' Single fails the test if no editor, or more than one, is open.
        Return Application.OpenForms.OfType(Of editRecordRegion).Single
    End Function

    ''' <summary>A region recording's control bar, shown, with its editor open.</summary>
    Private Function EditingDuringARecording() As frmControlBar
        ' The recording must start, or every later step would act on no recording.
        Assert.IsTrue(ScreenRecording.StartRecording(ScreenRecording.recordingType.region, New Rectangle(100, 100, 320, 240), ScreenRecording.getAutoName(ScreenRecording.recordingType.region, True)))
        Dim bar As New frmControlBar
        bar.Show()
        ' The caller owns the bar and disposes it; disposing the bar also disposes its editor, as
        ' the first test checks.
        bar.btnEdit.PerformClick()
        Return bar
    End Function

    ''' <summary>True when the bar shows its draw tools at the normal height.</summary>
    Private Function ToolsOpen(ByVal bar As frmControlBar) As Boolean
        ' The tools count as open only when both the tool strip and the colour picker show. The
        ' bar's height must agree: the normal height with them, and Var.ControlBarMinimizedHieght
        ' without them.
        Dim open As Boolean = bar.drawToolsRecord.Visible AndAlso bar.colorSelector.Visible
        Assert.AreEqual(If(open, Var.ControlBarNormalHeight, Var.ControlBarMinimizedHieght), bar.Height)
        Return open
    End Function
#End Region

    <Test>
    Public Sub MarksDrawnDuringARegionRecordingAreInItsVideo()
        Dim file As String
        Using f As New frmMain
            f.Show()
            Pump(100)
            ' PickArea supplies the 320x240 area at (100, 100) for the record click and is
            ' disposed once the click returns.
            Using PickArea(New Size(320, 240), New Point(100, 100))
                f.toolRecord.PerformButtonClick()
            End Using
            ThrowDriveFailure()
            Dim bar As frmControlBar = Application.OpenForms.OfType(Of frmControlBar).Single
            Assert.IsFalse(ToolsOpen(bar))
            Pump(500)

            bar.btnEdit.PerformClick()
            Dim edit As editRecordRegion = Editor()
            Assert.IsTrue(edit.Visible)
            ' The editor covers exactly the recorded area, so editor coordinates equal video
            ' pixels: the rectangle's top edge at y 20 is row 20 of every frame.
            Assert.AreEqual(ScreenRecording.CaptureRect, edit.Bounds)
            Assert.IsTrue(ToolsOpen(bar))
            bar.colorSelector.SelectedColor = Color.Lime
            bar.drawToolsRecord.buttonRectangle.PerformClick()
            ' A lime rectangle from (20, 20) to (200, 150), then 1.5 s of recording with it on
            ' screen.
            Drag(edit, 20, 20, 200, 150)
            Pump(1500)

            ' A right click inside the editor closes it; the marks go with it.
            Mouse(edit, "Up", MouseButtons.Right, 100, 100)
            Assert.IsFalse(edit.Visible)
            Assert.IsFalse(ToolsOpen(bar))
            ' Another 0.8 s is recorded without the marks, so the video ends on frames where the
            ' rectangle is gone.
            Pump(800)
            ' The file name is read while the recording is still running, before Stop.
            file = ScreenRecording.OutputFile
            bar.btnStop.PerformClick()
            Assert.IsTrue(edit.IsDisposed, "goes with the bar")
        End Using

        ' Five frames a second: some show the rectangle's top edge, the last does not.
        Dim frames As String = Path.Combine(Folder, "draw-frames")
        If Directory.Exists(frames) Then Directory.Delete(frames, True)
        Directory.CreateDirectory(frames)
        ' fps=5 turns the recording into five PNGs per second. They are numbered 001, 002 and so
        ' on, so sorting by name gives time order.
        Run("ffmpeg", "-v error -i """ & file & """ -vf fps=5 """ & Path.Combine(frames, "%03d.png") & """")
        Dim marked As New List(Of Boolean)
        For Each frame As String In Directory.GetFiles(frames).OrderBy(Function(x) x)
            Using image As New Bitmap(frame)
                Dim green As Integer = 0
                ' The sampled span, x 40 to 180, lies inside the top edge's 20 to 200. A frame
                ' counts as marked when more than 100 of these 141 pixels are strongly green,
                ' which allows for compression.
                For x As Integer = 40 To 180
                    Dim c As Color = image.GetPixel(x, 20)
                    If c.G > 180 AndAlso c.R < 100 AndAlso c.B < 100 Then green += 1
                Next
                marked.Add(green > 100)
            End Using
        Next
        ' 1.5 s at five frames a second is about 7 frames, and at least 3 of them must show the
        ' rectangle.
        Assert.That(marked.Where(Function(m) m).Count, Iz.GreaterThanOrEqualTo(3), "frames with the rectangle")
        Assert.IsFalse(marked.Last, "closed before the end")
    End Sub

    <Test>
    Public Sub MarksComeOnMouseUpTextNeedsTypingUndoClearAndEscapeTakeThemOff()
        Using bar As frmControlBar = EditingDuringARecording()
            Dim edit As editRecordRegion = Editor()
            Dim tools As DrawToolsRecord = bar.drawToolsRecord
            Dim marks As OperateManager = edit.OperateManager

            tools.buttonRectangle.PerformClick()
            Mouse(edit, "Down", MouseButtons.Left, 20, 20)
            Mouse(edit, "Move", MouseButtons.Left, 100, 80)
            ' The rectangle is added only when the button is released.
            Assert.AreEqual(0, marks.OperateCount, "not before the mouse is up")
            Mouse(edit, "Up", MouseButtons.Left, 100, 80)
            ' Dragging from (20, 20) to (100, 80) stores a rectangle at (20, 20) that is 80 wide
            ' and 60 high.
            Assert.AreEqual(New Rectangle(20, 20, 80, 60), marks.OperateList.Single.Data)
            tools.buttonUndo.PerformClick()
            Assert.AreEqual(0, marks.OperateCount, "undo")

            ' Text: the first key of the first entry is taken; the click that ends an entry adds
            ' nothing; an entry left empty is dropped.
            tools.buttonText.PerformClick()
            Click(edit, 50, 40)
            Assert.IsTrue(edit.textBox.Visible)
            Dim key As New KeyPressEventArgs("H"c)
            ' OnKeyPress is protected, so it is reached by reflection; the first key of the first
            ' text entry must not be marked Handled.
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(edit.textBox, New Object() {key})
            Assert.IsFalse(key.Handled, "typing is not blocked")
            edit.textBox.Text = "Hi"
            ' Clicking elsewhere ends the entry with "Hi" and stores it as completed text, without
            ' starting another mark.
            Click(edit, 150, 150)
            Dim text As DrawTextData = DirectCast(marks.OperateList.Single.Data, DrawTextData)
            Assert.AreEqual("Hi", text.Text)
            Assert.IsTrue(text.Completed)
            ' A new entry is started at (50, 100) and ended with nothing typed, so it adds nothing
            ' and the count stays 1.
            Click(edit, 50, 100)
            Click(edit, 150, 150)
            Assert.AreEqual(1, marks.OperateCount, "empty text dropped")
            Assert.IsFalse(edit.textBox.Visible)

            tools.buttonRectangle.PerformClick()
            Drag(edit, 10, 10, 60, 60)
            Assert.AreEqual(2, marks.OperateCount)
            ' A plain click with the line or highlight tool leaves no point for the next stroke.
            For Each tool As ToolStripButton In {tools.buttonLine, tools.buttonHighLight}
                tool.PerformClick()
                Click(edit, 30, 30)
                Drag(edit, 60, 60, 90, 90)
                ' After a bare click at (30, 30), the stroke that follows must hold only its own
                ' two points and not the click's point.
                CollectionAssert.AreEqual(New Point() {New Point(60, 60), New Point(90, 90)}, marks.OperateList.Last.Data, tool.Name)
            Next
            tools.buttonClear.PerformClick()
            Assert.AreEqual(0, marks.OperateCount, "clear")

            ' Escape closes the editor and its marks; the bar's button and the tools' exit toggle too.
            Drag(edit, 10, 10, 60, 60)
            ' ProcessCmdKey is protected and gets Escape with an empty Message; the editor must
            ' hide and drop its marks.
            GetType(editRecordRegion).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(edit, New Object() {New Message, Keys.Escape})
            Assert.IsFalse(edit.Visible)
            Assert.AreEqual(0, edit.OperateManager.OperateCount)
            ' Reopening from the bar brings back the same editor object.
            bar.btnEdit.PerformClick()
            Assert.IsTrue(edit.Visible)
            Assert.AreSame(edit, Editor(), "one editor per bar")
            tools.buttonExit.PerformClick()
            Assert.IsFalse(edit.Visible)
            Assert.IsFalse(ToolsOpen(bar))
        End Using
    End Sub

    <Test>
    Public Sub ClosingTheEditorDuringATextEntryLeavesTheNextOpeningBlank()
        Using bar As frmControlBar = EditingDuringARecording()
            Dim edit As editRecordRegion = Editor()
            bar.drawToolsRecord.buttonText.PerformClick()
            Click(edit, 50, 40)
            edit.textBox.Text = "abc"
            ' Escape arrives while the text box still holds the unfinished "abc".
            GetType(editRecordRegion).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(edit, New Object() {New Message, Keys.Escape})
            bar.btnEdit.PerformClick()
            ' The reopened editor shows no text box left over from the earlier entry.
            Assert.IsFalse(edit.textBox.Visible)
            bar.drawToolsRecord.buttonRectangle.PerformClick()
            Drag(edit, 10, 10, 60, 60)
            ' Exactly one mark is counted, so the unfinished text was not kept.
            Assert.AreEqual(1, edit.OperateManager.OperateCount, "drawing works again")
        End Using
    End Sub

End Class

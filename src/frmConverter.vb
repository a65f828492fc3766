Imports System.IO
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports ScreenRecordingSuite.Zenvitor

''' <summary>
''' The converter: files on a list (the getting-started steps show while it is empty) are edited
''' in Video Edit and converted one after the other with the chosen output profile into the
''' convert output folder, each row showing how far it is.
''' </summary>
Public Class frmConverter

    ''' <summary>
    ''' True from queuing the jobs until ConvertFinished runs on the window's thread. ShowButtons
    ''' and the click handlers read it to lock the list, the buttons and the profile.
    ''' </summary>
    Private _converting As Boolean = False
    ''' <summary>
    ''' Set by FormClosing. The worker reads it to stop before its next job, and OnWindow reads it
    ''' to stop posting to the window.
    ''' </summary>
    Private _closing As Boolean = False
    ''' <summary>
    ''' The encoder now running. Convert sets and clears it on the worker thread, and FormClosing
    ''' reads it to kill the process.
    ''' </summary>
    Private _process As Process = Nothing

    Public Sub New()
        InitializeComponent()
        Try
            cbProfile.Items.AddRange(AppConst.OutputSetting.Profiles)
            ' The first profile is the default, and btnStart reads the selected item as an
            ' AppConst.OutputSetting.
            cbProfile.SelectedIndex = 0
            ChangeLanguageText()
            ' Removed again in FormClosing.
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub ChangeLanguageText()
        Me.Icon = My.Resources.logo
        Me.Text = Lang.mainConverter
        p.Text = Me.Text
        btnAdd.Text = Lang.btnAdd
        btnVideoEdit.Text = Lang.btnVideoEdit
        btnStart.Text = Lang.btnStart
        columnFileName.Text = Lang.commFileName
        columnDuration.Text = Lang.commDuration
        columnStatus.Text = Lang.convertStatus
        lblProfile.Text = Lang.convertOutputProfile & ":"
        lblOutputFolder.Text = Lang.mainOutput & " " & Config.convertOutputFolder
        ctlGettingStarted.ChangeLanguageText()
        For Each row As ListViewItem In lvConvertList.Items
            ' Rewrites each row's status in the new language. A converting row shows 0% until its
            ' next progress report.
            ShowStatus(row, 0)
        Next
    End Sub

#Region "List"
    ''' <summary>
    ''' Puts the files on the list (a file already there or with neither picture nor sound is left
    ''' out); frmLoadingFiles shows while they are read.
    ''' </summary>
    Public Sub AddFiles(ByVal files As IEnumerable(Of String))
        Dim loading As New frmLoadingFiles(Me)
        Try
            loading.Show(Me)
            For Each file As String In files
                ' Rows are matched by exact path, so a file already listed is skipped before it is
                ' read.
                If lvConvertList.Items.Cast(Of ListViewItem).Any(Function(r) CType(r.Tag, ListItem).FileName = file) Then Continue For
                loading.LoadingFile = file
                ' Lets the loading window repaint its file name while this thread reads the files.
                Application.DoEvents()
                Dim item As New ListItem(file)
                If item.MediaFileType = Mplayer.MediaFileType.Invalid Then
                    log("Not a media file: " & file)
                    Continue For
                End If
                ' The thumbnail is appended and the row uses the last index, so images stay paired
                ' with rows even when invalid files are skipped.
                ImageListThumbnails.Images.Add(item.Thumbnail)
                Dim row As New ListViewItem(Path.GetFileName(file), ImageListThumbnails.Images.Count - 1)
                row.Tag = item
                row.ToolTipText = file
                row.SubItems.Add(FormatTimeFromSecondsToHHMMSS(item.Duration))
                ' Placeholder for the status column (index 2) that ShowStatus writes.
                row.SubItems.Add("")
                ShowStatus(row, 0)
                lvConvertList.Items.Add(row)
            Next
        Catch ex As Exception
            log(ex.ToString)
        Finally
            ' Runs even when reading a file throws, in which case the remaining files are not
            ' added.
            loading.Close()
            loading.Dispose()
        End Try
        ShowButtons()
    End Sub

    ''' <summary>Add, or a double click on the getting-started steps: files picked in a dialog.</summary>
    Private Sub AddFromDialog() Handles btnAdd.Click, ctlGettingStarted.MyDoubleClick
        Using ofd As New OpenFileDialog
            ofd.Multiselect = True
            ofd.Filter = Lang.convertSupportedMediaFiles & "|*.mp4;*.avi;*.wmv;*.flv;*.mkv;*.mov;*.mpg;*.mpeg;*.3gp;*.webm;*.mp3;*.wav"
            ' The dialog opens in the recording output folder when it exists.
            If Directory.Exists(Config.outputFolder) Then ofd.InitialDirectory = Config.outputFolder
            If ofd.ShowDialog(Me) = DialogResult.OK Then AddFiles(ofd.FileNames)
        End Using
    End Sub

    Private Sub frmConverter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The getting-started steps sit exactly over the list, so while they are visible they
        ' cover it.
        ctlGettingStarted.Bounds = lvConvertList.Bounds
        ShowButtons()
    End Sub

    ''' <summary>The getting-started steps take the list's place while it is empty.</summary>
    Private Sub ShowButtons() Handles lvConvertList.SelectedIndexChanged
        ctlGettingStarted.Visible = lvConvertList.Items.Count = 0
        btnAdd.Enabled = Not _converting
        btnVideoEdit.Enabled = Not _converting AndAlso lvConvertList.SelectedItems.Count > 0
        btnStart.Enabled = Not _converting AndAlso lvConvertList.Items.Count > 0
        cbProfile.Enabled = Not _converting
    End Sub

    ''' <summary>
    ''' Video Edit works on the selected item; its edits are kept only with OK, and the item waits
    ''' to be converted again.
    ''' </summary>
    Private Sub btnVideoEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVideoEdit.Click, lvConvertList.DoubleClick
        If _converting OrElse lvConvertList.SelectedItems.Count = 0 Then Exit Sub
        Dim row As ListViewItem = lvConvertList.SelectedItems(0)
        Try
            Using edit As New frmEditVideo(CType(row.Tag, ListItem))
                If edit.ShowDialog(Me) = DialogResult.OK Then
                    ' Only OK resets the row to Waiting. Cancel leaves a Complete or failed status
                    ' as it was.
                    CType(row.Tag, ListItem).Status = ConvertStatus.Waitting
                    ShowStatus(row, 0)
                End If
            End Using
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub ShowStatus(ByVal row As ListViewItem, ByVal percent As Integer)
        ' Percent is shown only for Converting. Any other status, such as Error, shows as failed.
        Select Case CType(row.Tag, ListItem).Status
            Case ConvertStatus.Waitting
                row.SubItems(2).Text = Lang.convertWaiting
            Case ConvertStatus.Converting
                row.SubItems(2).Text = String.Format("{0} {1}%", Lang.convertConverting, percent)
            Case ConvertStatus.Complete
                row.SubItems(2).Text = Lang.commFinished
            Case Else
                row.SubItems(2).Text = Lang.convertFailed
        End Select
    End Sub
#End Region

#Region "Conversion"
    ''' <summary>
    ''' Converts every item on the list, one after the other, into the convert output folder (a
    ''' name already taken there gets a number). At the end frmConvertFinished tells how many were
    ''' converted, unless it was turned off.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        If _converting OrElse lvConvertList.Items.Count = 0 Then Exit Sub
        Try
            Dim setting As AppConst.OutputSetting = CType(cbProfile.SelectedItem, AppConst.OutputSetting)
            Dim folder As String = Config.convertOutputFolder
            ' Does nothing when the folder already exists.
            Directory.CreateDirectory(folder)
            Dim jobs As New List(Of KeyValuePair(Of ListViewItem, String))
            Dim taken As New List(Of String)
            For Each row As ListViewItem In lvConvertList.Items
                Dim item As ListItem = CType(row.Tag, ListItem)
                Dim name As String = Path.GetFileNameWithoutExtension(item.FileName)
                Dim output As String = Path.Combine(folder, name & setting.Extension)
                Dim n As Integer = 1
                ' taken also covers names chosen earlier in this batch that are not on disk yet.
                ' Example: a.mp4 exists and two sources are both named a, so the first gets "a
                ' (1).mp4" and the second, restarting at n = 1, gets "a (2).mp4".
                While IO.File.Exists(output) OrElse taken.Contains(output)
                    output = Path.Combine(folder, String.Format("{0} ({1}){2}", name, n, setting.Extension))
                    n += 1
                End While
                taken.Add(output)
                ' Every row, including Complete ones, is reset, so the whole list is converted
                ' again.
                item.Status = ConvertStatus.Waitting
                ShowStatus(row, 0)
                jobs.Add(New KeyValuePair(Of ListViewItem, String)(row, output))
            Next
            ' The flag is set and the buttons disabled before the thread starts, so a second Start
            ' click exits at the guard.
            _converting = True
            ShowButtons()
            ' A background thread does not keep the application alive after the last window
            ' closes.
            Dim worker As New Threading.Thread(Sub() ConvertAll(jobs, setting)) With {.IsBackground = True}
            worker.Start()
        Catch ex As Exception
            log(ex.ToString)
            ' If planning fails, for example when the folder cannot be created, the controls are
            ' unlocked again.
            _converting = False
            ShowButtons()
        End Try
    End Sub

    ''' <summary>Runs on a thread of its own; the list is changed on the window's thread.</summary>
    Private Sub ConvertAll(ByVal jobs As List(Of KeyValuePair(Of ListViewItem, String)), ByVal setting As AppConst.OutputSetting)
        ' Successful outputs, later passed to ConvertFinished.
        Dim count As Integer = 0
        For Each job As KeyValuePair(Of ListViewItem, String) In jobs
            ' Closing stops the loop before the next job. The job in progress ends when
            ' FormClosing kills its process.
            If _closing Then Exit For
            Dim row As ListViewItem = job.Key
            Dim item As ListItem = CType(row.Tag, ListItem)
            ' Status is written on this thread, while row text changes are posted to the window's
            ' thread.
            item.Status = ConvertStatus.Converting
            OnWindow(Sub() ShowStatus(row, 0))
            Dim ok As Boolean = Convert(item, job.Value, setting, Sub(percent) OnWindow(Sub() ShowStatus(row, percent)))
            item.Status = If(ok, ConvertStatus.Complete, ConvertStatus.Error)
            If ok Then count += 1
            ' ShowStatus ignores the 100 for Complete and Error and shows finished or failed
            ' instead.
            OnWindow(Sub() ShowStatus(row, 100))
        Next
        OnWindow(Sub() ConvertFinished(count))
    End Sub

    Private Sub OnWindow(ByVal action As MethodInvoker)
        Try
            ' BeginInvoke posts without waiting, so the worker never blocks on the window. Updates
            ' are dropped once closing starts or before the handle exists. A handle destroyed
            ' after the check makes the call throw, which is logged.
            If Not _closing AndAlso IsHandleCreated Then BeginInvoke(action)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts one item with the encoder Var.MencoderName names; progress tells the percent done
    ''' (its position in the kept length). True when the output file was written.
    ''' </summary>
    Private Function Convert(ByVal item As ListItem, ByVal output As String, ByVal setting As AppConst.OutputSetting, ByVal progress As Action(Of Integer)) As Boolean
        ' The span being encoded is the trimmed range when trim is on and its end is after its
        ' start, otherwise the full duration. Example: a trim of 10 to 75 s gives 65 s.
        Dim length As Double = If(item.Trim.Enabled AndAlso item.Trim.EndTime > item.Trim.StartTime, item.Trim.EndTime - item.Trim.StartTime, item.Duration)
        Dim messages As New StringBuilder
        ' Starts at -1 so the first match, even 0%, is reported.
        Dim last As Integer = -1
        Try
            Dim psi As New ProcessStartInfo(ListItem.ProgramPath(Var.MencoderName), item.CreatMencoderArguments(setting, output)) With {
                .UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
            log(psi.FileName & " " & psi.Arguments)
            Using p As New Process With {.StartInfo = psi}
                Dim received As DataReceivedEventHandler =
                    Sub(s, e)
                        ' Nothing marks the end of that stream.
                        If e.Data Is Nothing Then Exit Sub
                        ' "Pos:   1.2s     12f ...": the seconds written so far.
                        Dim m As Match = System.Text.RegularExpressions.Regex.Match(e.Data, "Pos:\s*([\d.]+)s")
                        If m.Success Then
                            Dim percent As Integer = 0
                            ' Example: length 65 and "Pos: 32.5s" give 32.5*100/65 = 50. The cap
                            ' at 99 leaves completion to the final status. The invariant culture
                            ' reads the '.' decimal whatever the system locale.
                            If length > 0 Then percent = CInt(Math.Min(99, Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture) * 100 / length))
                            ' Reporting only changes keeps the window's message queue from filling
                            ' with identical updates.
                            If percent <> last Then
                                last = percent
                                progress(percent)
                            End If
                        Else
                            ' Output and error events can arrive on different threads. Lines that
                            ' are not progress are kept for the log when the job fails.
                            SyncLock messages
                                messages.AppendLine(e.Data)
                            End SyncLock
                        End If
                    End Sub
                AddHandler p.OutputDataReceived, received
                ' One handler serves both streams, since progress and messages may come on either.
                AddHandler p.ErrorDataReceived, received
                p.Start()
                ' Published after Start so FormClosing can kill it.
                _process = p
                p.BeginOutputReadLine()
                ' Both pipes are read asynchronously, so neither fills up and stalls the encoder.
                p.BeginErrorReadLine()
                ' With asynchronous reading, the parameterless WaitForExit also waits until both
                ' redirected streams reach their end.
                p.WaitForExit()
                _process = Nothing
                ' Success needs exit code 0 and a non-empty output file. Returning inside Using
                ' still disposes the process.
                If p.ExitCode = 0 AndAlso IO.File.Exists(output) AndAlso New FileInfo(output).Length > 0 Then Return True
            End Using
            ' Reached only on failure, including a killed process. The collected messages go to
            ' the log.
            log(messages.ToString)
        Catch ex As Exception
            log(ex.ToString)
        End Try
        Return False
    End Function

    Private Sub ConvertFinished(ByVal count As Integer)
        ' Runs on the window's thread and unlocks the controls.
        _converting = False
        ShowButtons()
        If Config.ConvertFinishedPrompt Then
            Dim finished As New frmConvertFinished(Me, count)
            ' Shown modeless with the count of files written.
            finished.Show()
        End If
    End Sub

    ''' <summary>A conversion still running ends with the window.</summary>
    Private Sub frmConverter_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Set first, so the worker and OnWindow stop posting before the window goes away.
        _closing = True
        RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        Try
            ' A local copy, because the worker can clear _process at any moment.
            Dim running As Process = _process
            ' Killing makes WaitForExit in Convert return. A process that exits between the check
            ' and Kill throws, and that is logged.
            If running IsNot Nothing AndAlso Not running.HasExited Then running.Kill()
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

End Class

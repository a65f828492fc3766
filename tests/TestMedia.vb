''' <summary>
''' Media files made with ffmpeg for the tests, in a folder of their own.
''' </summary>
Public Module TestMedia

    Public ReadOnly Property Folder As String
        Get
            Dim f As String = Path.Combine(Path.GetTempPath(), "srs-tests")
            Directory.CreateDirectory(f)
            Return f
        End Get
    End Property

    ''' <summary>
    ''' A test-pattern video of the given size and length (with a tone when withAudio).
    ''' </summary>
    Public Function MakeVideo(ByVal name As String, ByVal seconds As Integer, Optional ByVal width As Integer = 320, Optional ByVal height As Integer = 240, Optional ByVal withAudio As Boolean = False) As String
        Dim file As String = Path.Combine(Folder, name)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim audio As String = If(withAudio, String.Format(" -f lavfi -i sine=frequency=440:duration={0}", seconds), "")
        Run("ffmpeg", String.Format("-y -loglevel error -f lavfi -i testsrc=size={0}x{1}:rate=10:duration={2}{3} -g 10 -pix_fmt yuv420p ""{4}""", width, height, seconds, audio, file))
        Return file
    End Function

    Public Function Run(ByVal program As String, ByVal arguments As String) As String
        Dim psi As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' Lets the forms handle their pending messages for a while.
    ''' </summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' Runs the action, waits for the message box it leads to, answers it (Cancel closes it) and
    ''' returns its text ("" when none came within the time).
    ''' </summary>
    Public Function CaptureMessageBox(ByVal action As Action, Optional ByVal milliseconds As Integer = 10000, Optional ByVal answer As DialogResult = DialogResult.Cancel) As String
        Dim text As String = ""
        Dim boxType As Type = GetType(System.Windows.Forms.MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic)
        Dim watch As New Timer With {.Interval = 50}
        AddHandler watch.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType Is boxType Then
                                           text = CStr(boxType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                           watch.Stop()
                                           f.DialogResult = answer
                                           Exit For
                                       End If
                                   Next
                               End Sub
        watch.Start()
        action()
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While text = "" AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        watch.Dispose()
        Return text
    End Function

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>Lets the forms work until the condition holds or the time is up; the condition then.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), ByVal milliseconds As Integer) As Boolean
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While Not condition() AndAlso Now < until
            Pump(50)
        End While
        Return condition()
    End Function

    Private _driveFailure As Exception

    ''' <summary>
    ''' Drives the first visible T that opens (a modal dialog) once; what the drive throws closes
    ''' the window and comes out of ThrowDriveFailure.
    ''' </summary>
    Public Function WhenShown(Of T As Form)(ByVal drive As Action(Of T)) As Timer
        Dim watch As New Timer With {.Interval = 50}
        AddHandler watch.Tick, Sub()
                                   Dim form As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                   If form Is Nothing Then Return
                                   watch.Stop()
                                   Try
                                       drive(form)
                                   Catch ex As Exception
                                       _driveFailure = ex
                                       form.Enabled = True
                                       form.Close()
                                   End Try
                               End Sub
        watch.Start()
        Return watch
    End Function

    ''' <summary>Throws, once, what a WhenShown drive threw.</summary>
    Public Sub ThrowDriveFailure()
        Dim failure As Exception = _driveFailure
        _driveFailure = Nothing
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Picks size at location in selectRecordRegion and presses Start.</summary>
    Public Function PickArea(ByVal size As Size, ByVal location As Point) As Timer
        Return WhenShown(Of selectRecordRegion)(Sub(picker)
                                                    ' Enabled as by the press that starts a selection.
                                                    picker.Enabled = True
                                                    picker.MoveSelectedRegionTo(size, location)
                                                    picker.btnOK.PerformClick()
                                                End Sub)
    End Function

End Module

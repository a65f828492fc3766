''' <summary>
''' Shows a topmost box framing the screen region being recorded. It draws a dashed red border with
''' blue grip squares, lets the user drag the grips to resize the window, and sends the new inner
''' area to the screen capturer after a resize. Mouse handling runs in a fixed cycle: moving with
''' the button up hit-tests through SetSizeGrip, a left press starts a drag only when a grip or the
''' interior was found, moving while pressed resizes through ChangeSelctImageRect, and releasing
''' ends the drag. canResetCaptureArea links resizing to painting, so the capture rectangle changes
''' only inside OnPaint. Recorder events subscribed in Init repaint the box for the paused label and
''' close it on stop.
''' </summary>
Public Class frmRegionBox
    ''' <summary>
    ''' Requested capture rectangle in screen coordinates; Init grows it by the border width on
    ''' every side to get the window bounds, so the border sits outside the recorded area.
    ''' </summary>
    Private _rect As New Rectangle
    Private _outputFileName As String = ""
    ''' <summary>
    ''' Grip found by the last hit test; it stays fixed during a drag because SetSizeGrip runs only
    ''' while the button is up.
    ''' </summary>
    Private _sizeGrip As SizeGrip
    ''' <summary>
    ''' Grip squares keyed by grip in client coordinates, rebuilt on each paint.
    ''' </summary>
    Private _sizeGripRectList As Dictionary(Of SizeGrip, Rectangle)
    ''' <summary>
    ''' True from a left press on a grip or the interior until the left button is released; switches
    ''' OnMouseMove between hit testing and resizing.
    ''' </summary>
    Private _mouseDown As Boolean
    Private _DrawRegioBox As Boolean = True
    ''' <summary>
    ''' Set by a resize, then read and cleared by the next OnPaint once it has pushed the new area
    ''' to the capturer.
    ''' </summary>
    Private canResetCaptureArea As Boolean = False
    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.Icon = My.Resources.logo
    End Sub
    Public Sub New(ByVal rect As Rectangle, ByVal outputFileName As String)
        InitializeComponent()
        ' ResizeRedraw repaints the whole box on every size change, so the border and grips follow
        ' the new size, and double buffering keeps that repaint from flickering.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Me.UpdateStyles()
        ' Only stored here; the window bounds are applied on Load.
        _rect = rect
        _outputFileName = outputFileName
    End Sub
    Public Sub PauseRecording()
        ' Pause and resume only repaint; OnPaint reads the recorder status to decide whether the
        ' paused label is drawn.
        Me.Invalidate()
    End Sub
    Public Sub ResumeRecording()
        Me.Invalidate()
    End Sub
    Public Sub StopRecording()
        Me.Dispose()
    End Sub
    '''<summary>
    ''' Get selected grip
    '''</summary>
    Friend Property SizeGrip() As SizeGrip
        Get
            Return _sizeGrip
        End Get
        Set(ByVal value As SizeGrip)
            _sizeGrip = value
        End Set
    End Property
    '''<summary>
    ''' Sizegrip list
    '''</summary>
    Friend ReadOnly Property SizeGripRectList() As Dictionary(Of SizeGrip, Rectangle)
        Get
            ' Created empty on first use, so SetSizeGrip can iterate before the first paint fills
            ' it; then only the interior test can match.
            If _sizeGripRectList Is Nothing Then
                _sizeGripRectList = New Dictionary(Of SizeGrip, Rectangle)()
            End If
            Return _sizeGripRectList
        End Get
    End Property
    '''<summary>
    ''' Calculate size grip
    '''</summary>
    Private Sub CalCulateSizeGripRect()
        Try
            ' Grips are border-width squares at the four corners and at the edge midpoints. For a
            ' 200x100 client with width 6, TopRight is at (194,0), BottomCenter at (100,94) and
            ' MiddleLeft at (0,50). Each centre square starts at the midpoint rather than being
            ' centred on it.
            Dim rect As Rectangle = Me.DisplayRectangle
            Dim x As Integer = rect.X
            Dim y As Integer = rect.Y
            Dim centerx As Integer = rect.X + rect.Width \ 2
            Dim centery As Integer = rect.Y + rect.Height \ 2
            ' A new dictionary each call avoids stale squares after a resize, and Add would throw
            ' on a key already present.
            _sizeGripRectList = New Dictionary(Of SizeGrip, Rectangle)()
            Dim gripSize As Integer = ScreenRecording.RegionBolderWidth
            _sizeGripRectList.Add(SizeGrip.TopLeft, New Rectangle(x, y, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.TopRight, New Rectangle(rect.Right - gripSize, y, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.BottomLeft, New Rectangle(x, rect.Bottom - gripSize, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.BottomRight, New Rectangle(rect.Right - gripSize, rect.Bottom - gripSize, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.TopCenter, New Rectangle(centerx, y, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.BottomCenter, New Rectangle(centerx, rect.Bottom - gripSize, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.MiddleLeft, New Rectangle(x, centery, gripSize, gripSize))
            _sizeGripRectList.Add(SizeGrip.MiddleRight, New Rectangle(rect.Right - gripSize, centery, gripSize, gripSize))
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    '''<summary>
    ''' Set sizeGrip
    '''</summary>
    Private Sub SetSizeGrip(ByVal pt As Point)
        Try
            ' Reset first, so a point outside every grip and outside the window ends as None,
            ' which blocks a drag in OnMouseDown.
            _sizeGrip = SizeGrip.None
            For Each grip As SizeGrip In SizeGripRectList.Keys
                Dim regionRect As Rectangle = SizeGripRectList(grip)
                Dim DistToBorderRegion As Rectangle = regionRect
                Dim rect As Rectangle = Me.DisplayRectangle
                ' Edge-centre grips also accept a strip along their whole edge, so an edge can be
                ' grabbed anywhere. The top and left strips are half the border width thick; the
                ' bottom and right strips start half a border inside and are a full border wide.
                Select Case grip
                    Case SizeGrip.TopCenter
                        DistToBorderRegion = New Rectangle(rect.X, rect.Y, rect.Width, CInt(ScreenRecording.RegionBolderWidth / 2))
                    Case SizeGrip.BottomCenter
                        DistToBorderRegion = New Rectangle(rect.X, CInt(rect.Bottom - ScreenRecording.RegionBolderWidth / 2), rect.Width, ScreenRecording.RegionBolderWidth)
                    Case SizeGrip.MiddleLeft
                        DistToBorderRegion = New Rectangle(rect.X, rect.Y, CInt(ScreenRecording.RegionBolderWidth / 2), rect.Height)
                    Case SizeGrip.MiddleRight
                        DistToBorderRegion = New Rectangle(CInt(rect.Right - ScreenRecording.RegionBolderWidth / 2), rect.Y, ScreenRecording.RegionBolderWidth, rect.Height)
                End Select
                ' The first match in the enumeration wins and ends the loop.
                If regionRect.Contains(pt) OrElse DistToBorderRegion.Contains(pt) Then
                    _sizeGrip = grip
                    Exit For
                End If
            Next
            ' Any other point inside the client area counts as the interior, so a press there
            ' still starts a drag.
            If _sizeGrip = SizeGrip.None Then
                Dim rect As Rectangle = Me.DisplayRectangle
                If rect.Contains(pt) Then
                    _sizeGrip = SizeGrip.All
                End If
            End If

            Select Case _sizeGrip
                Case SizeGrip.TopLeft, SizeGrip.BottomRight
                    Me.Cursor = Cursors.SizeNWSE
                Case SizeGrip.TopRight, SizeGrip.BottomLeft
                    Me.Cursor = Cursors.SizeNESW
                Case SizeGrip.TopCenter, SizeGrip.BottomCenter
                    Me.Cursor = Cursors.SizeNS
                Case SizeGrip.MiddleLeft, SizeGrip.MiddleRight
                    Me.Cursor = Cursors.SizeWE
                Case Else
                    Me.Cursor = Var.CursorSelect
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    '''<summary>
    ''' Change selected image rect
    '''</summary>
    Private Sub ChangeSelctImageRect(ByVal pt As Point)
        Try
            ' pt is in client coordinates. On the top and left edges its offset is added to the
            ' position and subtracted from the size, so the opposite edge stays put. On the bottom
            ' and right edges it becomes the new size directly. Example: Top 100, Height 300,
            ' dragging the top edge to pt.Y = -20 gives Top 80, Height 320.
            Dim rect As Rectangle = Me.DisplayRectangle
            Dim top_ As Integer = Me.Top
            Dim left_ As Integer = Me.Left
            Dim width_ As Integer = Me.Width
            Dim height_ As Integer = Me.Height
            Select Case Me.SizeGrip
                ' None and All leave the window unchanged, but an interior drag still flags a
                ' capture-area reset below.
                Case SizeGrip.None
                Case SizeGrip.All
                Case SizeGrip.TopLeft
                    Me.Top = top_ + pt.Y
                    Me.Height = height_ - pt.Y
                    Me.Left = left_ + pt.X
                    Me.Width = width_ - pt.X
                Case SizeGrip.TopRight
                    Me.Top = top_ + pt.Y
                    Me.Height = height_ - pt.Y
                    Me.Width = pt.X
                Case SizeGrip.BottomLeft
                    Me.Height = pt.Y
                    Me.Left = left_ + pt.X
                    Me.Width = width_ - pt.X
                Case SizeGrip.BottomRight
                    Me.Height = pt.Y
                    Me.Width = pt.X
                Case SizeGrip.TopCenter
                    Me.Top = top_ + pt.Y
                    Me.Height = height_ - pt.Y
                Case SizeGrip.BottomCenter
                    Me.Height = pt.Y
                Case SizeGrip.MiddleLeft
                    Me.Left = left_ + pt.X
                    Me.Width = width_ - pt.X
                Case SizeGrip.MiddleRight
                    Me.Width = pt.X
            End Select
            ' The next paint moves the capture area to the new box.
            canResetCaptureArea = True
            Me.Invalidate()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' A drag only starts with the left button, when the last hit test found a grip or the
        ' interior.
        If _sizeGrip <> SizeGrip.None AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            _mouseDown = True
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        Try
            If _mouseDown Then
                If _sizeGrip <> SizeGrip.None Then
                    ' The grip was fixed at the press, because hit testing stops while the button
                    ' is down, so the drag continues even after the pointer leaves the grip
                    ' square.
                    ChangeSelctImageRect(e.Location)
                End If
            Else
                SetSizeGrip(e.Location)
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Ends the drag and repaints; the next move with the button up hit-tests again.
            _mouseDown = False
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Me.SuspendLayout()
            Dim g As Graphics = e.Graphics
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
            g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
            Dim regionRect As Rectangle = Me.DisplayRectangle
            Dim regionBorderPen As New Pen(Brushes.Red, ScreenRecording.RegionBolderWidth)
            regionBorderPen.DashStyle = Drawing2D.DashStyle.DashDot
            ' A pen is centred on its path, so the rectangle is inset by half the pen width to
            ' keep the whole stroke in the client area; width 6 on a 200x100 client gives
            ' (3,3,194,94).
            regionRect = New Rectangle(CInt(regionRect.X + ScreenRecording.RegionBolderWidth / 2), CInt(regionRect.Y + ScreenRecording.RegionBolderWidth / 2), regionRect.Width - ScreenRecording.RegionBolderWidth, _
                                       regionRect.Height - ScreenRecording.RegionBolderWidth)

            g.DrawRectangle(regionBorderPen, regionRect)
            regionBorderPen.Dispose()
            Dim pausedFont As Font = New Font(Me.Font.FontFamily, 15, FontStyle.Regular, GraphicsUnit.Point)
            ' The paused label sits at the top-left inside the border, on a white box sized to the
            ' measured text.
            If ScreenRecording.Status = ScreenRecording.recordingStatus.Paused Then
                'Draw text   
                Dim s As Size = TextRenderer.MeasureText(Lang.commPaused, pausedFont)
                g.FillRectangle(Brushes.White, New Rectangle(New Point(ScreenRecording.RegionBolderWidth, ScreenRecording.RegionBolderWidth), s))
                g.DrawString(Lang.commPaused, pausedFont, Brushes.Red, ScreenRecording.RegionBolderWidth, ScreenRecording.RegionBolderWidth)
            End If
            pausedFont.Dispose()
            'Draw scale
            Using tFillPen As Pen = New Pen(Brushes.Transparent())

                g.DrawRectangle(tFillPen, regionRect)
                Using myBrush As New SolidBrush(Color.Blue)
                    ' Recomputed on every paint so the grips and the hit test in SetSizeGrip match
                    ' the current size.
                    CalCulateSizeGripRect()
                    For Each r As Rectangle In SizeGripRectList.Values
                        g.FillRectangle(myBrush, r)
                    Next
                End Using
            End Using
            Me.ResumeLayout()
            If canResetCaptureArea Then
                Dim screenCapture As BytescoutScreenCapturingLib.CapturerClass = ScreenRecording.ScreenCapturer
                ' The capture area is the window minus the border on each side, trimmed down to
                ' even sizes: a 207x150 window with border 6 gives 195x138, then 194x138. Left and
                ' top are the window position plus the border, the screen position of the inner
                ' area.
                Dim w As Integer = Me.Width - ScreenRecording.RegionBolderWidth * 2
                Dim h As Integer = Me.Height - ScreenRecording.RegionBolderWidth * 2
                If w Mod 2 <> 0 Then
                    w -= 1
                End If
                If h Mod 2 <> 0 Then
                    h -= 1
                End If
                screenCapture.CaptureRectLeft = Me.Left + ScreenRecording.RegionBolderWidth
                screenCapture.CaptureRectTop = Me.Top + ScreenRecording.RegionBolderWidth
                screenCapture.CaptureRectWidth = w
                screenCapture.CaptureRectHeight = h
                screenCapture = Nothing
                ' Cleared so later paints, such as those for pause or resume, leave the capturer
                ' alone.
                canResetCaptureArea = False
            End If
           
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    Private Sub frmRegionBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub
    Private Sub Init()
        Try
            ChangeLanguageText()
            ' Grows the rectangle by the border on every side: with border 6, (100,100,400,300)
            ' becomes a (94,94,412,312) window, whose inner area is the original 400x300.
            _rect.Location -= New Size(ScreenRecording.RegionBolderWidth, ScreenRecording.RegionBolderWidth)
            _rect.Size += New Size(ScreenRecording.RegionBolderWidth * 2, ScreenRecording.RegionBolderWidth * 2)
            Me.Location = _rect.Location
            Me.Size = _rect.Size
            ' Keeps the frame above the windows being recorded.
            Me.TopMost = True
            ' Its first tick sets full opacity and disables the timer.
            timerOpacity.Enabled = True
            AddHandler ScreenRecording.eventPaused, AddressOf PauseRecording
            AddHandler ScreenRecording.eventRecording, AddressOf ResumeRecording
            ' Stopping the recording closes the box.
            AddHandler ScreenRecording.eventStopped, AddressOf Close
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    Private Sub timerOpacity_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerOpacity.Tick
        ' Runs once, because the timer disables itself on the same tick.
        Me.Opacity = 1
        timerOpacity.Enabled = False
    End Sub

    Private Sub timerPause_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerPause.Tick
    End Sub
End Class

' Shows a live webcam picture in a topmost window that stays inside a recording area, which is
' recordRect shrunk by ScreenRecording.RegionBolderWidth on every side. On load it picks a camera
' by matching the configured device name against the AForge device list, puts the window in the
' area's bottom-right corner and starts the player; closing the form stops it. Dragging, edge
' resizing through WM_NCHITTEST, corner-grip resizing and the Move to menu all place the window
' against recordRect. Each decoded frame is passed to webcamEdit, when it is set, before the
' player shows it.
Imports System.Windows.Forms
Imports System.Drawing
Imports AForge.Video.DirectShow
Imports AForge.Video

Public Class frmOverlayWebcam

    ''' <summary>
    ''' Maps a device index to a device name. The load code only checks that this list is non-empty
    ''' and takes its key-0 entry as the fallback name.
    ''' </summary>
    Private webCamsBytescout As Dictionary(Of Integer, String) = Nothing
    Private webCamsAforge As Dictionary(Of Integer, String) = Nothing
    Private videoDevices As FilterInfoCollection
    Private videoSource As VideoCaptureDevice
    ''' <summary>
    ''' The recording area in screen coordinates. Every move, resize and placement limit is measured
    ''' from it minus RegionBolderWidth.
    ''' </summary>
    Private recordRect As Rectangle = New Rectangle()
    ''' <summary>
    ''' Becomes True only after StartCameras gets the player running. Until then OnResize does not
    ''' clamp or rescale.
    ''' </summary>
    Private canResizeWebcam As Boolean = False
    ''' <summary>
    ''' Width over height from the designer size. For example, 320x240 gives 1.333, so a
    ''' Shift-resize to 400 wide sets the height to 300.
    ''' </summary>
    Private aspectRatio As Double = 1
    Private keepAspectRatio As Boolean = True

#Region "#Properties"
    ''' <summary>
    ''' ReleaseCapture and SendMessage are used together to hand a corner drag to the system's own
    ''' sizing loop.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")> _
    Public Shared Function SendMessage( _
        ByVal hwnd As IntPtr, _
        ByVal wMsg As Integer, _
        ByVal wParam As Integer, _
        ByVal lParam As Integer) As Boolean
    End Function

    Private Const WM_NCHITTEST = &H84
    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const WM_CLOSE As Integer = &H10

    ''' <summary>
    ''' These are the hit-test codes that WndProc returns so the system resizes from that edge or
    ''' corner.
    ''' </summary>
    Private Const HTLEFT = 10
    Private Const HTRIGHT = 11
    Private Const HTTOP = 12
    Private Const HTTOPLEFT = 13
    Private Const HTTOPRIGHT = 14
    Private Const HTBOTTOM = 15
    Private Const HTBOTTOMLEFT = 16
    Private Const HTBOTTOMRIGHT = 17

    ''' <summary>
    ''' This is the edge band width in pixels for resize hit tests.
    ''' </summary>
    Private space As Integer = 10
#End Region

#Region "#Constructors"
    Public Sub New(ByVal rect As Rectangle)
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        ' With user painting, redraw on resize and double buffering, the picture is repainted
        ' whole on each size change.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.UpdateStyles()

        recordRect = rect

        ' This is read after InitializeComponent, so it uses the designer's size. VB "/" gives a
        ' Double here.
        aspectRatio = Me.Width / Me.Height

        AddHandler cameraPlayer.MouseDown, AddressOf cameraPlayer_MouseDown
    End Sub
#End Region

#Region "#Methods"
    Private Sub frmOverlayWebcam_Load() Handles MyBase.Load
        Me.Text = App.Name
        Me.Icon = My.Resources.logo
        Me.TopMost = True
        Try
            videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)

            webCamsBytescout = ScreenRecording.getWebCamsBytescout()
            webCamsAforge = ScreenRecording.getWebCamsAforge()

            ' The non-short-circuit And still requires both lists to have entries. Otherwise
            ' videoSource stays Nothing and the check below throws.
            If webCamsBytescout.Count > 0 And webCamsAforge.Count > 0 Then
                Dim index As Integer = 0

                Dim targetWebCam As String = Config.webCamDefaultDeviceName
                ' With no configured name, the Bytescout entry with key 0 is the name to look for.
                If targetWebCam = "" Then
                    targetWebCam = webCamsBytescout.Item(0)
                End If

                ' The matching AForge key becomes the index. If no name matches, index stays 0 and
                ' the first device is used.
                For Each item As KeyValuePair(Of Integer, String) In webCamsAforge
                    If item.Value = targetWebCam Then
                        index = item.Key
                        Exit For
                    End If
                Next

                ' index is used as a position in videoDevices, so the AForge keys are taken to
                ' follow that collection's order.
                videoSource = New VideoCaptureDevice(videoDevices(index).MonikerString)
            End If

            ' This is the bottom-right corner inside the border. For example, Right 1000, Width
            ' 320 and border 2 give x = 678.
            Dim x As Integer = recordRect.Right - Me.Width - ScreenRecording.RegionBolderWidth
            Dim y As Integer = recordRect.Bottom - Me.Height - ScreenRecording.RegionBolderWidth
            Me.Location = New Point(x, y)

            ' Throwing here sends a missing camera to the catch, which logs it and shows the
            ' localized message.
            If videoSource Is Nothing Then Throw New InvalidOperationException(Lang.webcamNotFound)
            If videoSource.VideoCapabilities IsNot Nothing AndAlso videoSource.VideoCapabilities.Length > 0 Then
                StartCameras()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString)
            StopCameras()
            Tools.messageBox.showErrorMessagebox(ex.Message, Me, False)
        End Try
    End Sub

    Private Sub frmOverlayWebcam_FormClosing() Handles MyBase.FormClosing
        StopCameras()
    End Sub

    Protected Overrides Sub OnResize(e As System.EventArgs)
        MyBase.OnResize(e)
        Try
            If canResizeWebcam Then
                Dim w As Integer = Me.Width
                Dim h As Integer = Me.Height
                ' This clamps the far edges to the inner right and bottom of the area. For
                ' example, Left 800, Width 300, Right 1000 and border 2 give 1100 > 998, so w =
                ' 198.
                If Me.Left + Me.Width > recordRect.Right - ScreenRecording.RegionBolderWidth Then
                    w = recordRect.Right - Me.Left - ScreenRecording.RegionBolderWidth
                End If
                If Me.Top + Me.Height > recordRect.Bottom - ScreenRecording.RegionBolderWidth Then
                    h = recordRect.Bottom - Me.Top - ScreenRecording.RegionBolderWidth
                End If
                ' changeScale sets Width and Height, which raises OnResize again. That pass only
                ' clamps again if the new size still overruns.
                changeScale(w, h)
            End If
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

    Private Sub changeScale(ByVal w As Integer, ByVal h As Integer)
        Me.SuspendLayout()
        Try
            ' The Shift state at each resize step decides the mode, so the field's initial True is
            ' overwritten on the first call.
            If ModifierKeys = Keys.Shift Then
                keepAspectRatio = True
            Else
                keepAspectRatio = False
            End If
            If keepAspectRatio Then
                Me.Width = w
                ' The Double result is converted to Integer when assigned. With Shift held, the
                ' clamped h is ignored and the height follows the width.
                Me.Height = w / aspectRatio
            Else
                Me.Width = w
                Me.Height = h
            End If
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
        Me.ResumeLayout()
    End Sub

    Private Sub StartCameras()
        Try
            ' A player that is already running is stopped before its source is replaced.
            StopCameras()

            videoSource.DesiredFrameRate = 24
            cameraPlayer.VideoSource = videoSource
            cameraPlayer.Start()
            ' This is set only after Start returned without throwing, so a failed start leaves
            ' OnResize inert.
            canResizeWebcam = True
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

    Private Sub StopCameras()
        Try
            If cameraPlayer.IsRunning Then
                ' SignalToStop asks the player to stop and WaitForStop blocks until it has, so the
                ' device is released before the form goes.
                cameraPlayer.SignalToStop()
                cameraPlayer.WaitForStop()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

#Region "Resize Form By Sides"
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base handler runs first and sets its own hit result. The code below overrides it
        ' only within space pixels of an edge.
        MyBase.WndProc(m)

        Select Case m.Msg
            Case WM_NCHITTEST
                ' WM_NCHITTEST packs the screen point into lParam, with x in the low 16 bits
                ' and y in the high 16 bits, each signed. PointToClient then maps it so the
                ' edge tests work in window pixels.
                Dim cursor As Point = New Point(CInt((m.LParam.ToInt64 And 65535 Xor 32768) - 32768), CInt(((m.LParam.ToInt64 >> 16) And 65535 Xor 32768) - 32768))
                cursor = Me.PointToClient(cursor)
                ' Corners are tested before sides, so a point within 10 px of two edges gets the
                ' diagonal code. Points in the middle keep the base result.
                If Me.WindowState <> FormWindowState.Maximized Then
                    If cursor.X <= space Then
                        If cursor.Y <= space Then
                            m.Result = HTTOPLEFT
                        ElseIf cursor.Y >= Me.ClientSize.Height - space Then
                            m.Result = HTBOTTOMLEFT
                        Else
                            m.Result = HTLEFT
                        End If
                    ElseIf cursor.X >= Me.ClientSize.Width - space Then
                        If cursor.Y <= space Then
                            m.Result = HTTOPRIGHT
                        ElseIf cursor.Y >= Me.ClientSize.Height - space Then
                            m.Result = HTBOTTOMRIGHT
                        Else
                            m.Result = HTRIGHT
                        End If
                    Else
                        If cursor.Y <= space Then
                            m.Result = HTTOP
                        ElseIf cursor.Y >= Me.ClientSize.Height - space Then
                            m.Result = HTBOTTOM
                        End If
                    End If
                End If
        End Select

    End Sub
#End Region


#Region "Move Form"
    ''' <summary>
    ''' Set on a press inside the player and cleared on release. While it is set, moves drag or
    ''' resize the window.
    ''' </summary>
    Private mouse_down As Boolean = False
    ''' <summary>
    ''' The press point inside the player. Subtracting it keeps the grabbed spot under the pointer
    ''' instead of jumping the top-left corner there.
    ''' </summary>
    Private mouse_offset As Point
    ''' <summary>
    ''' Set only when the native sizing call throws. While it is set, each move sizes the window to
    ''' reach the pointer.
    ''' </summary>
    Private mouse_sizing As Boolean = False
    Private Sub cameraPlayer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mouse_down = True
        mouse_offset = e.Location
    End Sub
    Private Sub cameraPlayer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cameraPlayer.MouseUp
        mouse_down = False
        mouse_sizing = False
    End Sub
    Private mouse_resize As Boolean = False
    Private Sub cameraPlayer_MouseMove(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cameraPlayer.MouseMove
        Try
            mouse_resize = False

            Dim mouse_pos As Point = Me.PointToScreen(e.Location)
            If mouse_sizing Then
                Me.Size = New Size(mouse_pos.X - Me.Left, mouse_pos.Y - Me.Top)
                Return
            End If

            ' The grip is a space-by-space square at the bottom-right of the window, in screen
            ' coordinates.
            Dim mouse_rect As Rectangle = Me.RectangleToScreen(Me.DisplayRectangle)
            Dim grip_size As Integer = space
            mouse_rect = New Rectangle(mouse_rect.X + (Me.Width - grip_size), mouse_rect.Y + (Me.Height - grip_size), grip_size, grip_size)

            If mouse_rect.Contains(mouse_pos) Then
                Me.Cursor = Cursors.SizeNWSE
                mouse_resize = True
                'resize form
                If mouse_down Then
                    If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then

                        Try
                            ReleaseCapture()
                            ' 61448 is SC_SIZE (0xF000) plus WMSZ_BOTTOMRIGHT (8). Releasing
                            ' capture first lets the system sizing loop take the mouse.
                            SendMessage(Me.Handle, WM_SYSCOMMAND, 61448, 0)
                        Catch ex As Exception
                            ' No user32 (Mono): the corner follows the pointer until the button is up.
                            mouse_sizing = True
                        End Try
                        Return

                    End If
                End If

            End If

            If mouse_down Then
                'left or right-click any this will move the Form 
                If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then

                    ' This is the pointer in screen coordinates, less the press offset, which
                    ' gives the window's new top-left corner.
                    Dim mousePos As Point = Sender.findform.MousePosition
                    mousePos.Offset(-Me.mouse_offset.X, -Me.mouse_offset.Y)

                    ' The left and top limits are applied before the right and bottom ones. For a
                    ' window wider than the area, the right clamp wins. For example, X 100 and
                    ' border 2 move 90 to 102.
                    If mousePos.X <= (Me.recordRect.X + ScreenRecording.RegionBolderWidth) Then
                        mousePos.X = Me.recordRect.X + ScreenRecording.RegionBolderWidth
                    End If

                    If mousePos.Y <= (Me.recordRect.Y + ScreenRecording.RegionBolderWidth) Then
                        mousePos.Y = Me.recordRect.Y + ScreenRecording.RegionBolderWidth
                    End If

                    If (mousePos.X + Me.Width) >= (Me.recordRect.Right - ScreenRecording.RegionBolderWidth) Then
                        mousePos.X = (Me.recordRect.Right - ScreenRecording.RegionBolderWidth) - Me.Width
                    End If

                    If (mousePos.Y + Me.Height) >= (Me.recordRect.Bottom - ScreenRecording.RegionBolderWidth) Then
                        mousePos.Y = (Me.recordRect.Bottom - ScreenRecording.RegionBolderWidth) - Me.Height
                    End If

                    Me.Location = mousePos

                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "Move To Menu"
    ''' <summary>The right-click menu's Move to… items: that side's middle or that corner of the area.</summary>
    Private Sub MoveTo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveToTopToolStripMenuItem.Click, MoveToRightToolStripMenuItem.Click, MoveToLeftToolStripMenuItem.Click, MoveToBottomToolStripMenuItem.Click, MoveToTopLeftToolStripMenuItem.Click, MoveToTopRightToolStripMenuItem.Click, MoveToBottomLeftToolStripMenuItem.Click, MoveToBottomRightToolStripMenuItem.Click
        ' Each menu item is keyed to its target position, and sender picks the entry. Only the
        ' Location of the returned rectangle is used.
        Dim positions As New Dictionary(Of Object, Var.Position) From {
            {MoveToTopToolStripMenuItem, Var.Position.Top}, {MoveToRightToolStripMenuItem, Var.Position.Right},
            {MoveToLeftToolStripMenuItem, Var.Position.Left}, {MoveToBottomToolStripMenuItem, Var.Position.Bottom},
            {MoveToTopLeftToolStripMenuItem, Var.Position.TopLeft}, {MoveToTopRightToolStripMenuItem, Var.Position.TopRight},
            {MoveToBottomLeftToolStripMenuItem, Var.Position.BottomLeft}, {MoveToBottomRightToolStripMenuItem, Var.Position.BottomRight}}
        Me.Location = Tools.PositionRectangle(recordRect, Me.Size, positions(sender), ScreenRecording.RegionBolderWidth).Location
    End Sub
#End Region

#Region "Webcam Edit"
    ''' <summary>The edit popup whose text, image and effect go onto every camera picture.</summary>
    Public Property webcamEdit As frmWebcamEdit

    ''' <summary>
    ''' image is passed ByRef, so replacing it changes what the player shows.
    ''' </summary>
    Private Sub cameraPlayer_NewFrame(ByVal sender As Object, ByRef image As Bitmap) Handles cameraPlayer.NewFrame
        If webcamEdit Is Nothing Then Exit Sub
        Dim frame As Bitmap = image
        image = webcamEdit.DrawOn(frame)
        ' The incoming bitmap is disposed only when DrawOn returned a different one, so a frame
        ' drawn in place is not disposed while it is still shown.
        If image IsNot frame Then frame.Dispose()
    End Sub
#End Region
#End Region
End Class

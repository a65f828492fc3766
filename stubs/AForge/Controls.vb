' Stand-in for AForge.Controls.dll (AForge.NET controls), which cannot be had here. Only the
' video source player the program uses: it runs a video source and shows its frames, scaled to
' the control. There is no camera here: its frames come from the stand-in camera of
' AForge.Video.DirectShow (a test picture).

Imports System.Windows.Forms
Imports AForge.Video

Namespace Global.AForge.Controls

    ''' <summary>
    ''' Shows the frames of VideoSource. NewFrame comes on the source's thread before a frame is
    ''' shown, and may replace it.
    ''' </summary>
    Public Class VideoSourcePlayer
        Inherits Control

        Public Delegate Sub NewFrameHandler(ByVal sender As Object, ByRef image As Bitmap)
        Public Event NewFrame As NewFrameHandler

        Private _videoSource As IVideoSource
        Private _currentFrame As Bitmap
        Private ReadOnly _sync As New Object

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>The source shown; setting another one stops the running one.</summary>
        Public Property VideoSource As IVideoSource
            Get
                Return _videoSource
            End Get
            Set(ByVal value As IVideoSource)
                If _videoSource IsNot Nothing Then
                    RemoveHandler _videoSource.NewFrame, AddressOf videoSource_NewFrame
                    _videoSource.SignalToStop()
                    _videoSource.WaitForStop()
                End If
                _videoSource = value
                If _videoSource IsNot Nothing Then AddHandler _videoSource.NewFrame, AddressOf videoSource_NewFrame
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return _videoSource IsNot Nothing AndAlso _videoSource.IsRunning
            End Get
        End Property

        Public Sub Start()
            If _videoSource IsNot Nothing Then _videoSource.Start()
        End Sub

        Public Sub SignalToStop()
            If _videoSource IsNot Nothing Then _videoSource.SignalToStop()
        End Sub

        Public Sub WaitForStop()
            If _videoSource IsNot Nothing Then _videoSource.WaitForStop()
        End Sub

        Private Sub videoSource_NewFrame(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)
            Dim frame As Bitmap = CType(eventArgs.Frame.Clone(), Bitmap)
            RaiseEvent NewFrame(Me, frame)
            SyncLock _sync
                If _currentFrame IsNot Nothing Then _currentFrame.Dispose()
                _currentFrame = frame
            End SyncLock
            Try
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Invalidate))
            Catch ex As Exception
                ' The window was closed meanwhile: nothing to show the frame on.
            End Try
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using b As New SolidBrush(BackColor)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            SyncLock _sync
                If _currentFrame IsNot Nothing Then e.Graphics.DrawImage(_currentFrame, ClientRectangle)
            End SyncLock
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                VideoSource = Nothing
                SyncLock _sync
                    If _currentFrame IsNot Nothing Then _currentFrame.Dispose()
                    _currentFrame = Nothing
                End SyncLock
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

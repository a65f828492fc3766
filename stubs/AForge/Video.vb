' Stand-in for AForge.Video.dll (AForge.NET video sources), which cannot be had here. Only what
' the program and the other stand-in parts use: a video source that starts, stops and hands on
' its frames. The stand-in source is the camera of AForge.Video.DirectShow (a test picture).

Namespace Global.AForge.Video

    ''' <summary>A new frame of a video source; the source disposes it after the event.</summary>
    Public Class NewFrameEventArgs
        Inherits EventArgs

        Public ReadOnly Property Frame As Bitmap

        Public Sub New(ByVal frame As Bitmap)
            Me.Frame = frame
        End Sub
    End Class

    Public Delegate Sub NewFrameEventHandler(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)

    ''' <summary>A source of video frames, which it produces on a thread of its own.</summary>
    Public Interface IVideoSource
        Event NewFrame As NewFrameEventHandler
        ReadOnly Property IsRunning As Boolean
        Sub Start()
        ''' <summary>Asks the source to stop, without waiting.</summary>
        Sub SignalToStop()
        ''' <summary>Waits until the source's thread has ended.</summary>
        Sub WaitForStop()
    End Interface

End Namespace

' Stand-in for AForge.Video.DirectShow.dll (DirectShow video devices), which cannot be had here:
' there is no camera here. The video input devices it lists are stand-in cameras, named by the
' environment variable STANDIN_WEBCAMS (names separated by ";"; unset: one camera, "Stand-in
' Webcam"; ";" alone: no camera). A stand-in camera produces a moving test picture (colour
' bars, a ball crossing them, its name and a frame count) at 320 x 240 and the frame rate asked
' for.

Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports AForge.Video

Namespace Global.AForge.Video.DirectShow

    ''' <summary>DirectShow filter categories.</summary>
    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As New Guid("860BB310-5D01-11d0-BD3B-00A0C911CE86")
    End Class

    ''' <summary>A device: its name and the moniker string that opens it.</summary>
    Public Class FilterInfo
        Public ReadOnly Property Name As String
        Public ReadOnly Property MonikerString As String

        Public Sub New(ByVal name As String, ByVal monikerString As String)
            Me.Name = name
            Me.MonikerString = monikerString
        End Sub
    End Class

    ''' <summary>The devices of a category, in their enumeration order.</summary>
    Public Class FilterInfoCollection
        Inherits ReadOnlyCollection(Of FilterInfo)

        Public Sub New(ByVal category As Guid)
            MyBase.New(Devices(category))
        End Sub

        Private Shared Function Devices(ByVal category As Guid) As List(Of FilterInfo)
            Dim list As New List(Of FilterInfo)
            If category = FilterCategory.VideoInputDevice Then
                For Each name As String In StandInCameras()
                    list.Add(New FilterInfo(name, VideoCaptureDevice.MonikerPrefix & name))
                Next
            End If
            Return list
        End Function

        ''' <summary>The stand-in cameras' names (see the top of this file).</summary>
        Friend Shared Function StandInCameras() As String()
            Dim names As String = Environment.GetEnvironmentVariable("STANDIN_WEBCAMS")
            If names Is Nothing Then Return New String() {"Stand-in Webcam"}
            Return names.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function
    End Class

    ''' <summary>A frame size and rate the device can capture at.</summary>
    Public Class VideoCapabilities
        Public ReadOnly Property FrameSize As Size

        Friend Sub New(ByVal frameSize As Size)
            Me.FrameSize = frameSize
        End Sub
    End Class

    ''' <summary>A video capture device, opened by its moniker string.</summary>
    Public Class VideoCaptureDevice
        Implements IVideoSource

        Friend Const MonikerPrefix As String = "@device:standin:"

        Public Event NewFrame As NewFrameEventHandler Implements IVideoSource.NewFrame

        Private _thread As Thread
        Private ReadOnly _stop As New ManualResetEvent(False)

        Public ReadOnly Property MonikerString As String

        ''' <summary>Frames a second (0: the device's own, 25).</summary>
        Public Property DesiredFrameRate As Integer

        ''' <summary>What the device can capture at; none when no such device is there.</summary>
        Public ReadOnly Property VideoCapabilities As VideoCapabilities()
            Get
                If Array.IndexOf(FilterInfoCollection.StandInCameras(), CameraName) < 0 Then Return New VideoCapabilities() {}
                Return New VideoCapabilities() {New VideoCapabilities(New Size(320, 240))}
            End Get
        End Property

        Public Sub New(ByVal monikerString As String)
            Me.MonikerString = monikerString
        End Sub

        Private ReadOnly Property CameraName As String
            Get
                If MonikerString Is Nothing OrElse Not MonikerString.StartsWith(MonikerPrefix) Then Return ""
                Return MonikerString.Substring(MonikerPrefix.Length)
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean Implements IVideoSource.IsRunning
            Get
                Return _thread IsNot Nothing AndAlso _thread.IsAlive
            End Get
        End Property

        Public Sub Start() Implements IVideoSource.Start
            If IsRunning Then Exit Sub
            Dim caps As VideoCapabilities() = VideoCapabilities
            If caps.Length = 0 Then Throw New ApplicationException("The video device is not found: " & MonikerString)
            _stop.Reset()
            _thread = New Thread(AddressOf WorkerThread) With {.IsBackground = True, .Name = MonikerString}
            _thread.Start(caps(0).FrameSize)
        End Sub

        Public Sub SignalToStop() Implements IVideoSource.SignalToStop
            _stop.Set()
        End Sub

        Public Sub WaitForStop() Implements IVideoSource.WaitForStop
            If _thread IsNot Nothing Then _thread.Join()
            _thread = Nothing
        End Sub

        ''' <summary>Produces the test picture until stopped.</summary>
        Private Sub WorkerThread(ByVal frameSize As Object)
            Dim size As Size = CType(frameSize, Size)
            Dim rate As Integer = If(DesiredFrameRate > 0, DesiredFrameRate, 25)
            Dim started As Date = Now
            Dim count As Integer = 0
            Do
                Using frame As Bitmap = TestPicture(size, (Now - started).TotalSeconds, count)
                    RaiseEvent NewFrame(Me, New NewFrameEventArgs(frame))
                End Using
                count += 1
            Loop Until _stop.WaitOne(Math.Max(1, CInt(started.AddSeconds(count / rate).Subtract(Now).TotalMilliseconds)))
        End Sub

        Private Shared ReadOnly Bars As Color() = {Color.White, Color.Yellow, Color.Cyan, Color.Lime, Color.Magenta, Color.Red, Color.Blue}

        Private Function TestPicture(ByVal size As Size, ByVal seconds As Double, ByVal count As Integer) As Bitmap
            Dim bmp As New Bitmap(size.Width, size.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                Dim w As Single = size.Width / Bars.Length
                For i As Integer = 0 To Bars.Length - 1
                    Using b As New SolidBrush(Bars(i))
                        g.FillRectangle(b, i * w, 0, w + 1, size.Height)
                    End Using
                Next
                g.SmoothingMode = SmoothingMode.AntiAlias
                ' The ball crosses the picture and back every 4 seconds.
                Dim d As Integer = size.Height \ 4
                Dim t As Double = (seconds Mod 4) / 2
                Dim x As Single = CSng(If(t <= 1, t, 2 - t) * (size.Width - d))
                g.FillEllipse(Brushes.Black, x, (size.Height - d) \ 2, d, d)
                Using f As New Font(FontFamily.GenericSansSerif, 10)
                    g.FillRectangle(Brushes.Black, 0, size.Height - 18, size.Width, 18)
                    g.DrawString(CameraName & "  " & count, f, Brushes.White, 2, size.Height - 17)
                End Using
            End Using
            Return bmp
        End Function
    End Class

End Namespace

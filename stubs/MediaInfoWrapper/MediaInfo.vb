' Stand-in for MediaInfoWrapper.dll, the .NET wrapper around MediaInfo, which cannot be had here.
' It hands the work on to the native library libmediainfo (libmediainfo.so.0, see NativeMethods).
' Only the members that the program calls are here. As in the wrapper, every value is the text
' that MediaInfo gives ("" when the file has none).

''' <summary>
''' The streams of one media file, read once when it is created. A file that libmediainfo cannot
''' open has no streams at all (every count is 0, every list is empty).
''' </summary>
Public Class MediaInfo

    Public ReadOnly Property General As New List(Of GeneralTrack)
    Public ReadOnly Property Video As New List(Of VideoTrack)
    Public ReadOnly Property Audio As New List(Of AudioTrack)
    Public ReadOnly Property Text As New List(Of TextTrack)

    Public ReadOnly Property GeneralCount As Integer
        Get
            Return General.Count
        End Get
    End Property

    Public ReadOnly Property VideoCount As Integer
        Get
            Return Video.Count
        End Get
    End Property

    Public ReadOnly Property AudioCount As Integer
        Get
            Return Audio.Count
        End Get
    End Property

    Public ReadOnly Property TextCount As Integer
        Get
            Return Text.Count
        End Get
    End Property

    Public Sub New(ByVal filePath As String)
        ' All values are read now and the native handle is released at once, so nothing stays
        ' open (the player creates a new MediaInfo on every duration tick).
        Dim handle As IntPtr = NativeMethods.[New]()
        Try
            If NativeMethods.Open(handle, filePath) Then
                Dim kind As NativeMethods.StreamKind
                kind = NativeMethods.StreamKind.General
                For i As Integer = 0 To NativeMethods.Count(handle, kind) - 1
                    General.Add(New GeneralTrack(New StreamValues(handle, kind, i)))
                Next
                kind = NativeMethods.StreamKind.Video
                For i As Integer = 0 To NativeMethods.Count(handle, kind) - 1
                    Video.Add(New VideoTrack(New StreamValues(handle, kind, i)))
                Next
                kind = NativeMethods.StreamKind.Audio
                For i As Integer = 0 To NativeMethods.Count(handle, kind) - 1
                    Audio.Add(New AudioTrack(New StreamValues(handle, kind, i)))
                Next
                kind = NativeMethods.StreamKind.Text
                For i As Integer = 0 To NativeMethods.Count(handle, kind) - 1
                    Text.Add(New TextTrack(New StreamValues(handle, kind, i)))
                Next
                NativeMethods.Close(handle)
            End If
        Finally
            NativeMethods.Delete(handle)
        End Try
    End Sub

End Class

''' <summary>Reads the parameters of one stream of an open file.</summary>
Friend Class StreamValues

    Private ReadOnly _handle As IntPtr
    Private ReadOnly _kind As NativeMethods.StreamKind
    Private ReadOnly _number As Integer

    Friend Sub New(ByVal handle As IntPtr, ByVal kind As NativeMethods.StreamKind, ByVal number As Integer)
        _handle = handle
        _kind = kind
        _number = number
    End Sub

    Friend Function [Get](ByVal parameter As String) As String
        Return NativeMethods.[Get](_handle, _kind, _number, parameter)
    End Function

    ''' <summary>
    ''' The stream's block of MediaInfo's text report: a heading with the kind of stream ("Audio",
    ''' or "Audio #2" when the file has more than one), then one "name : value" line per field.
    ''' </summary>
    Friend Function Inform() As String
        Dim heading As String = [Get]("StreamKind/String")
        If NativeMethods.Count(_handle, _kind) > 1 Then heading &= " #" & (_number + 1).ToString()
        Return heading & Environment.NewLine & [Get]("Inform")
    End Function

End Class

''' <summary>One stream of the file.</summary>
Public MustInherit Class Track

    ''' <summary>This stream's part of MediaInfo's text report.</summary>
    Public ReadOnly Property Inform As String

    Friend Sub New(ByVal reader As StreamValues)
        Inform = reader.Inform()
    End Sub

End Class

Public Class GeneralTrack
    Inherits Track

    ''' <summary>The file's full path.</summary>
    Public ReadOnly Property CompleteName As String
    ''' <summary>The file's size in bytes, for example "30498".</summary>
    Public ReadOnly Property FileSize As String
    ''' <summary>The play time in milliseconds, for example "2023"; "" when unknown.</summary>
    Public ReadOnly Property PlayTime As String

    Friend Sub New(ByVal reader As StreamValues)
        MyBase.New(reader)
        CompleteName = reader.Get("CompleteName")
        FileSize = reader.Get("FileSize")
        PlayTime = reader.Get("Duration")
    End Sub

End Class

Public Class VideoTrack
    Inherits Track

    ''' <summary>The width in pixels, for example "320".</summary>
    Public ReadOnly Property Width As String
    ''' <summary>The height in pixels, for example "240".</summary>
    Public ReadOnly Property Height As String

    Friend Sub New(ByVal reader As StreamValues)
        MyBase.New(reader)
        Width = reader.Get("Width")
        Height = reader.Get("Height")
    End Sub

End Class

Public Class AudioTrack
    Inherits Track

    Friend Sub New(ByVal reader As StreamValues)
        MyBase.New(reader)
    End Sub

End Class

Public Class TextTrack
    Inherits Track

    Public ReadOnly Property Title As String
    ''' <summary>MediaInfo's (legacy) Codec field, for example "S_TEXT/UTF8" in a Matroska file.</summary>
    Public ReadOnly Property Codec As String
    ''' <summary>The stream's number among the text streams, from "0".</summary>
    Public ReadOnly Property StreamKindID As String
    ''' <summary>The language's name, for example "French".</summary>
    Public ReadOnly Property LanguageString As String

    Friend Sub New(ByVal reader As StreamValues)
        MyBase.New(reader)
        Title = reader.Get("Title")
        Codec = reader.Get("Codec")
        StreamKindID = reader.Get("StreamKindID")
        LanguageString = reader.Get("Language/String")
    End Sub

End Class

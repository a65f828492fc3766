Imports System.IO

''' <summary>
''' The recording engine: what is recorded, where it goes and the state of the recording.
''' </summary>
Public Class ScreenRecording

    Public Enum recordingType
        region
        fullScreen
        aroundMouse
        webcam
        audioOnly
        screenshot
    End Enum

    ''' <summary>
    ''' A new file name from the type and the time, e.g. "Screenshot_20121215_101500". With
    ''' withFolder the name is a full path in the output folder, with the type's extension, and
    ''' a number is added while such a file exists.
    ''' </summary>
    Public Shared Function getAutoName(ByVal type As recordingType, ByVal withFolder As Boolean) As String
        Dim name As String
        Select Case type
            Case recordingType.screenshot
                name = "Screenshot"
            Case recordingType.audioOnly
                name = "Audio"
            Case recordingType.webcam
                name = "Webcam"
            Case Else
                name = "Recording"
        End Select
        name &= "_" & Now.ToString("yyyyMMdd_HHmmss")
        If Not withFolder Then Return name

        Dim ext As String = If(type = recordingType.audioOnly, ".mp3", If(type = recordingType.screenshot, "." & Config.screenshotOutputFormat, ".mp4"))
        Dim file As String = Path.Combine(Config.outputFolder, name & ext)
        Dim i As Integer = 1
        While IO.File.Exists(file)
            file = Path.Combine(Config.outputFolder, name & "_" & i & ext)
            i += 1
        End While
        Return file
    End Function

End Class

' Stand-in for AudioSoundRecorder.dll (Audio Sound Recorder for .NET), a sound-recorder control
' which cannot be had here. For now it only carries the encoding settings that the main window's
' designer sets, as plain properties; recording, which will hand the encoding on to ffmpeg, is
' not written yet.

Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The sound recorder. It sits on the main window as a small control that draws nothing (its
''' background is transparent), so it is not seen.
''' </summary>
Public Class AudioSoundRecorder
    Inherits UserControl

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        TabStop = False
        Size = New Size(48, 48)
    End Sub

#Region "Encoding settings"

    ''' <summary>The format the recording is encoded to.</summary>
    Public Property EncodeFormatForRecording As enumEncodingFormats = enumEncodingFormats.Mp3
    Public Property EncodeFormatForExporting As enumEncodingFormats = enumEncodingFormats.Mp3
    Public Property EncodeFormatForCdRipping As enumEncodingFormats = enumEncodingFormats.Mp3

    Public Property EncodeMp3Mode As enumMp3EncodeModes = enumMp3EncodeModes.CBR
    Public Property EncodeMp3Presets As enumMp3EncodePresets = enumMp3EncodePresets.None
    ''' <summary>Constant bit rate in kbit/s (CBR mode).</summary>
    Public Property EncodeMp3CBR As Integer = 0
    ''' <summary>Average bit rate in kbit/s (ABR mode).</summary>
    Public Property EncodeMp3ABR As Integer = 0
    Public Property EncodeMp3CustomString As String = Nothing
    ''' <summary>Mixes the channels down to mono.</summary>
    Public Property EncodeMp3Downmix As Boolean = False

    Public Property EncodeOggMode As enumOggEncodeModes = enumOggEncodeModes.QualityBased
    Public Property EncodeOggQuality As Single = 3.0!
    ''' <summary>Bit rate in kbit/s (BitrateBased mode).</summary>
    Public Property EncodeOggBitrate As Integer = -1
    ''' <summary>Sample rate in Hz; -1 keeps the recorded rate.</summary>
    Public Property EncodeOggResampleFreq As Integer = -1
    Public Property EncodeOggCustomString As String = ""
    Public Property EncodeOggDownmix As Boolean = False

    Public Property EncodeAacMode As enumAacEncodeModes = enumAacEncodeModes.QuailityBased
    Public Property EncodeAacQuality As Single = 0!
    Public Property EncodeAacCustomString As String = Nothing
    Public Property EncodeAacWrapInMP4 As Boolean = False

    Public Property EncodeWmaMode As enumWmaEncodeModes = enumWmaEncodeModes.VBR_Quality
    ''' <summary>Bit rate (CBR mode).</summary>
    Public Property EncodeWmaCBR As Integer = -1
    ''' <summary>Quality from 0 to 100 (VBR_Quality mode).</summary>
    Public Property EncodeWmaVBRQuality As Integer = 100

    ''' <summary>The level below which sound counts as silence.</summary>
    Public Property SilenceThreshold As Short = 0

#End Region

End Class

Public Enum enumEncodingFormats
    Noformat = 0
    Wav
    Mp3
    Ogg
    Aac
    Wma
End Enum

Public Enum enumMp3EncodeModes
    CBR = 0
    VBR
    ABR
    Preset
    Custom
End Enum

Public Enum enumMp3EncodePresets
    None = 0
    Medium
    Standard
    Extreme
    Insane
End Enum

Public Enum enumOggEncodeModes
    QualityBased = 0
    BitrateBased
    Custom
End Enum

''' <summary>AAC encoding modes (QuailityBased is spelt as the main window's designer uses it).</summary>
Public Enum enumAacEncodeModes
    QuailityBased = 0
    BitrateBased
    Custom
End Enum

Public Enum enumWmaEncodeModes
    CBR = 0
    VBR_Quality
End Enum

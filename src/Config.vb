Imports System.Collections.Specialized

''' <summary>
''' The program's settings. Stored values live in My.Settings and are saved as soon as they change.
''' </summary>
Public Class Config

    ''' <summary>
    ''' The installed fonts ("name#file"), read once when first needed.
    ''' </summary>
    Public Shared Property AllFonts As ArrayList = Nothing

    ''' <summary>
    ''' Label and pattern pairs in the SaveFileDialog format. A one-based FilterIndex picks among
    ''' them, from 1 for PNG to 5 for TIFF.
    ''' </summary>
    Public Shared ReadOnly Property filterSaveScreenshot As String
        Get
            Return "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|BMP (*.bmp)|*.bmp|GIF (*.gif)|*.gif|TIFF (*.tiff)|*.tiff"
        End Get
    End Property

    ''' <summary>
    ''' The region presets; {width} and {height} stand for the screen size.
    ''' </summary>
    Public Shared ReadOnly Property recordingVideoRegion As String()
        Get
            ' A new array on each call, so a caller that changes entries, for example replacing
            ' the placeholders, does not affect other callers. "Custom" is at index 0.
            Return New String() {"Custom", "320x240", "640x480", "800x600", "1024x768", "1280x720", "Full Screen ({width}x{height})"}
        End Get
    End Property

    ''' <summary>
    ''' The system's ANSI code page, the subtitle encoding used until one is chosen.
    ''' </summary>
    Public Shared ReadOnly Property default_subtitle_codepage As String
        Get
            ' The code page number as text, for example 1252 on Western European Windows.
            Return Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage.ToString
        End Get
    End Property

    ''' <summary>
    ''' Where recordings are written: the chosen folder, else a folder under My Documents.
    ''' </summary>
    Public Shared Property outputFolder As String
        Get
            ' An empty setting gives a folder named after App.Name under My Documents. The folder
            ' is only named here, not created. Setting "" brings the default back.
            If My.Settings.outputFolder = "" Then Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), App.Name)
            Return My.Settings.outputFolder
        End Get
        Set(ByVal value As String)
            My.Settings.outputFolder = value
            ' Each setter in this class saves right away, so a change survives even if the program
            ' ends abnormally.
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property convertOutputFolder As String
        Get
            ' While this setting is empty, its default follows outputFolder. Changing outputFolder
            ' also moves the default converted folder.
            If My.Settings.convertOutputFolder = "" Then Return IO.Path.Combine(outputFolder, "Converted")
            Return My.Settings.convertOutputFolder
        End Get
        Set(ByVal value As String)
            My.Settings.convertOutputFolder = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' The files on the main window's recordings list.
    ''' </summary>
    Public Shared Property recordingList As StringCollection
        Get
            ' The first read stores an empty collection, so callers never get Nothing. Items added
            ' through the returned collection reach disk only when some setter calls Save.
            If My.Settings.recordingList Is Nothing Then My.Settings.recordingList = New StringCollection
            Return My.Settings.recordingList
        End Get
        Set(ByVal value As StringCollection)
            ' Replacing the collection saves right away. Changing it in place does not.
            My.Settings.recordingList = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property audioSource As Integer
        Get
            ' Stored as the plain integer the setting holds. No range is checked here.
            Return My.Settings.audioSource
        End Get
        Set(ByVal value As Integer)
            My.Settings.audioSource = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property tipsFullscreenShow As Boolean
        Get
            ' This flag and the two that follow are read and written directly, with no default
            ' logic.
            Return My.Settings.tipsFullscreenShow
        End Get
        Set(ByVal value As Boolean)
            My.Settings.tipsFullscreenShow = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property tipsWebcamShow As Boolean
        Get
            Return My.Settings.tipsWebcamShow
        End Get
        Set(ByVal value As Boolean)
            My.Settings.tipsWebcamShow = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property tipsHotkeyShow As Boolean
        Get
            Return My.Settings.tipsHotkeyShow
        End Get
        Set(ByVal value As Boolean)
            My.Settings.tipsHotkeyShow = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property screenshotIncludeMouse As Boolean
        Get
            ' Screenshot options are saved one by one, like the other settings.
            Return My.Settings.screenshotIncludeMouse
        End Get
        Set(ByVal value As Boolean)
            My.Settings.screenshotIncludeMouse = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property screenshotHideMe As Boolean
        Get
            Return My.Settings.screenshotHideMe
        End Get
        Set(ByVal value As Boolean)
            My.Settings.screenshotHideMe = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property screenshotOutputFormat As String
        Get
            ' Stored as given. Nothing here checks it against the formats in filterSaveScreenshot.
            Return My.Settings.screenshotOutputFormat
        End Get
        Set(ByVal value As String)
            My.Settings.screenshotOutputFormat = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property hotkeyEnabled As Boolean
        Get
            ' Only the on and off state. The key strings below are kept separately.
            Return My.Settings.hotkeyEnabled
        End Get
        Set(ByVal value As Boolean)
            My.Settings.hotkeyEnabled = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property hotkeyRecordingPause As String
        Get
            ' Hotkeys are kept as strings exactly as set. Nothing here parses or checks them.
            Return My.Settings.hotkeyRecordingPause
        End Get
        Set(ByVal value As String)
            My.Settings.hotkeyRecordingPause = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property hotkeyRecordingStop As String
        Get
            Return My.Settings.hotkeyRecordingStop
        End Get
        Set(ByVal value As String)
            My.Settings.hotkeyRecordingStop = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property hotkeyEditToggle As String
        Get
            Return My.Settings.hotkeyEditToggle
        End Get
        Set(ByVal value As String)
            My.Settings.hotkeyEditToggle = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamDefaultDeviceName As String
        Get
            ' The device is kept by name, not by index, so it is stored as text.
            Return My.Settings.webCamDefaultDeviceName
        End Get
        Set(ByVal value As String)
            My.Settings.webCamDefaultDeviceName = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontBackColor As UInteger
        Get
            ' Kept as the UInteger the setting stores. Nothing here turns it into a Color.
            Return My.Settings.webCamEditFontBackColor
        End Get
        Set(ByVal value As UInteger)
            My.Settings.webCamEditFontBackColor = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontBackColorEnable As Boolean
        Get
            ' Controls whether webCamEditFontBackColor is used at all, so the colour is kept even
            ' while this is off.
            Return My.Settings.webCamEditFontBackColorEnable
        End Get
        Set(ByVal value As Boolean)
            My.Settings.webCamEditFontBackColorEnable = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontBold As Boolean
        Get
            Return My.Settings.webCamEditFontBold
        End Get
        Set(ByVal value As Boolean)
            My.Settings.webCamEditFontBold = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontItalic As Boolean
        Get
            Return My.Settings.webCamEditFontItalic
        End Get
        Set(ByVal value As Boolean)
            My.Settings.webCamEditFontItalic = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontUnderline As Boolean
        Get
            Return My.Settings.webCamEditFontUnderline
        End Get
        Set(ByVal value As Boolean)
            My.Settings.webCamEditFontUnderline = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontForeColor As UInteger
        Get
            Return My.Settings.webCamEditFontForeColor
        End Get
        Set(ByVal value As UInteger)
            My.Settings.webCamEditFontForeColor = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditFontSize As String
        Get
            ' The size is kept as a string, unlike the numeric sizes elsewhere.
            Return My.Settings.webCamEditFontSize
        End Get
        Set(ByVal value As String)
            My.Settings.webCamEditFontSize = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditLastText As String
        Get
            Return My.Settings.webCamEditLastText
        End Get
        Set(ByVal value As String)
            My.Settings.webCamEditLastText = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEditPositionImage As Var.Position
        Get
            ' Stored as the Var.Position value itself.
            Return My.Settings.webCamEditPositionImage
        End Get
        Set(ByVal value As Var.Position)
            My.Settings.webCamEditPositionImage = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property webCamEidtPositionText As Var.Position
        Get
            ' The property has the same spelling as the setting it reads and writes. Renaming one
            ' needs the other renamed too.
            Return My.Settings.webCamEidtPositionText
        End Get
        Set(ByVal value As Var.Position)
            My.Settings.webCamEidtPositionText = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property PlayerShowShortcutKey As Boolean
        Get
            Return My.Settings.PlayerShowShortcutKey
        End Get
        Set(ByVal value As Boolean)
            My.Settings.PlayerShowShortcutKey = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property PlayerVolume As Integer
        Get
            ' No range check. The value is stored as given.
            Return My.Settings.PlayerVolume
        End Get
        Set(ByVal value As Integer)
            My.Settings.PlayerVolume = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property SubtitleEncoding As String
        Get
            ' default_subtitle_codepage gives the system code page for when no encoding has been
            ' chosen.
            Return My.Settings.SubtitleEncoding
        End Get
        Set(ByVal value As String)
            My.Settings.SubtitleEncoding = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property SubtitleFontFile As String
        Get
            ' The font's file and its name are stored as two separate settings, each saved on its
            ' own.
            Return My.Settings.SubtitleFontFile
        End Get
        Set(ByVal value As String)
            My.Settings.SubtitleFontFile = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property SubtitleFontName As String
        Get
            Return My.Settings.SubtitleFontName
        End Get
        Set(ByVal value As String)
            My.Settings.SubtitleFontName = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property ConvertFinishedPrompt As Boolean
        Get
            ' A single flag, saved as soon as it is set.
            Return My.Settings.ConvertFinishedPrompt
        End Get
        Set(ByVal value As Boolean)
            My.Settings.ConvertFinishedPrompt = value
            My.Settings.Save()
        End Set
    End Property

End Class

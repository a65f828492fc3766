Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The user's settings, kept by the settings provider between runs. Config reads and writes them.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property outputFolder() As String
            Get
                Return CType(Me("outputFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("outputFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        Public Property recordingList() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("recordingList"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("recordingList") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property audioSource() As Integer
            Get
                Return CType(Me("audioSource"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("audioSource") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property tipsFullscreenShow() As Boolean
            Get
                Return CType(Me("tipsFullscreenShow"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("tipsFullscreenShow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property tipsWebcamShow() As Boolean
            Get
                Return CType(Me("tipsWebcamShow"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("tipsWebcamShow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property tipsHotkeyShow() As Boolean
            Get
                Return CType(Me("tipsHotkeyShow"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("tipsHotkeyShow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property screenshotIncludeMouse() As Boolean
            Get
                Return CType(Me("screenshotIncludeMouse"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("screenshotIncludeMouse") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property screenshotHideMe() As Boolean
            Get
                Return CType(Me("screenshotHideMe"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("screenshotHideMe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("png")> _
        Public Property screenshotOutputFormat() As String
            Get
                Return CType(Me("screenshotOutputFormat"), String)
            End Get
            Set(ByVal value As String)
                Me("screenshotOutputFormat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property hotkeyEnabled() As Boolean
            Get
                Return CType(Me("hotkeyEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("hotkeyEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("F10")> _
        Public Property hotkeyRecordingPause() As String
            Get
                Return CType(Me("hotkeyRecordingPause"), String)
            End Get
            Set(ByVal value As String)
                Me("hotkeyRecordingPause") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("F7")> _
        Public Property hotkeyRecordingStop() As String
            Get
                Return CType(Me("hotkeyRecordingStop"), String)
            End Get
            Set(ByVal value As String)
                Me("hotkeyRecordingStop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("F11")> _
        Public Property hotkeyEditToggle() As String
            Get
                Return CType(Me("hotkeyEditToggle"), String)
            End Get
            Set(ByVal value As String)
                Me("hotkeyEditToggle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property webCamDefaultDeviceName() As String
            Get
                Return CType(Me("webCamDefaultDeviceName"), String)
            End Get
            Set(ByVal value As String)
                Me("webCamDefaultDeviceName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("4294967295")> _
        Public Property webCamEditFontBackColor() As UInteger
            Get
                Return CType(Me("webCamEditFontBackColor"), UInteger)
            End Get
            Set(ByVal value As UInteger)
                Me("webCamEditFontBackColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property webCamEditFontBackColorEnable() As Boolean
            Get
                Return CType(Me("webCamEditFontBackColorEnable"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("webCamEditFontBackColorEnable") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property webCamEditFontBold() As Boolean
            Get
                Return CType(Me("webCamEditFontBold"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("webCamEditFontBold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property webCamEditFontItalic() As Boolean
            Get
                Return CType(Me("webCamEditFontItalic"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("webCamEditFontItalic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property webCamEditFontUnderline() As Boolean
            Get
                Return CType(Me("webCamEditFontUnderline"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("webCamEditFontUnderline") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("4294901760")> _
        Public Property webCamEditFontForeColor() As UInteger
            Get
                Return CType(Me("webCamEditFontForeColor"), UInteger)
            End Get
            Set(ByVal value As UInteger)
                Me("webCamEditFontForeColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("12")> _
        Public Property webCamEditFontSize() As String
            Get
                Return CType(Me("webCamEditFontSize"), String)
            End Get
            Set(ByVal value As String)
                Me("webCamEditFontSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("%shortTime%")> _
        Public Property webCamEditLastText() As String
            Get
                Return CType(Me("webCamEditLastText"), String)
            End Get
            Set(ByVal value As String)
                Me("webCamEditLastText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("TopLeft")> _
        Public Property webCamEditPositionImage() As Global.ScreenRecordingSuite.Var.Position
            Get
                Return CType(Me("webCamEditPositionImage"), Global.ScreenRecordingSuite.Var.Position)
            End Get
            Set(ByVal value As Global.ScreenRecordingSuite.Var.Position)
                Me("webCamEditPositionImage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("BottomRight")> _
        Public Property webCamEidtPositionText() As Global.ScreenRecordingSuite.Var.Position
            Get
                Return CType(Me("webCamEidtPositionText"), Global.ScreenRecordingSuite.Var.Position)
            End Get
            Set(ByVal value As Global.ScreenRecordingSuite.Var.Position)
                Me("webCamEidtPositionText") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property PlayerShowShortcutKey() As Boolean
            Get
                Return CType(Me("PlayerShowShortcutKey"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("PlayerShowShortcutKey") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("8")> _
        Public Property PlayerVolume() As Integer
            Get
                Return CType(Me("PlayerVolume"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PlayerVolume") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SubtitleEncoding() As String
            Get
                Return CType(Me("SubtitleEncoding"), String)
            End Get
            Set(ByVal value As String)
                Me("SubtitleEncoding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SubtitleFontFile() As String
            Get
                Return CType(Me("SubtitleFontFile"), String)
            End Get
            Set(ByVal value As String)
                Me("SubtitleFontFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SubtitleFontName() As String
            Get
                Return CType(Me("SubtitleFontName"), String)
            End Get
            Set(ByVal value As String)
                Me("SubtitleFontName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property convertOutputFolder() As String
            Get
                Return CType(Me("convertOutputFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("convertOutputFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ConvertFinishedPrompt() As Boolean
            Get
                Return CType(Me("ConvertFinishedPrompt"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ConvertFinishedPrompt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property urlUpdate() As String
            Get
                Return CType(Me("urlUpdate"), String)
            End Get
            Set(ByVal value As String)
                Me("urlUpdate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()> _
        <Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property regEmail() As String
            Get
                Return CType(Me("regEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("regEmail") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.ScreenRecordingSuite.My.MySettings
            Get
                Return Global.ScreenRecordingSuite.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

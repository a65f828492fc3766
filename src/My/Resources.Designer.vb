Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''   The program's images and icon, read from Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ScreenRecordingSuite.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Audio_Delay() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Audio_Delay", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Brightness() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Brightness", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Contrast() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Contrast", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Exclamation() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Exclamation", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Information() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Information", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Saturation() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Saturation", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backColor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("backColor", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property browser() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("browser", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property calendar1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calendar1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property check_for_updates() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("check_for_updates", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clipboard() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clipboard", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property convert() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("convert", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property converterToolbg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("converterToolbg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property edit_menu_crop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit_menu_crop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property edit_menu_effects() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit_menu_effects", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property edit_menu_subtitle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit_menu_subtitle", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property edit_menu_trim() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit_menu_trim", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exitApplication() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exitApplication", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property feedback() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("feedback", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontBold() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontBold", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontColor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontColor", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontItalic() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontItalic", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontUnderline() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontUnderline", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property forum() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("forum", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullscreen_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullscreen_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullscreen_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullscreen_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fullscreen_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fullscreen_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property loadingConvertFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loadingConvertFile", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property menuAbout() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("menuAbout", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property menuHelp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("menuHelp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property microphone() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("microphone", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property noPic() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("noPic", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property options() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("options", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pauseRecording() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pauseRecording", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pauseplay1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pauseplay1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pauseplay2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pauseplay2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pauseplay3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pauseplay3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property player_control_bg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("player_control_bg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property player_control_line() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("player_control_line", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recordingAreaType_AroundMouse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recordingAreaType_AroundMouse", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recordingAreaType_Fullscreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recordingAreaType_Fullscreen", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recordingAreaType_OnlyAudio() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recordingAreaType_OnlyAudio", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recordingAreaType_Region() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recordingAreaType_Region", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recordingAreaType_Webcam() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recordingAreaType_Webcam", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property redo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("redo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property register16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("register16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property remove() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("remove", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rename() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rename", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property resize() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("resize", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property screenLogoSmall() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("screenLogoSmall", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property screenshot1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("screenshot1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settings", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property shareTo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shareTo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startRecording() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startRecording", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopRecording2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stopRecording2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopplay1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stopplay1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopplay2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stopplay2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stopplay3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stopplay3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toobarBg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("toobarBg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_enter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_enter", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_no() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_no", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_no_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_no_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_no_enter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_no_enter", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property volume_normal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("volume_normal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("logo", resourceCulture), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace

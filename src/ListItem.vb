Imports System.Globalization
Imports System.IO
Imports System.Text
Imports MediaInfoWrapper
Imports ScreenRecordingSuite.Zenvitor

''' <summary>
''' One file on the converter's list: what MediaInfo tells of it, its thumbnail (noPic when it
''' has no picture) and the edits made in Video Edit, which its conversion applies.
''' </summary>
Public Class ListItem

    Public ReadOnly Property FileName As String
    Public ReadOnly Property MediaInfo As MediaInfo
    Public ReadOnly Property MediaFileType As Mplayer.MediaFileType
    ''' <summary>The length in whole seconds.</summary>
    Public ReadOnly Property Duration As Integer
    Public ReadOnly Property VideoWidth As Integer
    Public ReadOnly Property VideoHeight As Integer
    Public ReadOnly Property Thumbnail As Image
    Public Property Trim As TrimInfo
    Public Property Crop As CropInfo
    Public Property Effect As EffectInfo
    Public Property Subtitle As SubtitleInfo
    Public Property Audio As AudioInfo
    Public Property LastMenuNav As LastMenu = LastMenu.Trim
    Public Property Status As ConvertStatus = ConvertStatus.Waitting

    ''' <summary>
    ''' Reads the file; its edits start switched off, the trim and the crop covering all of it.
    ''' </summary>
    Public Sub New(ByVal file As String)
        FileName = file
        MediaInfo = New MediaInfo(file)
        MediaFileType = CheckMediaFileType(MediaInfo)
        If MediaInfo.GeneralCount > 0 Then Duration = CInt(Math.Floor(Val(MediaInfo.General(0).PlayTime) / 1000))
        If MediaInfo.VideoCount > 0 Then
            VideoWidth = CInt(Val(MediaInfo.Video(0).Width))
            VideoHeight = CInt(Val(MediaInfo.Video(0).Height))
        End If
        Trim = New TrimInfo With {.EndTime = Duration}
        Crop = New CropInfo With {.Width = VideoWidth, .Height = VideoHeight}
        Effect = New EffectInfo
        ' Size and Pos as Video Edit's fields start.
        Subtitle = New SubtitleInfo With {.Encoding = Config.SubtitleEncoding, .FontName = Config.SubtitleFontName, .FontPath = Config.SubtitleFontFile, .Size = 3, .Pos = 95}
        Audio = New AudioInfo With {.Enable = MediaInfo.AudioCount > 0}
        Thumbnail = MakeThumbnail()
    End Sub

    ''' <summary>The path of an outside program that lies beside the program (Var's names).</summary>
    Public Shared Function ProgramPath(ByVal name As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(ListItem).Assembly.Location), name)
    End Function

    ''' <summary>A small picture of the video one second in (or halfway, when shorter).</summary>
    Private Function MakeThumbnail() As Image
        If MediaInfo.VideoCount = 0 Then Return My.Resources.noPic
        Dim png As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".png")
        Try
            Dim args As String = String.Format(CultureInfo.InvariantCulture, "-v error -ss {0} -i ""{1}"" -frames:v 1 -vf scale=64:-2 -y ""{2}""", Math.Min(1, Duration / 2), FileName, png)
            Using p As Process = Process.Start(New ProcessStartInfo(ProgramPath(Var.FFMpegName), args) With {.UseShellExecute = False, .CreateNoWindow = True})
                p.WaitForExit(10000)
            End Using
            If IO.File.Exists(png) Then
                Using image As Image = Image.FromFile(png)
                    Return New Bitmap(image)
                End Using
            End If
        Catch ex As Exception
            log(ex.ToString)
        Finally
            Try
                IO.File.Delete(png)
            Catch ex As Exception
            End Try
        End Try
        Return My.Resources.noPic
    End Function

    ''' <summary>
    ''' Subtitles left on without a source (no file, or a built-in track the file lacks) are
    ''' switched off.
    ''' </summary>
    Public Sub CheckSubtitleAfterVideoEdit()
        With Subtitle
            If Not .Enabled Then Exit Sub
            If .UseSubtitleID Then
                If .SubtitleID < 0 OrElse .SubtitleID >= MediaInfo.TextCount Then .Enabled = False
            ElseIf .SubtitleFile = "" OrElse Not IO.File.Exists(.SubtitleFile) Then
                .Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' The encoder's arguments that convert the file into outputFile with the profile's codecs,
    ''' applying the edits that are switched on: the trim (-ss, -endpos: the kept length), the crop
    ''' and the effects (-vf crop, eq2), the audio delay (-delay), the sound left out (-nosound) and
    ''' the subtitles drawn into the picture (-sub or -sid, with -ass).
    ''' </summary>
    Public Function CreatMencoderArguments(ByVal setting As AppConst.OutputSetting, ByVal outputFile As String) As String
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Dim args As New StringBuilder
        args.AppendFormat("""{0}"" -o ""{1}"" {2}", FileName, outputFile, setting.Arguments)

        If Trim.Enabled AndAlso Trim.EndTime > Trim.StartTime Then
            ' -ss would start at the key frame before the start; an edit list that skips up to the
            ' start, with -hr-edl-seek, starts at the start's own picture.
            Dim edl As String = Path.Combine(Path.GetTempPath(), "ScreenRecordingSuite-trim.edl")
            File.WriteAllText(edl, String.Format("0 {0} 0", Trim.StartTime))
            args.AppendFormat(" -edl ""{0}"" -hr-edl-seek -endpos {1}", edl, Trim.EndTime - Trim.StartTime)
        End If

        Dim filters As New List(Of String)
        If Crop.Enabled AndAlso Crop.Width > 1 AndAlso Crop.Height > 1 Then
            ' The encoders take even sizes only, so an odd width or height loses its last line.
            filters.Add(String.Format("crop={0}:{1}:{2}:{3}", Crop.Width - Crop.Width Mod 2, Crop.Height - Crop.Height Mod 2, Crop.Left, Crop.Top))
        End If
        If Effect.Enabled Then
            ' As the preview: contrast and saturation around 1, brightness around 0.
            filters.Add(String.Format(inv, "eq2=1:{0}:{1}:{2}", 1 + Effect.Contrast / 100, Effect.Brightness / 100, 1 + Effect.Saturation / 100))
            If Effect.AudioDelay <> 0 Then args.AppendFormat(inv, " -delay {0}", Effect.AudioDelay)
        End If
        If filters.Count > 0 Then args.Append(" -vf " & String.Join(",", filters))

        If Not Audio.Enable Then args.Append(" -nosound")

        If Subtitle.Enabled Then
            With Subtitle
                If .UseSubtitleID Then
                    args.AppendFormat(" -sid {0}", .SubtitleID)
                Else
                    args.AppendFormat(" -sub ""{0}""", .SubtitleFile)
                End If
                args.Append(" -ass")
                ' The code page number as the encoder names it (65001 is UTF-8).
                If .Encoding <> "" Then args.Append(" -subcp " & If(.Encoding = "65001", "UTF-8", "cp" & .Encoding))
                If .Delay <> 0 Then args.AppendFormat(inv, " -subdelay {0}", .Delay)
                If .Size > 0 Then args.AppendFormat(inv, " -ass-font-scale {0}", Math.Round(.Size / 3, 2))
            End With
        End If
        Return args.ToString()
    End Function

    ''' <summary>A copy of an info (its properties), which Video Edit changes.</summary>
    Public Shared Function Copy(Of T As New)(ByVal info As T) As T
        Dim result As New T
        For Each p As Reflection.PropertyInfo In GetType(T).GetProperties()
            If p.CanRead AndAlso p.CanWrite Then p.SetValue(result, p.GetValue(info, Nothing), Nothing)
        Next
        Return result
    End Function

End Class

Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Helpers that the forms call unqualified: logging, time and size formats, resources, colours,
''' file dialogs and message boxes.
''' </summary>
Public Module Tools

#Region "Log"
    Private ReadOnly _logLock As New Object

    ''' <summary>
    ''' The log file lies in the user's application-data folder, beside the settings.
    ''' </summary>
    Public ReadOnly Property LogFile As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), App.Name, "log.txt")
        End Get
    End Property

    Public Sub log(ByVal message As String)
        Try
            SyncLock _logLock
                Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
                File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
            Debug.WriteLine(message)
        End Try
    End Sub
#End Region

#Region "Format"
    ''' <summary>
    ''' 125.6 seconds gives "00:02:05"; the fraction is dropped.
    ''' </summary>
    Public Function FormatTimeFromSecondsToHHMMSS(ByVal seconds As Double) As String
        If seconds < 0 Then seconds = 0
        Dim total As Long = CLng(Math.Floor(seconds))
        Return String.Format("{0:00}:{1:00}:{2:00}", total \ 3600, (total Mod 3600) \ 60, total Mod 60)
    End Function

    ''' <summary>
    ''' Reads the first "width x height" in a preset text such as "640x480" or
    ''' "Full Screen (1024 * 768)"; a text without one gives Size.Empty.
    ''' </summary>
    Public Function getRegionSize(ByVal text As String) As Size
        Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(If(text, ""), "(\d+)\s*[xX*×]\s*(\d+)")
        If Not m.Success Then Return Size.Empty
        Return New Size(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
    End Function
#End Region

#Region "Resources"
    ''' <summary>
    ''' A file embedded in the program under its own name, or Nothing.
    ''' </summary>
    Public Function GetResource(ByVal name As String) As Stream
        Return Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(name)
    End Function

    ''' <summary>
    ''' The installed fonts as "family name#font file" entries, from the system's font folders.
    ''' </summary>
    Public Function GetFonts() As ArrayList
        Dim list As New ArrayList
        Dim folders As New List(Of String) From {Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts"}
        For Each folder As String In folders
            If folder = "" OrElse Not Directory.Exists(folder) Then Continue For
            For Each file As String In Directory.GetFiles(folder, "*.*", SearchOption.AllDirectories)
                Dim ext As String = Path.GetExtension(file).ToLower
                If ext <> ".ttf" AndAlso ext <> ".otf" AndAlso ext <> ".ttc" Then Continue For
                Try
                    Using pfc As New PrivateFontCollection
                        pfc.AddFontFile(file)
                        If pfc.Families.Length > 0 Then
                            Dim entry As String = pfc.Families(0).Name & "#" & file
                            If Not list.Contains(entry) Then list.Add(entry)
                        End If
                    End Using
                Catch ex As Exception
                    log(ex.ToString)
                End Try
            Next
        Next
        Return list
    End Function
#End Region

#Region "Color and image"
    Public Function UInteger2Color(ByVal value As UInteger) As Color
        Return Color.FromArgb(CInt(value >> 24), CInt((value >> 16) And &HFFUI), CInt((value >> 8) And &HFFUI), CInt(value And &HFFUI))
    End Function

    Public Function Color2UInteger(ByVal color As Color) As UInteger
        Return (CUInt(color.A) << 24) Or (CUInt(color.R) << 16) Or (CUInt(color.G) << 8) Or CUInt(color.B)
    End Function

    ''' <summary>
    ''' Where a box of the size goes in area at position (a corner, a side's middle or the centre),
    ''' margin pixels inside the area's edges.
    ''' </summary>
    Public Function PositionRectangle(ByVal area As Rectangle, ByVal size As Size, ByVal position As Var.Position, ByVal margin As Integer) As Rectangle
        ' Var.Position runs row by row: column Position Mod 3, row Position \ 3.
        Dim x() As Integer = {area.Left + margin, area.Left + (area.Width - size.Width) \ 2, area.Right - margin - size.Width}
        Dim y() As Integer = {area.Top + margin, area.Top + (area.Height - size.Height) \ 2, area.Bottom - margin - size.Height}
        Return New Rectangle(New Point(x(position Mod 3), y(position \ 3)), size)
    End Function

    ''' <summary>
    ''' Lets the user pick a colour, starting from the given one; Cancel keeps it.
    ''' </summary>
    Public Function GetColor(ByVal color As Color) As Color
        Using dlg As New ColorDialog
            dlg.Color = color
            dlg.FullOpen = True
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.Color
        End Using
        Return color
    End Function

    ''' <summary>
    ''' The image enlarged by whole times, each pixel a sharp square (for the magnifier).
    ''' </summary>
    Public Function MagnifyImage(ByVal image As Image, ByVal times As Integer) As Bitmap
        Dim bmp As New Bitmap(image.Width * times, image.Height * times)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.InterpolationMode = InterpolationMode.NearestNeighbor
            g.PixelOffsetMode = PixelOffsetMode.Half
            g.DrawImage(image, New Rectangle(0, 0, bmp.Width, bmp.Height))
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' True when both images hold the same pixels, compared as PNG bytes.
    ''' </summary>
    Public Function ImageCompareString(ByVal image1 As Image, ByVal image2 As Image) As Boolean
        If image1 Is Nothing OrElse image2 Is Nothing Then Return image1 Is image2
        Using m1 As New MemoryStream, m2 As New MemoryStream
            image1.Save(m1, Imaging.ImageFormat.Png)
            image2.Save(m2, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(m1.ToArray) = Convert.ToBase64String(m2.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' Puts the picture on the clipboard. Mono's X11 clipboard does not hand pictures to other
    ''' programs, so off Windows the picture is also given to xclip as image/png.
    ''' </summary>
    Public Sub SetClipboardImage(ByVal image As Image)
        Try
            My.Computer.Clipboard.SetImage(image)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then Exit Sub
            ' Sends Mono's own claim to the X server first, so it does not take the clipboard back.
            Application.DoEvents()
            Dim psi As New ProcessStartInfo("xclip", "-selection clipboard -t image/png -i") With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using p As Process = Process.Start(psi)
                image.Save(p.StandardInput.BaseStream, Imaging.ImageFormat.Png)
                p.StandardInput.Close()
                p.WaitForExit(5000)
            End Using
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Files"
    ''' <summary>
    ''' Asks where to save; the extension picks the filter entry. "" when cancelled.
    ''' </summary>
    Public Function getSaveFileName(ByVal filter As String, ByVal fileName As String, ByVal defaultExt As String) As String
        Using dlg As New SaveFileDialog
            dlg.Filter = filter
            dlg.FileName = fileName
            dlg.DefaultExt = defaultExt
            dlg.AddExtension = True
            Dim parts() As String = filter.Split("|"c)
            For i As Integer = 1 To parts.Length - 1 Step 2
                If parts(i).ToLower.Contains("*." & defaultExt.ToLower) Then dlg.FilterIndex = (i + 1) \ 2
            Next
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Opens a file or folder with the program the desktop has for it.
    ''' </summary>
    Public Sub Open(ByVal target As String)
        Try
            Process.Start(target)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Public Sub OpenFolderAndSelectedFile(ByVal file As String)
        Try
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Process.Start("explorer.exe", "/select,""" & file & """")
            Else
                Open(Path.GetDirectoryName(file))
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' What a file holds by its streams: no video and no sound (or no file) is Invalid.
    ''' </summary>
    Public Function CheckMediaFileType(ByVal MI As MediaInfoWrapper.MediaInfo) As Zenvitor.Mplayer.MediaFileType
        If MI Is Nothing OrElse MI.GeneralCount = 0 Then Return Zenvitor.Mplayer.MediaFileType.Invalid
        If MI.VideoCount > 0 AndAlso MI.AudioCount > 0 Then Return Zenvitor.Mplayer.MediaFileType.BothVideoAndAudio
        If MI.VideoCount > 0 Then Return Zenvitor.Mplayer.MediaFileType.VideoOnly
        If MI.AudioCount > 0 Then Return Zenvitor.Mplayer.MediaFileType.AudioOnly
        Return Zenvitor.Mplayer.MediaFileType.Invalid
    End Function
#End Region

    Public Class Regex
        ''' <summary>
        ''' The first match of the pattern, or "".
        ''' </summary>
        Public Shared Function regGet(ByVal input As String, ByVal pattern As String) As String
            Return System.Text.RegularExpressions.Regex.Match(If(input, ""), pattern).Value
        End Function
    End Class

    ''' <summary>
    ''' The system's sounds. Mono's player spins forever where there is no sound card, so they play
    ''' on Windows only.
    ''' </summary>
    Public Class PlaySound
        Public Shared Sub Question()
            Try
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then Media.SystemSounds.Question.Play()
            Catch ex As Exception
                log(ex.ToString)
            End Try
        End Sub

        Public Shared Sub convertComplete()
            Try
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then Media.SystemSounds.Asterisk.Play()
            Catch ex As Exception
                log(ex.ToString)
            End Try
        End Sub
    End Class

    Public Class messageBox
        ''' <summary>
        ''' Shows an error; with exitApplication the program ends after it.
        ''' </summary>
        Public Shared Sub showErrorMessagebox(ByVal message As String, ByVal owner As IWin32Window, ByVal exitApplication As Boolean)
            log(message)
            System.Windows.Forms.MessageBox.Show(owner, message, App.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If exitApplication Then Application.Exit()
        End Sub

        Public Shared Sub showInformationMessagebox(ByVal message As String, ByVal owner As IWin32Window)
            System.Windows.Forms.MessageBox.Show(owner, message, App.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub
    End Class

End Module

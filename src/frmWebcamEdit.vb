' A popup where the user chooses an overlay image, an effect, and a text with font, colors and
' positions for a webcam picture; DrawOn then applies those choices to a frame. The constructor
' calls Init, which builds the thumbnails, wires the handlers and then loads the saved settings
' through InitConfig. SaveConfig writes them back whenever the form is hidden. Private fields
' mirror the controls and are updated by the event handlers, while the read-only properties and
' DrawOn read those fields; the two position properties go straight to the position controls.
Imports System.Drawing.Drawing2D
Public Class frmWebcamEdit
    ''' <summary>
    ''' The two toolbar icons are drawn on in OnPaint: the strip from y 12 to 24 is filled with the
    ''' current text colors so the buttons show the selection.
    ''' </summary>
    Dim imageFontForeColor As Image = My.Resources.fontColor
    Dim imageFontBackColor As Image = My.Resources.backColor
    ''' <summary>
    ''' Each name becomes one effect thumbnail in Init, and the chosen name ends up in
    ''' _webcamFilter, where "None" makes DrawOn skip processing.
    ''' </summary>
    Dim allEffects As String() = New String() {"None", "Invert", "MirrorY", "MirrorX", "MirrorXY", "Grayscale", "Rotate", "Color filtering", "Hue", "Floyd-steinberg dithering", "Brightness", "Contrast", "Saturation", "Jitter", "Pixellate", "Sharpen", "Sobel edge detector", "Correlation", "Texturer", "Sepia"}
    ''' <summary>
    ''' Overlay image drawn by DrawOn; Nothing means no image. It is set by a thumbnail click or the
    ''' file dialog and cleared by btnClearImage.
    ''' </summary>
    Dim _webcamImage As Bitmap = Nothing
    Dim _webcamFilter As String = "None"
    Dim _webcamText As String = ""
    Dim _webcamFont As Font = Font
    ''' <summary>
    ''' Nothing for a Color gives Color.Empty, which DrawOn takes as "no background box" behind the
    ''' text.
    ''' </summary>
    Dim _webcamTextBackcolor As Color = Nothing
    Dim _webcamTextForecolor As Color = Color.Red
    Public ReadOnly Property webcamImage As Bitmap
        Get
            Return _webcamImage
        End Get
    End Property
    Public ReadOnly Property webcamFilter As String
        Get
            Return _webcamFilter
        End Get
    End Property
    Public ReadOnly Property webcamText As String
        Get
            Return _webcamText
        End Get
    End Property
    Public ReadOnly Property webcamFont As Font
        Get
            Return _webcamFont
        End Get
    End Property
    Public ReadOnly Property webcamTextBackcolor As Color
        Get
            Return _webcamTextBackcolor
        End Get
    End Property
    Public ReadOnly Property webcamTextForecolor As Color
        Get
            Return _webcamTextForecolor
        End Get
    End Property
    ''' <summary>
    ''' No field backs this: reads and writes go to the PositionText control, so the value saved to
    ''' Config is the one DrawOn uses.
    ''' </summary>
    Public Property webcamPositionText As Var.Position
        Get
            Return PositionText.Position
        End Get
        Set(ByVal value As Var.Position)
            PositionText.Position = value
        End Set
    End Property
    Public Property webcamPositionImage As Var.Position
        Get
            Return PositionImage.Position
        End Get
        Set(ByVal value As Var.Position)
            PositionImage.Position = value
        End Set
    End Property
    ''' <summary>
    ''' Runs from the constructor and again on Lang.LanguageChanged, so the captions follow the
    ''' current language.
    ''' </summary>
    Private Sub ChangeLanguageText()
        Text = App.Name
        p.Text = Text
        Icon = My.Resources.logo
        btnClearText.Text = Lang.btnClear
        btnClearImage.Text = Lang.btnClear
        lblPosition1.Text = Lang.vePosition
        lblPosition2.Text = Lang.vePosition
        lblFontSize.Text = Lang.commSize
        tabText.Text = Lang.editorText
        tabImage.Text = Lang.editorImage
        tabEffect.Text = Lang.veEffect
    End Sub
    Public Sub New()
        InitializeComponent()
        ' With the check off, this form's controls can be touched from other threads without
        ' WinForms raising its cross-thread exception.
        CheckForIllegalCrossThreadCalls = False
        Init()
        p.BorderStyle = System.Windows.Forms.BorderStyle.None
        pContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pContent.Left = 0
        pContent.Width = pContent.Width + 2
        ChangeLanguageText()
    End Sub

    ''' <summary>
    ''' Draws a small black triangle at the top center, 20 px wide and 10 px high, and then
    ''' refreshes the two color icons; the color handlers call Invalidate so this runs after each
    ''' change.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            Dim myPath As GraphicsPath = New GraphicsPath()
            ' Width / 2 is a Double that is converted to Integer with banker's rounding, so a
            ' width of 301 gives 150.5, which becomes 150.
            myPath.AddLines(New Point() {New Point(Me.Width / 2, 0), New Point(Me.Width / 2 - 10, 10), New Point(Me.Width / 2 + 10, 10)})
            Using backGroundBrush As SolidBrush = New SolidBrush(Color.Black)
                e.Graphics.DrawPath(Pens.Black, myPath)
                e.Graphics.FillPath(backGroundBrush, myPath)
            End Using

            ' The drawing goes onto the resource images themselves, so each repaint overwrites the
            ' same strip.
            g = Graphics.FromImage(imageFontForeColor)
            Using Brush As SolidBrush = New SolidBrush(rtbText.ForeColor)
                g.FillRectangle(Brush, New Rectangle(0, 12, imageFontForeColor.Width, 12))
                toolFontColor.Image = imageFontForeColor
            End Using
            ' A Graphics from FromImage belongs to this code and is disposed here, unlike
            ' e.Graphics.
            g.Dispose()
            g = Graphics.FromImage(imageFontBackColor)
            Using Brush As SolidBrush = New SolidBrush(rtbText.BackColor)
                g.FillRectangle(Brush, New Rectangle(0, 12, imageFontBackColor.Width, 12))
                toolFontBackcolor.Image = imageFontBackColor
            End Using
            g.Dispose()
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

    Private Sub Init()
        Try
            Dim i As Integer
            ' Indices 2 through 24 are tried, and a thumbnail that comes back without an Image is
            ' disposed instead of shown.
            For i = 2 To 24
                Dim thumb As New webcamPicturebox
                thumb.ImageIndex = i
                AddHandler thumb.Click, AddressOf webcamAddImage
                If thumb.Image IsNot Nothing Then
                    flpImages.Controls.Add(thumb)
                Else
                    thumb.Dispose()
                End If
            Next
            ' Effect thumbnails get the same treatment: any with no preview image is dropped.
            For Each effect As String In allEffects
                Dim thumb As New webcamPicturebox
                thumb.ImageFilter = effect
                AddHandler thumb.Click, AddressOf webcamAddFilter
                thumb.DrawDoubleBorder = True
                If thumb.Image IsNot Nothing Then
                    flpImageEffect.Controls.Add(thumb)
                Else
                    thumb.Dispose()
                End If
            Next

            ' Each style button toggles its own check and then rebuilds the font from all three
            ' checks.
            AddHandler toolBold.Click, Sub(s, e)
                                           toolBold.Checked = Not toolBold.Checked
                                           changeFontStyle()
                                       End Sub
            AddHandler toolItalic.Click, Sub(s, e)
                                             toolItalic.Checked = Not toolItalic.Checked
                                             changeFontStyle()
                                         End Sub
            AddHandler toolUnderline.Click, Sub(s, e)
                                                toolUnderline.Checked = Not toolUnderline.Checked
                                                changeFontStyle()
                                            End Sub
            AddHandler toolFontColor.Click, Sub(s, e)
                                                ' The current color is passed to Tools.GetColor, and
                                                ' the result is stored in both the box and the field
                                                ' used by DrawOn.
                                                rtbText.ForeColor = Tools.GetColor(rtbText.ForeColor)
                                                _webcamTextForecolor = rtbText.ForeColor
                                                Invalidate()
                                            End Sub
            AddHandler toolFontBackcolor.Click, Sub(s, e)
                                                    ' The button works as a toggle: checking it asks for
                                                    ' a color, and unchecking it resets the box to white
                                                    ' and sets the field to Empty so that no box is
                                                    ' drawn.
                                                    toolFontBackcolor.Checked = Not toolFontBackcolor.Checked
                                                    If toolFontBackcolor.Checked Then
                                                        rtbText.BackColor = Tools.GetColor(rtbText.BackColor)
                                                        _webcamTextBackcolor = rtbText.BackColor
                                                    Else
                                                        rtbText.BackColor = Color.White
                                                        _webcamTextBackcolor = Nothing
                                                    End If
                                                    Invalidate()
                                                End Sub
            AddHandler cmbFontSize.SelectedIndexChanged, Sub(s, e)
                                                             changeFontStyle()
                                                         End Sub
            AddHandler btnClearImage.Click, Sub() _webcamImage = Nothing
            ' _webcamText follows through rtbText_TextChanged.
            AddHandler btnClearText.Click, Sub() rtbText.Text = ""


            AddHandler toolstripText.MouseEnter, Sub(s, e) toolstripText.Focus()

            ' All three links share addTime, which inserts the clicked link's own caption.
            AddHandler LinkLabel1.LinkClicked, AddressOf addTime
            AddHandler LinkLabel2.LinkClicked, AddressOf addTime
            AddHandler LinkLabel3.LinkClicked, AddressOf addTime
            ' Settings are saved on every hide, not only when the form closes.
            AddHandler Me.VisibleChanged, Sub()
                                              If Not Visible Then
                                                  SaveConfig()
                                              End If
                                          End Sub
            ' The handlers are wired first, so selecting a size in InitConfig already fires
            ' changeFontStyle, and setting rtbText.Text fires TextChanged.
            InitConfig()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub
    Private Sub InitConfig()
        Try
            ' The saved size is matched against the items as a string; if nothing matches and the
            ' combo has no text, "20" is chosen.
            For Each item As String In cmbFontSize.Items
                If item = Config.webCamEditFontSize Then
                    cmbFontSize.SelectedItem = item
                End If
            Next
            If cmbFontSize.Text = "" Then
                cmbFontSize.SelectedItem = "20"
            End If
            toolBold.Checked = Config.webCamEditFontBold
            toolItalic.Checked = Config.webCamEditFontItalic
            toolUnderline.Checked = Config.webCamEditFontUnderline
            toolFontBackcolor.Checked = Config.webCamEditFontBackColorEnable
            rtbText.ForeColor = Tools.UInteger2Color(Config.webCamEditFontForeColor)
            ' When the background is disabled, the box keeps its designer back color.
            If Config.webCamEditFontBackColorEnable Then
                rtbText.BackColor = Tools.UInteger2Color(Config.webCamEditFontBackColor)
            End If
            rtbText.Text = Config.webCamEditLastText
            PositionText.Position = Config.webCamEidtPositionText
            PositionImage.Position = Config.webCamEditPositionImage


            ' Called again after the style checks are loaded, so the font carries the saved
            ' styles. The fields are then synced because the colors were set on the controls
            ' directly, not through the handlers.
            changeFontStyle()
            _webcamTextForecolor = rtbText.ForeColor
            If Config.webCamEditFontBackColorEnable Then
                _webcamTextBackcolor = rtbText.BackColor
            Else
                _webcamTextBackcolor = Nothing
            End If
            _webcamText = rtbText.Text
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
        ' Runs outside the Try, so the color icons are redrawn even if loading failed.
        Invalidate()
    End Sub
    Private Sub SaveConfig()
        Try
            Config.webCamEditFontBold = toolBold.Checked
            Config.webCamEditFontItalic = toolItalic.Checked
            Config.webCamEditFontUnderline = toolUnderline.Checked
            Config.webCamEditFontBackColorEnable = toolFontBackcolor.Checked
            Config.webCamEditFontSize = cmbFontSize.Text
            Config.webCamEditFontForeColor = Tools.Color2UInteger(rtbText.ForeColor)
            ' The back color is saved even when disabled; on load, the enable flag decides whether
            ' it is used.
            Config.webCamEditFontBackColor = Tools.Color2UInteger(rtbText.BackColor)
            Config.webCamEditLastText = rtbText.Text
            Config.webCamEidtPositionText = PositionText.Position
            Config.webCamEditPositionImage = PositionImage.Position
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub
    Private Sub changeFontStyle()
        Try
            ' FontStyle values are separate bits with Regular as 0, so adding them builds the
            ' combination: bold plus underline gives 1 + 4 = 5.
            Dim Style As FontStyle = FontStyle.Regular
            If toolBold.Checked Then
                Style = FontStyle.Bold
            End If
            If toolItalic.Checked Then
                Style += FontStyle.Italic
            End If
            If toolUnderline.Checked Then
                Style += FontStyle.Underline
            End If
            ' CInt throws on non-numeric size text; the exception is logged and the previous font
            ' stays.
            Dim f As New Font(rtbText.Font.FontFamily, CInt(cmbFontSize.Text), Style, GraphicsUnit.Point)
            rtbText.Font = f
            ' rtbText and DrawOn share this one Font object.
            _webcamFont = f
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

    Private Sub addTime(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' A space is added only when the box already holds text, so "Hello" plus a caption "X"
        ' becomes "Hello X".
        If rtbText.Text <> "" Then
            rtbText.AppendText(" " & DirectCast(sender, LinkLabel).Text)
        Else
            rtbText.AppendText(DirectCast(sender, LinkLabel).Text)
        End If
    End Sub


    ''' <summary>
    ''' The handler stores the thumbnail's ImageBig rather than its displayed Image.
    ''' </summary>
    Private Sub webcamAddImage(ByVal sender As webcamPicturebox, ByVal e As EventArgs)
        _webcamImage = sender.ImageBig
    End Sub
    Private Sub webcamAddFilter(ByVal sender As webcamPicturebox, ByVal e As EventArgs)
        _webcamFilter = sender.ImageFilter
    End Sub
    ''' <summary>
    ''' Keeps _webcamText in step with every edit, including those from addTime, btnClearText and
    ''' InitConfig.
    ''' </summary>
    Private Sub rtbText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbText.TextChanged
        _webcamText = rtbText.Text
    End Sub
    Private Sub btnCustomImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomImage.Click
        Try
            Dim fileDialog As New OpenFileDialog
            With fileDialog
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' A file that is not a readable image makes the Bitmap constructor throw; the
                    ' error is logged and the previous overlay stays.
                    _webcamImage = New Bitmap(.FileName)
                End If
            End With
        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub

#Region "Drawing onto the webcam picture"
    ''' <summary>
    ''' Pixel margin passed to Tools.PositionRectangle for both the image and the text.
    ''' </summary>
    Private Const DrawMargin As Integer = 4

    ''' <summary>
    ''' The text with its placeholders replaced by the time: %shortTime% (hours and minutes),
    ''' %longTime% (with seconds) and %fullTime% (date and time).
    ''' </summary>
    Public Shared Function replaceTimePlaceholders(ByVal text As String, ByVal time As Date) As String
        ' The formats follow the current culture; for 14:05:09 under en-US, %shortTime% becomes
        ' "2:05 PM" and %longTime% becomes "2:05:09 PM".
        Return text.Replace("%shortTime%", time.ToShortTimeString).Replace("%longTime%", time.ToLongTimeString).Replace("%fullTime%", time.ToString)
    End Function

    ''' <summary>
    ''' Puts what the popup holds onto a camera picture: the effect first, then the image and the
    ''' text (placeholders replaced by the current time) at their positions. Returns the picture
    ''' drawn on, a new one when an effect was applied.
    ''' </summary>
    Public Function DrawOn(ByVal frame As Bitmap) As Bitmap
        ' With no effect, result is the caller's own bitmap, so the overlays are drawn onto the
        ' passed frame in place.
        Dim result As Bitmap = frame
        Try
            If _webcamFilter <> "None" Then
                Dim processed As Image = ImageProcessor.processImage(frame, _webcamFilter)
                ' A Nothing result from processImage falls back to the unprocessed frame.
                If processed IsNot Nothing Then result = processed
            End If
            Dim area As New Rectangle(Point.Empty, result.Size)
            Using g As Graphics = Graphics.FromImage(result)
                Dim image As Bitmap = _webcamImage
                If image IsNot Nothing Then
                    ' A large image (from a file) is made to fit half the picture.
                    Dim scale As Double = Math.Min(1, Math.Min(area.Width / 2 / image.Width, area.Height / 2 / image.Height))
                    Dim size As New Size(CInt(image.Width * scale), CInt(image.Height * scale))
                    g.DrawImage(image, Tools.PositionRectangle(area, size, webcamPositionImage, DrawMargin))
                End If
                ' Now is read on every call, so the time in the text advances from frame to frame.
                Dim text As String = replaceTimePlaceholders(_webcamText, Now)
                If text.Trim <> "" Then
                    Dim font As Font = _webcamFont
                    ' The measured text size is rounded up and positioned once, and that rectangle
                    ' serves both as the background box and as the text origin.
                    Dim r As Rectangle = Tools.PositionRectangle(area, Drawing.Size.Ceiling(g.MeasureString(text, font)), webcamPositionText, DrawMargin)
                    If Not _webcamTextBackcolor.IsEmpty Then
                        Using back As New SolidBrush(_webcamTextBackcolor)
                            g.FillRectangle(back, r)
                        End Using
                    End If
                    Using fore As New SolidBrush(_webcamTextForecolor)
                        g.DrawString(text, font, fore, r.Location)
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' On any failure the error is logged and the picture is returned as drawn so far.
            Tools.log(ex.ToString)
        End Try
        Return result
    End Function
#End Region
End Class

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' A thumbnail of the webcam edit popup: either a picture of the image list (ImageIndex; its full
''' size is ImageBig) or a preview of an effect (ImageFilter, through ImageProcessor). The
''' pictures of the list are drawn here: coloured shapes, each index its own colour and shape.
''' </summary>
Public Class webcamPicturebox
    Inherits PictureBox

    Private Const ThumbSize As Integer = 36
    Private Const BigSize As Integer = 64

    Private _imageIndex As Integer = -1
    Private _imageFilter As String = ""
    Private _imageBig As Bitmap = Nothing
    Private _drawDoubleBorder As Boolean = False

    Public Sub New()
        Size = New Size(ThumbSize, ThumbSize)
        SizeMode = PictureBoxSizeMode.CenterImage
        Cursor = Cursors.Hand
    End Sub

    ''' <summary>The list's picture number (2 to 24 have a picture).</summary>
    <DefaultValue(-1)> _
    Public Property ImageIndex As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Integer)
            _imageIndex = value
            _imageBig = ListPicture(value)
            Image = If(_imageBig Is Nothing, Nothing, New Bitmap(_imageBig, ThumbSize - 4, ThumbSize - 4))
        End Set
    End Property

    ''' <summary>The effect's name (frmWebcamEdit.allEffects); an unknown one gives no preview.</summary>
    <DefaultValue("")> _
    Public Property ImageFilter As String
        Get
            Return _imageFilter
        End Get
        Set(ByVal value As String)
            _imageFilter = value
            Using sample As Bitmap = SamplePicture(ThumbSize - 4)
                Image = ImageProcessor.processImage(sample, value)
            End Using
        End Set
    End Property

    ''' <summary>The full-size picture of ImageIndex (Nothing for an effect).</summary>
    Public ReadOnly Property ImageBig As Bitmap
        Get
            Return _imageBig
        End Get
    End Property

    ''' <summary>A dark line with a white one inside it around the thumbnail.</summary>
    <DefaultValue(False)> _
    Public Property DrawDoubleBorder As Boolean
        Get
            Return _drawDoubleBorder
        End Get
        Set(ByVal value As Boolean)
            _drawDoubleBorder = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If _drawDoubleBorder Then
            e.Graphics.DrawRectangle(Pens.DimGray, 0, 0, Width - 1, Height - 1)
            e.Graphics.DrawRectangle(Pens.White, 1, 1, Width - 3, Height - 3)
        End If
    End Sub

    ''' <summary>Picture index of the list: a shape (ellipse, square, diamond, star) in a colour.</summary>
    Private Shared Function ListPicture(ByVal index As Integer) As Bitmap
        If index < 2 OrElse index > 24 Then Return Nothing
        Dim bmp As New Bitmap(BigSize, BigSize)
        Dim hue As Double = (index - 2) * 360.0 / 23
        Using g As Graphics = Graphics.FromImage(bmp), brush As New SolidBrush(HueColor(hue)), pen As New Pen(Color.White, 3)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim r As New Rectangle(4, 4, BigSize - 8, BigSize - 8)
            Dim c As Single = BigSize / 2.0F
            Select Case index Mod 4
                Case 0
                    g.FillEllipse(brush, r)
                    g.DrawEllipse(pen, r)
                Case 1
                    g.FillRectangle(brush, r)
                    g.DrawRectangle(pen, r)
                Case Else
                    ' A diamond (4 points) or a star (10 points, inner radius 0.45).
                    Dim n As Integer = If(index Mod 4 = 2, 4, 10)
                    Dim points(n - 1) As PointF
                    For i As Integer = 0 To n - 1
                        Dim radius As Single = If(n = 10 AndAlso i Mod 2 = 1, c * 0.45F, c - 4)
                        Dim a As Double = -Math.PI / 2 + i * 2 * Math.PI / n
                        points(i) = New PointF(c + radius * CSng(Math.Cos(a)), c + radius * CSng(Math.Sin(a)))
                    Next
                    g.FillPolygon(brush, points)
                    g.DrawPolygon(pen, points)
            End Select
        End Using
        Return bmp
    End Function

    ''' <summary>The picture the effects are shown on: colour bands with a dark disc at the top left.</summary>
    Private Shared Function SamplePicture(ByVal size As Integer) As Bitmap
        Dim bmp As New Bitmap(size, size)
        Using g As Graphics = Graphics.FromImage(bmp)
            For x As Integer = 0 To size - 1
                Using p As New Pen(HueColor(x * 300.0 / size))
                    g.DrawLine(p, x, 0, x, size)
                End Using
            Next
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillEllipse(Brushes.MidnightBlue, size \ 8, size \ 8, size \ 2, size \ 2)
        End Using
        Return bmp
    End Function

    ''' <summary>A fully saturated colour of the hue (degrees).</summary>
    Private Shared Function HueColor(ByVal hue As Double) As Color
        Dim h As Double = (hue Mod 360) / 60
        Dim x As Integer = CInt(255 * (1 - Math.Abs(h Mod 2 - 1)))
        Select Case CInt(Math.Floor(h))
            Case 0 : Return Color.FromArgb(255, x, 0)
            Case 1 : Return Color.FromArgb(x, 255, 0)
            Case 2 : Return Color.FromArgb(0, 255, x)
            Case 3 : Return Color.FromArgb(0, x, 255)
            Case 4 : Return Color.FromArgb(x, 0, 255)
            Case Else : Return Color.FromArgb(255, 0, x)
        End Select
    End Function

End Class

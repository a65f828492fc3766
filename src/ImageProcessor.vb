Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Image effects by name: the names of the webcam edit popup (frmWebcamEdit.allEffects), of which
''' the screenshot drawing tools use a part. Names are matched ignoring case, spaces and dashes.
''' Each effect returns a new 32bpp ARGB image of the same size; the input is not changed.
''' </summary>
Public Class ImageProcessor

    ''' <summary>
    ''' The image with the named effect applied; "None" gives a plain copy. An unknown name, or an
    ''' image that cannot be read, gives Nothing.
    ''' </summary>
    Public Shared Function processImage(ByVal image As Image, ByVal filterName As String) As Image
        Try
            ' Both inputs are checked first so neither goes further; either one missing gives
            ' Nothing without a log line.
            If image Is Nothing OrElse filterName Is Nothing Then Return Nothing
            Dim w As Integer = image.Width
            Dim h As Integer = image.Height
            ' GetPixels already copies the picture into a new array, so every effect below works
            ' on its own copy and the caller's image is never written.
            Dim px As Integer() = GetPixels(image)
            Dim result As Integer()
            ' The name is lower-cased and stripped of spaces, dashes and underscores before
            ' matching, so "Sobel edge detector", "Sobel-Edge_Detector" and "sobeledgedetector"
            ' all pick the same case.
            Select Case filterName.ToLowerInvariant().Replace(" ", "").Replace("-", "").Replace("_", "")
                ' Returning the copied pixels unchanged and rebuilding a bitmap from them gives a
                ' plain 32bpp copy of the input.
                Case "none" : result = px
                Case "invert" : result = Invert(px)
                Case "mirrorx" : result = Mirror(px, w, h, True, False)
                Case "mirrory" : result = Mirror(px, w, h, False, True)
                Case "mirrorxy" : result = Mirror(px, w, h, True, True)
                Case "grayscale" : result = Grayscale(px)
                ' Flipping both axes turns the picture by 180 degrees, so "rotate" and "mirrorxy"
                ' give the same result.
                Case "rotate" : result = Mirror(px, w, h, True, True)
                Case "colorfiltering" : result = ColorFiltering(px)
                ' The strengths are fixed here (hue 50 degrees, brightness +50, contrast and
                ' saturation 1.5, jitter radius 2, blocks of 8), because the name carries no
                ' setting.
                Case "hue" : result = Hue(px, 50)
                Case "floydsteinbergdithering" : result = FloydSteinberg(px, w, h)
                Case "brightness" : result = Brightness(px, 50)
                Case "contrast" : result = Contrast(px, 1.5)
                Case "saturation" : result = Saturation(px, 1.5)
                Case "jitter" : result = Jitter(px, w, h, 2)
                Case "pixellate" : result = Pixellate(px, w, h, 8)
                Case "sharpen" : result = Convolve(px, w, h, New Integer(,) {{0, -1, 0}, {-1, 5, -1}, {0, -1, 0}}, 1)
                Case "sobeledgedetector" : result = Sobel(px, w, h)
                Case "correlation" : result = Convolve(px, w, h, New Integer(,) {{1, 2, 1}, {2, 4, 2}, {1, 2, 1}}, 16)
                Case "texturer" : result = Texturer(px, w, h)
                Case "sepia" : result = Sepia(px)
                Case Else
                    Tools.log("ImageProcessor: unknown filter " & filterName)
                    Return Nothing
            End Select
            ' The result is always a new bitmap that the caller owns, even for "None".
            Return ToBitmap(result, w, h)
        Catch ex As Exception
            Tools.log(ex.ToString())
            ' Failures anywhere, including in GetPixels or ToBitmap, are logged and give Nothing,
            ' so callers must check for Nothing rather than catch.
            Return Nothing
        End Try
    End Function

#Region "Pixels"
    ''' <summary>The pixels as ARGB integers, row by row.</summary>
    Private Shared Function GetPixels(ByVal image As Image) As Integer()
        Dim w As Integer = image.Width
        Dim h As Integer = image.Height
        Dim px(w * h - 1) As Integer
        Using bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' Drawing into a new 32bpp ARGB bitmap turns any source format into one layout;
                ' the source rectangle is given in pixels so only the w by h pixels are read.
                g.DrawImage(image, New Rectangle(0, 0, w, h), New Rectangle(0, 0, w, h), GraphicsUnit.Pixel)
            End Using
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Try
                For y As Integer = 0 To h - 1
                    ' Copying one row at a time follows Stride instead of assuming rows are
                    ' packed. On little-endian hardware each BGRA pixel read as an Integer becomes
                    ' &HAARRGGBB, which is what A, R, G and B below take apart.
                    Marshal.Copy(IntPtr.Add(data.Scan0, y * data.Stride), px, y * w, w)
                Next
            Finally
                bmp.UnlockBits(data)
            End Try
        End Using
        Return px
    End Function

    Private Shared Function ToBitmap(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        Try
            For y As Integer = 0 To h - 1
                ' Writes the rows back the same way GetPixels read them, so a pixel array passes
                ' through unchanged.
                Marshal.Copy(px, y * w, IntPtr.Add(data.Scan0, y * data.Stride), w)
            Next
        Finally
            bmp.UnlockBits(data)
        End Try
        Return bmp
    End Function

    Private Shared Function Argb(ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Integer
        ' Colour channels are clamped to 0-255, but alpha is not; callers pass A() of a pixel or
        ' an average of such values, which already lie in 0-255. A shift of 24 puts alpha into the
        ' sign bit, which is fine for these bit patterns.
        Return (a << 24) Or (Clamp(r) << 16) Or (Clamp(g) << 8) Or Clamp(b)
    End Function

    Private Shared Function Clamp(ByVal v As Integer) As Integer
        If v < 0 Then Return 0
        If v > 255 Then Return 255
        Return v
    End Function

    Private Shared Function Clamp(ByVal v As Double) As Integer
        ' Math.Round uses banker's rounding by default, so an exact half such as 212.5 rounds to
        ' the even 212.
        Return Clamp(CInt(Math.Round(v)))
    End Function

    Private Shared Function A(ByVal c As Integer) As Integer
        Return (c >> 24) And &HFF
    End Function

    Private Shared Function R(ByVal c As Integer) As Integer
        Return (c >> 16) And &HFF
    End Function

    Private Shared Function G(ByVal c As Integer) As Integer
        Return (c >> 8) And &HFF
    End Function

    Private Shared Function B(ByVal c As Integer) As Integer
        Return c And &HFF
    End Function

    ''' <summary>BT.709 luminance, 0 to 255.</summary>
    Private Shared Function Luma(ByVal c As Integer) As Integer
        ' Example: pure red (255, 0, 0) gives 0.2125 * 255 = 54.19, rounded to 54.
        Return Clamp(0.2125 * R(c) + 0.7154 * G(c) + 0.0721 * B(c))
    End Function
#End Region

#Region "Colour effects"
    Private Shared Function Invert(ByVal px As Integer()) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            ' Xor with &HFFFFFF flips only the colour bits and keeps alpha; (10, 200, 255) becomes
            ' (245, 55, 0).
            out(i) = px(i) Xor &HFFFFFF
        Next
        Return out
    End Function

    Private Shared Function Grayscale(ByVal px As Integer()) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim l As Integer = Luma(px(i))
            out(i) = Argb(A(px(i)), l, l, l)
        Next
        Return out
    End Function

    Private Shared Function Sepia(ByVal px As Integer()) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            out(i) = Argb(A(c), Clamp(0.393 * R(c) + 0.769 * G(c) + 0.189 * B(c)), Clamp(0.349 * R(c) + 0.686 * G(c) + 0.168 * B(c)), Clamp(0.272 * R(c) + 0.534 * G(c) + 0.131 * B(c)))
        Next
        Return out
    End Function

    Private Shared Function Brightness(ByVal px As Integer(), ByVal amount As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            ' Argb clamps each channel, so with +50 a red of 230 becomes 255 rather than wrapping
            ' around.
            out(i) = Argb(A(c), R(c) + amount, G(c) + amount, B(c) + amount)
        Next
        Return out
    End Function

    Private Shared Function Contrast(ByVal px As Integer(), ByVal factor As Double) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            ' Values are stretched away from the mid-grey 128: with factor 1.5 a red of 200
            ' becomes 72 * 1.5 + 128 = 236 and a red of 50 becomes 128 - 117 = 11.
            out(i) = Argb(A(c), Clamp((R(c) - 128) * factor + 128), Clamp((G(c) - 128) * factor + 128), Clamp((B(c) - 128) * factor + 128))
        Next
        Return out
    End Function

    ''' <summary>Moves each colour away from its grey (factor above 1) or towards it.</summary>
    Private Shared Function Saturation(ByVal px As Integer(), ByVal factor As Double) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            Dim l As Integer = Luma(c)
            ' Example with factor 1.5: luma 100 and red 160 give 100 + 60 * 1.5 = 190; a grey
            ' pixel equals its luma and stays as it is.
            out(i) = Argb(A(c), Clamp(l + (R(c) - l) * factor), Clamp(l + (G(c) - l) * factor), Clamp(l + (B(c) - l) * factor))
        Next
        Return out
    End Function

    ''' <summary>Keeps the reddish pixels (R 100-255, G 0-75, B 0-75); the rest turn black.</summary>
    Private Shared Function ColorFiltering(ByVal px As Integer()) As Integer()
        Dim out(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            If R(c) >= 100 AndAlso G(c) <= 75 AndAlso B(c) <= 75 Then
                out(i) = c
            Else
                ' Only the alpha bits are kept, so every pixel that fails the test becomes black
                ' with its own transparency.
                out(i) = c And &HFF000000
            End If
        Next
        Return out
    End Function

    ''' <summary>Gives every pixel the same hue (degrees), keeping its saturation and lightness.</summary>
    Private Shared Function Hue(ByVal px As Integer(), ByVal hueDegrees As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        ' The hue is turned into a 0-1 fraction; for 50 degrees hh is about 0.139.
        Dim hh As Double = hueDegrees / 360.0
        For i As Integer = 0 To px.Length - 1
            Dim c As Integer = px(i)
            Dim rr As Double = R(c) / 255.0, gg As Double = G(c) / 255.0, bb As Double = B(c) / 255.0
            Dim max As Double = Math.Max(rr, Math.Max(gg, bb))
            Dim min As Double = Math.Min(rr, Math.Min(gg, bb))
            Dim l As Double = (max + min) / 2
            Dim s As Double = 0
            ' This is the HSL saturation; any grey pixel has max = min, so s stays 0 and the pixel
            ' is copied unchanged below.
            If max <> min Then s = If(l <= 0.5, (max - min) / (max + min), (max - min) / (2 - max - min))
            If s = 0 Then
                out(i) = c
            Else
                Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
                Dim p As Double = 2 * l - q
                ' Example for pure red: l = 0.5, s = 1, q = 1, p = 0; red gets t about 0.472,
                ' giving 255; green gets t about 0.139, giving about 212; blue gets t about
                ' -0.194, wrapped to 0.806, giving 0. The result is an orange-yellow.
                out(i) = Argb(A(c), Clamp(255 * HueToRgb(p, q, hh + 1 / 3.0)), Clamp(255 * HueToRgb(p, q, hh)), Clamp(255 * HueToRgb(p, q, hh - 1 / 3.0)))
            End If
        Next
        Return out
    End Function

    Private Shared Function HueToRgb(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
        ' The callers pass t between -1/3 and 4/3, so a single wrap brings it into 0-1.
        If t < 0 Then t += 1
        If t > 1 Then t -= 1
        If t < 1 / 6.0 Then Return p + (q - p) * 6 * t
        If t < 1 / 2.0 Then Return q
        If t < 2 / 3.0 Then Return p + (q - p) * (2 / 3.0 - t) * 6
        Return p
    End Function

    ''' <summary>Black and white, the rounding error spread to the neighbours (Floyd-Steinberg).</summary>
    Private Shared Function FloydSteinberg(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer) As Integer()
        ' Luminance is held as Double because the spread-out errors add fractions to pixels that
        ' are not yet visited.
        Dim lum(px.Length - 1) As Double
        For i As Integer = 0 To px.Length - 1
            lum(i) = Luma(px(i))
        Next
        Dim out(px.Length - 1) As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim i As Integer = y * w + x
                Dim v As Integer = If(lum(i) < 128, 0, 255)
                Dim err As Double = lum(i) - v
                ' Errors go only to the right and to the row below, which are visited later; the
                ' weights 7, 3, 5 and 1 add up to 16, so the whole error is passed on. Example:
                ' luminance 100 becomes 0 and adds 43.75 to its right neighbour.
                If x + 1 < w Then lum(i + 1) += err * 7 / 16
                If y + 1 < h Then
                    If x > 0 Then lum(i + w - 1) += err * 3 / 16
                    lum(i + w) += err * 5 / 16
                    If x + 1 < w Then lum(i + w + 1) += err * 1 / 16
                End If
                out(i) = Argb(A(px(i)), v, v, v)
            Next
        Next
        Return out
    End Function

    ''' <summary>Darkens the picture by a woven-cloth pattern: half kept, half scaled by the pattern.</summary>
    Private Shared Function Texturer(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                ' Each |sin| term repeats every 6 pixels, so t runs from 0 to 1 and k from 0.5 to
                ' 1: at (0, 0) the colour is halved, at (3, 3) it is kept.
                Dim t As Double = (Math.Abs(Math.Sin(x * Math.PI / 6)) + Math.Abs(Math.Sin(y * Math.PI / 6))) / 2
                Dim k As Double = 0.5 + 0.5 * t
                Dim c As Integer = px(y * w + x)
                out(y * w + x) = Argb(A(c), Clamp(R(c) * k), Clamp(G(c) * k), Clamp(B(c) * k))
            Next
        Next
        Return out
    End Function
#End Region

#Region "Spatial effects"
    Private Shared Function Mirror(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer, ByVal mirrorX As Boolean, ByVal mirrorY As Boolean) As Integer()
        Dim out(px.Length - 1) As Integer
        For y As Integer = 0 To h - 1
            Dim sy As Integer = If(mirrorY, h - 1 - y, y)
            For x As Integer = 0 To w - 1
                Dim sx As Integer = If(mirrorX, w - 1 - x, x)
                ' Reads the source pixel from the flipped position, so the output array can be
                ' filled in plain row order.
                out(y * w + x) = px(sy * w + sx)
            Next
        Next
        Return out
    End Function

    Private Shared Function Jitter(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer, ByVal radius As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        ' The fixed seed makes the same image give the same jitter on every call.
        Dim rnd As New Random(0)
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                ' Next(-radius, radius + 1) gives offsets from -2 to 2 for radius 2; positions are
                ' clamped, so pixels at the border repeat edge pixels instead of reading outside
                ' the picture.
                Dim sx As Integer = Math.Min(w - 1, Math.Max(0, x + rnd.Next(-radius, radius + 1)))
                Dim sy As Integer = Math.Min(h - 1, Math.Max(0, y + rnd.Next(-radius, radius + 1)))
                out(y * w + x) = px(sy * w + sx)
            Next
        Next
        Return out
    End Function

    ''' <summary>Each block of size x size pixels takes its average colour.</summary>
    Private Shared Function Pixellate(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer, ByVal size As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        For by As Integer = 0 To h - 1 Step size
            For bx As Integer = 0 To w - 1 Step size
                Dim ey As Integer = Math.Min(h, by + size)
                ' The last blocks in a row or column may be smaller: with w = 20 and size 8,
                ' blocks start at 0, 8 and 16, and the last one is 4 pixels wide.
                Dim ex As Integer = Math.Min(w, bx + size)
                Dim sa As Long = 0, sr As Long = 0, sg As Long = 0, sb As Long = 0, n As Long = 0
                For y As Integer = by To ey - 1
                    For x As Integer = bx To ex - 1
                        Dim c As Integer = px(y * w + x)
                        sa += A(c) : sr += R(c) : sg += G(c) : sb += B(c) : n += 1
                    Next
                Next
                ' Every block holds at least one pixel, so n is never 0; integer division
                ' truncates, so an average of 12.9 becomes 12. Alpha is averaged like the colours.
                Dim avg As Integer = Argb(CInt(sa \ n), CInt(sr \ n), CInt(sg \ n), CInt(sb \ n))
                For y As Integer = by To ey - 1
                    For x As Integer = bx To ex - 1
                        out(y * w + x) = avg
                    Next
                Next
            Next
        Next
        Return out
    End Function

    ''' <summary>3 x 3 correlation of each colour channel, divided by divisor; edges repeat.</summary>
    Private Shared Function Convolve(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer, ByVal kernel As Integer(,), ByVal divisor As Integer) As Integer()
        Dim out(px.Length - 1) As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim sr As Integer = 0, sg As Integer = 0, sb As Integer = 0
                For ky As Integer = -1 To 1
                    ' Clamping the neighbour's row and column repeats the border pixels, so the 3
                    ' x 3 window never leaves the picture.
                    Dim yy As Integer = Math.Min(h - 1, Math.Max(0, y + ky))
                    For kx As Integer = -1 To 1
                        Dim xx As Integer = Math.Min(w - 1, Math.Max(0, x + kx))
                        Dim c As Integer = px(yy * w + xx)
                        Dim k As Integer = kernel(ky + 1, kx + 1)
                        sr += k * R(c) : sg += k * G(c) : sb += k * B(c)
                    Next
                Next
                ' The sharpen kernel sums to 1 with divisor 1 and the correlation kernel sums to
                ' 16 with divisor 16, so flat areas keep their colour. The \ operator truncates
                ' toward zero, negative sums then clamp to 0, and alpha is taken from the centre
                ' pixel.
                out(y * w + x) = Argb(A(px(y * w + x)), sr \ divisor, sg \ divisor, sb \ divisor)
            Next
        Next
        Return out
    End Function

    ''' <summary>Grey edges: the Sobel gradient size of the luminance.</summary>
    Private Shared Function Sobel(ByVal px As Integer(), ByVal w As Integer, ByVal h As Integer) As Integer()
        Dim lum(px.Length - 1) As Integer
        For i As Integer = 0 To px.Length - 1
            lum(i) = Luma(px(i))
        Next
        Dim out(px.Length - 1) As Integer
        For y As Integer = 0 To h - 1
            Dim y0 As Integer = Math.Max(0, y - 1), y2 As Integer = Math.Min(h - 1, y + 1)
            For x As Integer = 0 To w - 1
                Dim x0 As Integer = Math.Max(0, x - 1), x2 As Integer = Math.Min(w - 1, x + 1)
                ' gx is the right column minus the left one and gy the bottom row minus the top
                ' one, each with the middle weighted twice, as in the Sobel kernels.
                Dim gx As Integer = lum(y0 * w + x2) + 2 * lum(y * w + x2) + lum(y2 * w + x2) - lum(y0 * w + x0) - 2 * lum(y * w + x0) - lum(y2 * w + x0)
                Dim gy As Integer = lum(y2 * w + x0) + 2 * lum(y2 * w + x) + lum(y2 * w + x2) - lum(y0 * w + x0) - 2 * lum(y0 * w + x) - lum(y0 * w + x2)
                ' Example: a sharp step from black to white across the column gives gx = 4 * 255 =
                ' 1020, which clamps to 255; a flat area gives 0.
                Dim v As Integer = Clamp(Math.Sqrt(CDbl(gx) * gx + CDbl(gy) * gy))
                out(y * w + x) = Argb(A(px(y * w + x)), v, v, v)
            Next
        Next
        Return out
    End Function
#End Region

End Class

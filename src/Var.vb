' Gathers fixed application settings as shared constants and read-only properties: helper file
' names, the trial limit, window and control-bar sizes, colors, alpha values and several enums.
' Some members compute a value on each read. These build new cursors or fonts, read the primary
' screen size, or lazily create one cached report object.
Imports Microsoft.VisualBasic.Devices
Public Class Var

#Region "Config"
#Region "Lang settings"
  ''' <summary>
  ''' This is the ANSI entry point of the Win32 cursor loader, so the file name is passed as an ANSI
  ''' string; on failure the returned handle is IntPtr.Zero.
  ''' </summary>
  Public Declare Function LoadCursorFromFile Lib "user32.dll" Alias "LoadCursorFromFileA" (ByVal fileName As String) As IntPtr
#End Region

#Region "define environment"
  Public Const MplayerName As String = "ZenvitorPlayer.dll"
  Public Const MencoderName As String = "ZenvitorVC.dll"
  Public Const FFMpegName As String = "ZenvitorAC.dll"
  Public Const MKVMergeName As String = "ZenvitorMC.dll"
  Public Const AMVConverter As String = "ZenvitorAMV.dll"
  Public Const RTMPDump As String = "ZenvitorDump.dll"
  Public Const RTMPSrv As String = "ZenvitorSrv.dll"
#End Region

#Region "TrialConfig"
  Public Shared ReadOnly Property UnregRecordSeconds As Integer
    Get
      Return 180
    End Get
  End Property

#End Region

  ''' <summary>
  ''' The property is typed as Object, yet it always returns a string: App.Name, a dash and the
  ''' localized trial text.
  ''' </summary>
  Public Shared ReadOnly Property WaterMaskString As Object
    Get
      Return App.Name & " - " & Lang.regTrialVersion
    End Get
  End Property

  Public Shared Property MainWindowLastLocation As Point = Point.Empty
  Public Shared ReadOnly Property MainWindowMinimizedHieght As Integer
    Get
      Return 112
    End Get
  End Property

  Public Shared ReadOnly Property MainWindowNormalHeight As Integer
    Get
      Return 400
    End Get
  End Property

  Public Shared ReadOnly Property ControlBarMinimizedHieght As Integer
    Get
      Return 56
    End Get
  End Property

  Public Shared ReadOnly Property ControlBarNormalHeight As Integer
    Get
      Return 125
    End Get
  End Property

  Public Shared ReadOnly Property ControlBarWidth As Integer
    Get
      Return 340
    End Get
  End Property

  ''' <summary>
  ''' The nine members follow a 3x3 grid read row by row, so a value divided by 3 gives the row and
  ''' the remainder gives the column. For example, BottomRight is 8, which is row 2, column 2.
  ''' </summary>
  Public Enum Position
    TopLeft
    Top
    TopRight
    Left
    Center
    Right
    BottomLeft
    Bottom
    BottomRight
  End Enum

  ''' <summary>
  ''' My.Computer.Screen is the primary display, so on several monitors these give only that
  ''' screen's full bounds, taskbar included.
  ''' </summary>
  Public Shared ReadOnly Property screenWidth As Integer
    Get
      Return My.Computer.Screen.Bounds.Width
    End Get
  End Property

  Public Shared ReadOnly Property screenHeight As Integer
    Get
      Return My.Computer.Screen.Bounds.Height
    End Get
  End Property

#Region "cursor"
  Public Shared ReadOnly Property borderColorRegion As Color
    Get
      Return Color.FromArgb(65, 173, 236)
    End Get
  End Property

  Public Shared ReadOnly Property CursorNormal As Cursor
    Get
      Return Cursors.Arrow
    End Get
  End Property

  Public Shared ReadOnly Property CursorSelect As Cursor
    Get
      ' A new Cursor is built from the embedded PNG on every read, so each caller gets its own
      ' handle; the stream and images it is made from are released.
      Using stream As IO.Stream = GetResource("selectCursor.png"), png As Image = Image.FromStream(stream), bmp As New Bitmap(png)
        Return New Cursor(bmp.GetHicon)
      End Using
    End Get
  End Property

  Public Shared ReadOnly Property CursorRecordingEdit As Cursor
    Get
      Return Cursors.Default
    End Get
  End Property

  Public Shared ReadOnly Property CursorDraw As Cursor
    Get
      Return Cursors.Cross
    End Get
  End Property

  Public Shared ReadOnly Property CursorDrawText As Cursor
    Get
      Return Cursors.IBeam
    End Get
  End Property

  ''' <summary>
  ''' A width of 1 gives a 2x2 cursor. Any other width gives a cursor 5 pixels wide whose height is
  ''' the original width, so width 8 gives 5x8.
  ''' </summary>
  Public Shared ReadOnly Property CursorDrawHighlight(ByVal color As Color, ByVal width As Short) As Object
    Get
      ' Height has to be captured here, because width is overwritten just below.
      Dim height As Integer = width
      If width = 1 Then
        height = 2
        width = 2
      Else
        width = 5
      End If
      Using tb As New Bitmap(width, height), g As Graphics = Graphics.FromImage(tb), b As New SolidBrush(color)
        g.FillRectangle(b, New Rectangle(0, 0, width, height))
        ' The bitmap, graphics and brush are released when the block ends, but the Cursor holds
        ' its own icon handle made from the bitmap, so it stays usable.
        Return New Cursor(tb.GetHicon)
      End Using
    End Get
  End Property
#End Region

#Region "Recording"
  Public Shared ReadOnly Property sizeGripWidth As Integer
    Get
      Return 6
    End Get
  End Property

#End Region

#Region "Magnify"
  Public Shared ReadOnly Property MagnifySize As Size
    Get
      Return New Size(15, 15)
    End Get
  End Property

  Public Shared ReadOnly Property MagnifyTimes As Integer
    Get
      Return 7
    End Get
  End Property

#End Region
#Region "Screenshot"
  Public Enum hotkeyType
    RecordingStart
    RecordingPauseResume
    RecordingStop
    RecordingScreen
    EditToggle
    EditRectangle
    EditEllipse
    EditArrow
    EditPen
    EditHighLight
    EditText
    ZoomIn
    ZoomOut
  End Enum

  Public Enum ScreenshotAcceptAction
    CopyToClipboard
    SaveTo
  End Enum
#End Region

  ''' <summary>
  ''' Alpha is on the 0 to 255 scale, so 150 is about 59 percent opaque.
  ''' </summary>
  Public Shared ReadOnly Property highLightColorAlpha As Integer
    Get
      Return 150
    End Get
  End Property

  Public Shared ReadOnly Property darkImageAlpha As Integer
    Get
      Return 150
    End Get
  End Property

  Public Shared ReadOnly Property imageInfoTextFont As Font
    Get
      ' A new Font is created on every read, so each caller owns the instance it receives.
      Return New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
    End Get
  End Property

  Public Shared ReadOnly Property minVideoRecordSize As Size
    Get
      Return New Size(24, 24)
    End Get
  End Property

  Shared _report As ZenvitorCommUtilities.ZenvitorReport = Nothing
  Public Shared ReadOnly Property report As ZenvitorCommUtilities.ZenvitorReport
    Get
      ' The report is created on the first read from App.Name and App.Version, and every later
      ' read returns that same instance.
      If _report Is Nothing Then _report = New ZenvitorCommUtilities.ZenvitorReport(App.Name, App.Version)
      Return _report
    End Get
  End Property

#End Region

End Class

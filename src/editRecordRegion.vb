Imports System.Drawing.Drawing2D

Public Class editRecordRegion

    Private _isInit As Boolean

    ''' <summary>
    ''' _recordRect is in screen coordinates and fixes both the form's placement in OnLoad and the
    ''' area StartPaint captures; _selectedImageRect is the same area in client coordinates,
    ''' starting at (0,0).
    ''' </summary>
    Private _recordRect As Rectangle
    Private _drawToolsControl As DrawToolsRecord
    Private _colorSelector As ColorSelector
    Private _controlBar As frmControlBar

    ''' <summary>
    ''' Only DrawLastImage sets this, with a crop of the background; drawn marks live in the
    ''' OperateManager, not in this bitmap.
    ''' </summary>
    Private _image As Image
    Private _mousePointCurrent As Point
    Private _mouseDownPoint As Point
    ''' <summary>
    ''' Latest drag or release point; OnPaint passes it to DrawTools as the far corner or the arrow
    ''' tip of the preview.
    ''' </summary>
    Private _endPoint As Point
    ''' <summary>
    ''' Gates OnMouseMove: points are collected and the form repainted only between a press and the
    ''' next left release.
    ''' </summary>
    Private _mouseDown As Boolean
    Private _selectedImageRect As Rectangle
    Private _selectedImageBounds As Rectangle
    ''' <summary>
    ''' True from StartPaint until StopPaint; only while it is set can a left press start a shape or
    ''' stroke and a left release store one.
    ''' </summary>
    Private _selectedImage As Boolean
    Private _operateManager As OperateManager

    ''' <summary>
    ''' Points of the stroke in progress, one list for Line and one for HighLight; AddOperate copies
    ''' them into an operation and empties them on release.
    ''' </summary>
    Private _linePointList As List(Of Point)
    Private _linePointHighLightList As List(Of Point)
    Private _drawCursor As Cursor

    ''' <summary>
    ''' The editor over recordRect (screen coordinates), drawing with the control bar's tools and
    ''' colour selector; it starts transparent, StartPaint and StopPaint follow the bar's toggle.
    ''' </summary>
    Public Sub New(ByVal recordRect As Rectangle, ByVal drawToolsControl As DrawToolsRecord, ByVal colorSelector As ColorSelector, ByVal controlBar As frmControlBar)
        InitializeComponent()
        _recordRect = recordRect
        ' The whole form is the drawing area.
        _selectedImageRect = New Rectangle(Point.Empty, recordRect.Size)
        _drawToolsControl = drawToolsControl
        _colorSelector = colorSelector
        _controlBar = controlBar
        ' Shown on entering the form and while dragging; ResetSelectImage switches back to
        ' Var.CursorNormal.
        _drawCursor = Var.CursorDraw
        ' OnLoad places the form (Mono would centre it after Load otherwise).
        Me.StartPosition = FormStartPosition.Manual
        ChangeLanguageText()
        ' Init has to run after the fields above are set, because the handlers it wires and the
        ' StopPaint it calls use the colour selector, the tools control and _selectedImageRect.
        Init()
    End Sub

    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.Icon = My.Resources.logo
    End Sub

    Public Sub StartPaint()
        Try
            ' The old background is disposed only after the new capture is assigned, so the form
            ' never holds a disposed image; if the capture throws, the old one stays in place.
            Dim oldImage As Image = Me.BackgroundImage
            Me.BackgroundImage = GetScreenRectangleImage(_recordRect)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            _selectedImage = True
            ' When StopPaint ran before, the capture is taken while the form is still at opacity
            ' 0; the timer raises it to 1 on its first tick, so the form reappears only after the
            ' image was taken.
            Me.timerOpacity.Start()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Public Sub StopPaint()
        Try
            ' Opacity 0 hides the form without closing it, so StartPaint can bring it back;
            ' ResetSelectImage then calls OperateManager.Clear and hides the text box, so marks do
            ' not carry over to the next StartPaint.
            Me.timerOpacity.Stop()
            Me.Opacity = 0
            _selectedImage = False
            ResetSelectImage()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Public Property Debug As Boolean

    Private ReadOnly Property SelectedColor As Color
        Get
            Return _colorSelector.SelectedColor
        End Get
    End Property

    Private ReadOnly Property FontSize As Integer
        Get
            Return _colorSelector.FontSize
        End Get
    End Property

    Private ReadOnly Property CurrentDrawStyle As DrawStyle
        Get
            Return _drawToolsControl.DrawStyle
        End Get
    End Property

    Private ReadOnly Property LineWidth As Integer
        Get
            Return _colorSelector.LineWidth
        End Get
    End Property

    ''' <summary>
    ''' Created on first use, so after OnClosing disposes it and sets the field to Nothing, any
    ''' later access builds a new manager.
    ''' </summary>
    Friend ReadOnly Property OperateManager As OperateManager
        Get
            If _operateManager Is Nothing Then
                _operateManager = New OperateManager()
            End If
            Return _operateManager
        End Get
    End Property

    ''' <summary>
    ''' The list starts with room for 100 points but still grows past that.
    ''' </summary>
    Private ReadOnly Property LinePointList As List(Of Point)
        Get
            If _linePointList Is Nothing Then
                _linePointList = New List(Of Point)(100)
            End If
            Return _linePointList
        End Get
    End Property

    Private ReadOnly Property LinePointHighLightList As List(Of Point)
        Get
            If _linePointHighLightList Is Nothing Then
                _linePointHighLightList = New List(Of Point)(100)
            End If
            Return _linePointHighLightList
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Location and Size are both taken from _recordRect, so the client area matches
        ' _selectedImageRect, which the constructor sized from the same rectangle.
        Me.Location = _recordRect.Location
        Me.Size = _recordRect.Size

    End Sub

    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        Me.Cursor = _drawCursor
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Try
            ' A visible textbox means a text entry is open: this press only finishes it and never
            ' starts a new mark, hence the early Return. Since _selectedImageRect spans the whole
            ' form, the Contains test passes for any press inside it, whatever the button.
            If Me.textBox.Visible Then
                If _selectedImageRect.Contains(e.Location) OrElse e.Button = Windows.Forms.MouseButtons.Left Then
                    ' Text, font and colour are read before Me.Focus(), because focus leaving the
                    ' textbox can run TextBoxLostFocus, which hides the box and empties its text.
                    Dim oldText As String = Me.textBox.Text
                    Dim oldFont As Font = Me.textBox.Font
                    Dim oldForeColor As Color = Me.textBox.ForeColor
                    Me.Focus()
                    ' Only the last operation is checked: the text operation is added on the
                    ' release that opened the box, and while the box is open no press can add
                    ' another mark, because this branch returns first.
                    If Me.OperateManager.OperateCount > 0 Then
                        Dim operate As OperateObject = Me.OperateManager.OperateList(Me.OperateManager.OperateCount - 1)
                        If operate.OperateType = OperateType.DrawText Then
                            Dim textData As DrawTextData = TryCast(operate.Data, DrawTextData)
                            If Not textData.Completed Then
                                ' An unfinished text operation with no text is handed to
                                ' UndoOperate rather than kept as an empty mark.
                                If String.IsNullOrEmpty(oldText) Then
                                    Me.OperateManager.UndoOperate()
                                Else
                                    ' If LostFocus has not already completed it, the values read
                                    ' above finish it here; this path keeps the TextRect that
                                    ' AddOperate stored.
                                    operate.Color = oldForeColor
                                    textData.Font = oldFont
                                    textData.Text = oldText
                                    textData.Completed = True
                                End If
                            End If
                        End If
                    End If
                End If
                Me.Invalidate()
                Return
            ElseIf _selectedImageRect.Contains(e.Location) OrElse e.Button = Windows.Forms.MouseButtons.Left Then
                ' textBox not Visible 
                If Me.CurrentDrawStyle = DrawStyle.Text Then
                    ' DrawText start
                    _mouseDown = True
                    ' For the Text tool the press point becomes the textbox position; execution
                    ' goes on to the block below, which sets the same point again.
                    _mouseDownPoint = e.Location
                    ShowTextBox()
                End If
            End If

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If _selectedImage Then
                    ' draw start
                    If Not Me.CurrentDrawStyle = DrawStyle.None AndAlso _selectedImageRect.Contains(e.Location) Then
                        _mouseDown = True
                        _mouseDownPoint = e.Location
                        If Me.CurrentDrawStyle = DrawStyle.Line Then
                            ' line start
                            Me.LinePointList.Add(_mouseDownPoint)
                        End If
                        If Me.CurrentDrawStyle = DrawStyle.HighLight Then
                            ' highlight start
                            Me.LinePointHighLightList.Add(_mouseDownPoint)
                        End If
                    End If
                Else
                    ' select screen region start
                    _mouseDown = True
                    ' Before StartPaint this only records where a drag began; OnMouseUp stores
                    ' nothing from it because _selectedImage is False.
                    _mouseDownPoint = e.Location
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Try
            Me._mousePointCurrent = e.Location
            If _mouseDown Then
                If Not Me.CurrentDrawStyle = DrawStyle.None Then
                    ' draw start 
                    Me.Cursor = _drawCursor

                    ' Every move while pressed updates the preview end point and repaints; the
                    ' Rectangle, Ellipse and Arrow previews need only this point, not a list.
                    _endPoint = e.Location
                    ' draw current
                    If Me.CurrentDrawStyle = DrawStyle.Line AndAlso _selectedImageRect.Contains(_endPoint) Then
                        ' line start
                        Me.LinePointList.Add(_endPoint)
                    End If
                    ' Line points outside the area are dropped, while HighLight keeps every point
                    ' and leaves the edge to the clip set in OnPaint.
                    If Me.CurrentDrawStyle = DrawStyle.HighLight Then
                        Me.LinePointHighLightList.Add(_endPoint)
                    End If
                    Me.Invalidate()
                End If
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A left release stores the mark only while painting is on; _mouseDown is cleared
                ' either way.
                If _selectedImage Then
                    _endPoint = e.Location
                    Me.Invalidate()
                    If Not Me.CurrentDrawStyle = DrawStyle.None Then
                        ' draw end
                        AddOperate(e.Location)
                    End If
                End If
                ' select screen region end or draw end
                _mouseDown = False
                ' Resetting to Point.Empty ends the live preview, since DrawTools returns on an
                ' empty press point, and leaves the stored mark to DrawOperate.
                _mouseDownPoint = Point.Empty
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right release asks the control bar to toggle the editor, the same call
                ' ProcessCmdKey makes for Escape.
                Me._controlBar.toggleEditor()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' Drawing is clipped to the area, and nothing is drawn while it has zero width or
            ' height.
            g.SetClip(_selectedImageRect)
            If _selectedImageRect.Width <> 0 AndAlso _selectedImageRect.Height <> 0 Then

                ' Stored operations are drawn first, so the live preview and the text frame land
                ' on top of them.
                DrawOperate(g)

                If Not Me.CurrentDrawStyle = DrawStyle.None Then
                    DrawTools(g, _endPoint)
                End If

                If textBox.Visible Then
                    Using p As New Pen(Me.SelectedColor)
                        p.DashStyle = DashStyle.DashDot
                        p.DashCap = DashCap.Round
                        p.DashPattern = {9.0F, 3.0F, 3.0F, 3.0F}
                        ' The frame sits one pixel outside the textbox on each side: a box at
                        ' (100,50) sized 40x20 gets a frame at (99,49) sized 42x22.
                        Dim re As New Rectangle(textBox.Location - New Point(1, 1), textBox.Size + New Size(2, 2))
                        g.DrawRectangle(p, re)
                    End Using
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        Try
            ' Closing disposes the manager and empties the line list; the lazy getters would build
            ' new ones if the form were used again.
            If _operateManager IsNot Nothing Then
                _operateManager.Dispose()
                _operateManager = Nothing
            End If
            If _linePointList IsNot Nothing Then
                _linePointList.Clear()
                _linePointList = Nothing
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub DrawLastImage()
        Try
            ' The background is first drawn at full form size, then the _selectedImageRect part is
            ' copied into a second bitmap, which is kept in _image and so is not disposed here;
            ' marks from the OperateManager are not part of it.
            Using tempImage As New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(tempImage)
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.DrawImage(Me.BackgroundImage, Point.Empty)
                    g.Flush()
                    Dim tempImage2 As New Bitmap(_selectedImageRect.Width, _selectedImageRect.Height, Imaging.PixelFormat.Format32bppArgb)
                    Dim g2 As Graphics = Graphics.FromImage(tempImage2)
                    ' This overload copies the source rectangle of tempImage to (0,0) in pixels,
                    ' without scaling.
                    g2.DrawImage(tempImage, 0, 0, _selectedImageRect, GraphicsUnit.Pixel)
                    g2.Flush()
                    g2.Dispose()
                    _image = tempImage2
                End Using
            End Using
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub DrawTools(ByVal g As Graphics, ByVal currentPoint As Point)
        Try
            If _mouseDownPoint.IsEmpty Then
                Return
            End If
            ' A press outside the area draws no preview, just as AddOperate stores nothing for
            ' such a press.
            If Not _selectedImageRect.Contains(_mouseDownPoint) Then
                Return
            End If
            Select Case Me.CurrentDrawStyle
                Case DrawStyle.Rectangle
                    Using p As New Pen(Me.SelectedColor, Me.LineWidth)
                        ' ImageBoundsToRect makes a drag up or to the left still give a positive
                        ' rectangle, the same one AddOperate will store.
                        g.DrawRectangle(p, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, currentPoint.X, currentPoint.Y)))
                    End Using
                Case DrawStyle.Ellipse
                    Using p As New Pen(Me.SelectedColor, Me.LineWidth)
                        g.DrawEllipse(p, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, currentPoint.X, currentPoint.Y)))
                    End Using
                Case DrawStyle.Arrow
                    Using p As New Pen(Me.SelectedColor, Me.LineWidth)
                        p.EndCap = LineCap.ArrowAnchor ' 剪头，样式比较单一，使用了ArrowAnchor样式，不方便在客户端调整
                        p.EndCap = LineCap.Custom
                        ' AdjustableArrowCap(4, 4, True) draws a filled head, four pen widths wide
                        ' and high, at the end point.
                        p.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(4, 4, True)
                        g.DrawLine(p, _mouseDownPoint, currentPoint)
                    End Using
                Case DrawStyle.Text
                    ' Text has no preview here; the textbox itself shows what is typed.
                    Return
                Case DrawStyle.Line
                    ' DrawLines needs at least two points, so a one-point stroke is not previewed.
                    If Me.LinePointList.Count < 2 Then
                        Return
                    End If
                    Dim linePointArray As Point() = Me.LinePointList.ToArray
                    Using p As New Pen(Me.SelectedColor, Me.LineWidth)
                        g.DrawLines(p, linePointArray)
                    End Using
                Case DrawStyle.HighLight
                    If Me.LinePointHighLightList.Count < 2 Then
                        Return
                    End If
                    Dim linePointArray As Point() = Me.LinePointHighLightList.ToArray
                    ' The highlight keeps the selected hue but takes the alpha
                    ' Var.highLightColorAlpha; AddOperate stores the same colour, so the preview
                    ' matches the stored mark.
                    Dim highLightColor As Color = Color.FromArgb(Var.highLightColorAlpha, Me.SelectedColor)
                    Using p As New Pen(highLightColor, Me.LineWidth)
                        g.DrawLines(p, linePointArray)
                    End Using
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub DrawOperate(ByVal g As Graphics)
        Try
            ' Operations are replayed in list order, so later marks paint over earlier ones. Each
            ' Data is cast to what AddOperate stored for its type: a Rectangle for rectangles and
            ' ellipses, a two-point array for arrows, a point array for lines and highlights, and
            ' DrawTextData for text.
            For Each operate As OperateObject In Me.OperateManager.OperateList
                Select Case operate.OperateType
                    Case OperateType.DrawRectangle
                        Using p As New Pen(operate.Color, operate.LineWidth)
                            g.DrawRectangle(p, CType(operate.Data, Rectangle))
                        End Using
                    Case OperateType.DrawEllipse
                        Using p As New Pen(operate.Color, operate.LineWidth)
                            g.DrawEllipse(p, CType(operate.Data, Rectangle))
                        End Using
                    Case OperateType.DrawArrow
                        Dim pointList As Point() = TryCast(operate.Data, Point())
                        Using p As New Pen(operate.Color, operate.LineWidth)
                            p.EndCap = LineCap.Custom
                            p.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(4, 4, True)
                            g.DrawLine(p, pointList(0), pointList(1))
                        End Using
                    Case OperateType.DrawText
                        Dim textData As DrawTextData = TryCast(operate.Data, DrawTextData)
                        ' A text operation still being typed has empty text and is skipped; the
                        ' textbox shows that text until it is completed.
                        If Not String.IsNullOrEmpty(textData.Text) Then
                            Using b As New SolidBrush(operate.Color)
                                g.DrawString(textData.Text, textData.Font, b, textData.TextRect)
                            End Using
                        End If
                    Case OperateType.DrawLine
                        Using p As New Pen(operate.Color, operate.LineWidth)
                            g.DrawLines(p, TryCast(operate.Data, Point()))
                        End Using
                    ' The colour already carries its alpha from AddOperate, so a plain pen gives
                    ' the translucent stroke.
                    Case OperateType.HighLight
                        Using p As New Pen(operate.Color, operate.LineWidth)
                            g.DrawLines(p, TryCast(operate.Data, Point()))
                        End Using
                End Select
            Next
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub AddOperate(ByVal currentPoint As Point)
        Try
            ' An empty _mouseDownPoint means no press started a mark (as in DrawTools), e.g. the
            ' click that only ended a text entry.
            If _mouseDownPoint.IsEmpty OrElse Not _selectedImageRect.Contains(_mouseDownPoint) Then
                Return
            End If
            ' The colour is read once at release, so choosing a new colour afterwards leaves the
            ' stored mark unchanged.
            Dim drawColor As Color = Me.SelectedColor
            Select Case Me.CurrentDrawStyle
                Case DrawStyle.Rectangle
                    Me.OperateManager.AddOperate(OperateType.DrawRectangle, drawColor, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, currentPoint.X, currentPoint.Y)), Me.LineWidth)
                Case DrawStyle.Ellipse
                    Me.OperateManager.AddOperate(OperateType.DrawEllipse, drawColor, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, currentPoint.X, currentPoint.Y)), Me.LineWidth)
                Case DrawStyle.Arrow
                    ' The arrow keeps the raw press and release points rather than a normalized
                    ' rectangle, because their order decides where the head goes.
                    Dim pointList() As Point = {_mouseDownPoint, currentPoint}
                    Me.OperateManager.AddOperate(OperateType.DrawArrow, drawColor, pointList, Me.LineWidth)
                Case DrawStyle.Text
                    ' The text operation is stored empty, with the form's font and the drag
                    ' rectangle; TextBoxLostFocus or the next press fills in the text, font and
                    ' colour and sets Completed.
                    Dim textData As New DrawTextData(String.Empty, Me.Font, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, currentPoint.X, currentPoint.Y)))
                    Me.OperateManager.AddOperate(OperateType.DrawText, drawColor, textData)
                Case DrawStyle.Line
                    ' With fewer than two points, DrawLines has nothing to join, so no operation
                    ' is recorded, and the single point of a plain click is dropped.
                    If Me.LinePointList.Count < 2 Then
                        Me.LinePointList.Clear()
                        Return
                    End If
                    ' ToArray copies the points, so clearing the list right after leaves the
                    ' stored operation intact.
                    Me.OperateManager.AddOperate(OperateType.DrawLine, drawColor, Me.LinePointList.ToArray(), Me.LineWidth)
                    Me.LinePointList.Clear()
                Case DrawStyle.HighLight
                    If Me.LinePointHighLightList.Count < 2 Then
                        Me.LinePointHighLightList.Clear()
                        Return
                    End If
                    Dim theColor As Color = Color.FromArgb(Var.highLightColorAlpha, drawColor)
                    Me.OperateManager.AddOperate(OperateType.HighLight, theColor, Me.LinePointHighLightList.ToArray(), Me.LineWidth)
                    Me.LinePointHighLightList.Clear()
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub


    Private Sub ColorSelectorColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The open textbox is recoloured only while the Text tool is active; the colour is also
        ' copied into the tools control, which is refreshed to show it.
        If Me.CurrentDrawStyle = DrawStyle.Text AndAlso textBox.Visible Then
            textBox.ForeColor = Me.SelectedColor
        End If
        _drawToolsControl.SelectedColor = Me.SelectedColor
        _drawToolsControl.Refresh()
    End Sub

    Private Sub DrawToolsControlButtonDrawStyleClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The selector follows the chosen tool and switches its options, line width for shape and
        ' stroke tools and font size for Text; DrawStyle.None changes neither.
        _colorSelector.DrawStyle = Me.CurrentDrawStyle
        Select Case Me.CurrentDrawStyle
            Case DrawStyle.Rectangle, DrawStyle.Ellipse, DrawStyle.Arrow, DrawStyle.Line, DrawStyle.HighLight
                _colorSelector.ChangeToLineWidthStyle()
            Case DrawStyle.Text
                _colorSelector.ChangeToFontStyle()
        End Select
    End Sub

    Private Sub DrawToolsControlButtonUndoClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Undo and Clear do nothing and skip the repaint when there are no operations.
        If Me.OperateManager.OperateCount > 0 Then
            Me.OperateManager.UndoOperate()
            Me.Invalidate()
        End If
    End Sub

    Private Sub DrawToolsControlButtonExitClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub DrawToolsControlButtonClearClick(ByVal sender As Object, ByVal e As EventArgs)
        If Me.OperateManager.OperateCount > 0 Then
            ' Clear removes the marks but, unlike StopPaint, leaves the captured background, the
            ' cursor and the painting state as they are.
            Me.OperateManager.Clear()
            Me.Invalidate()
        End If
    End Sub


    Private Sub Init()
        Try
            _isInit = True
            ' UserPaint with double buffering makes OnPaint draw each frame off-screen, so the
            ' preview does not flicker while dragging.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
            Me.TopMost = True
            Me.ShowInTaskbar = False
            ' No border, no taskbar entry and TopMost keep the form flush over _recordRect and
            ' above other windows.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None

            AddHandler Me.textBox.LostFocus, AddressOf TextBoxLostFocus
            AddHandler Me.textBox.TextChanged, AddressOf TextBoxTextChanged
            AddHandler Me.textBox.SizeChanged, AddressOf TextBoxSizeChanged
            AddHandler Me.textBox.KeyPress, AddressOf TextBoxKeyPress
            ' Delete raises no KeyPress: it unblocks the input here.
            AddHandler Me.textBox.KeyDown, Sub(s As Object, k As KeyEventArgs) If k.KeyCode = Keys.Delete Then Me.canInput = True

            AddHandler _colorSelector.OnColorChanged, AddressOf ColorSelectorColorChanged

            AddHandler _drawToolsControl.EventButtonExitClick, AddressOf DrawToolsControlButtonExitClick
            AddHandler _drawToolsControl.EventButtonUndoClick, AddressOf DrawToolsControlButtonUndoClick
            AddHandler _drawToolsControl.EventButtonDrawStyleClick, AddressOf DrawToolsControlButtonDrawStyleClick
            AddHandler _drawToolsControl.EventButtonClearClick, AddressOf DrawToolsControlButtonClearClick

            ' StopPaint runs once the handlers are wired; until StartPaint, _selectedImage stays
            ' False and no shape or stroke can start.
            Me.StopPaint()
            _isInit = False
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Function GetScreenRectangleImage(ByVal rect As Rectangle) As Image
        ' Returns a new image of the screen area rect; StartPaint keeps it as the background and
        ' disposes it on the next capture.
        Return SCapture.ScreenRectangle(rect, False)
    End Function

    Private Function GetSelectImageRect(ByVal endPoint As Point) As Rectangle
        ' The raw, unnormalized bounds are kept in _selectedImageBounds; only the returned value
        ' is normalized.
        _selectedImageBounds = Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, endPoint.X, endPoint.Y)
        Return ImageBoundsToRect(_selectedImageBounds)
    End Function

    ''' <summary>
    ''' Turns a rectangle built by FromLTRB from any two corners into one with a positive size. For
    ''' press (50,40) and release (20,10), bounds has X=50, Y=40 and size -30x-30; Right is 20 and
    ''' Bottom is 10, so the result is (20,10) sized 30x30. A zero width or height becomes 1, and a
    ''' size one pixel short of Var.screenWidth or Var.screenHeight is widened to that full value.
    ''' </summary>
    Private Function ImageBoundsToRect(ByVal bounds As Rectangle) As Rectangle
        Try
            Dim ret As Rectangle = bounds
            Dim x As Integer = 0, y As Integer = 0
            x = Math.Min(ret.X, ret.Right)
            y = Math.Min(ret.Y, ret.Bottom)
            ret.X = x
            ret.Y = y
            ret.Width = Math.Max(1, Math.Abs(ret.Width))
            ret.Height = Math.Max(1, Math.Abs(ret.Height))
            If ret.Width = Var.screenWidth - 1 Then ret.Width = Var.screenWidth
            If ret.Height = Var.screenHeight - 1 Then ret.Height = Var.screenHeight
            Return ret

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Function

    Private Sub ResetSelectImage()
        ' OnMouseEnter brings the draw cursor back the next time the pointer enters the form.
        Me.Cursor = Var.CursorNormal
        _selectedImage = False
        Me.OperateManager.Clear()
        HideTextBox()
        Me.Invalidate()
    End Sub

    Private Sub ShowTextBox()
        ' The box opens only for a press inside the area; its font keeps the family and takes the
        ' selector's size, and it starts at the size of one character, growing from there in
        ' TextBoxTextChanged.
        If (_selectedImageRect.Contains(_mouseDownPoint)) Then
            With textBox
                .Location = _mouseDownPoint
                .ForeColor = Me.SelectedColor
                .Font = New Font(textBox.Font.FontFamily, Me.FontSize)
                .Size = TextRenderer.MeasureText("1", .Font)
                .Visible = True
                .Focus()
            End With
        End If

    End Sub

    Private Sub HideTextBox()
        With textBox
            .Visible = False
            ' Clearing Text raises TextChanged, which shrinks the box back to one character;
            ' previousText and canInput are reset so the next entry starts with input allowed.
            .Text = ""
        End With
        previousText = ""
        canInput = True
    End Sub
    ''' <summary>
    ''' Text as it was before the latest key press, saved by TextBoxKeyPress and put back by
    ''' TextBoxTextChanged when the text would pass the bottom edge.
    ''' </summary>
    Private previousText As String
    ' Typing is allowed until TextBoxTextChanged blocks it at the bottom edge.
    Private canInput As Boolean = True

    Private Sub TextBoxLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Losing focus is the usual end of a text entry: empty text undoes the pending operation,
        ' otherwise the operation takes its rectangle, font, text and colour from the box.
        If textBox.Visible Then
            If Me.OperateManager.OperateCount > 0 Then
                Dim operate As OperateObject = Me.OperateManager.OperateList(Me.OperateManager.OperateCount - 1)
                If operate.OperateType = OperateType.DrawText Then
                    Dim textData As DrawTextData = TryCast(operate.Data, DrawTextData)
                    If Not textData.Completed Then
                        ' The add text operation has not complete
                        If String.IsNullOrEmpty(Me.textBox.Text) Then
                            Me.OperateManager.UndoOperate()
                            HideTextBox()
                        Else
                            ' The rectangle is the box position with its client size, so
                            ' DrawString wraps the text within the width the box had.
                            Dim textRect As New Rectangle(textBox.Location.X, textBox.Location.Y, textBox.ClientRectangle.Width, textBox.ClientRectangle.Height)
                            operate.Color = Me.textBox.ForeColor
                            With textData
                                .TextRect = textRect
                                .Font = Me.textBox.Font
                                .Text = Me.textBox.Text
                                .Completed = True
                            End With
                            HideTextBox()
                        End If
                    End If
                End If
            End If
            Me.Invalidate()

        End If
    End Sub

    Private Sub TextBoxKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' KeyPress arrives before the character reaches the text, so this saves the text as it
        ' stood before the key.
        Me.previousText = textBox.Text
        If Me.canInput = False Then
            ' While input is blocked, only Backspace gets through (Delete is let through in the
            ' KeyDown handler). Every other key is swallowed by setting Handled.
            If e.KeyChar = Convert.ToChar(Keys.Back) Then
                Me.canInput = True
            Else
                Me.canInput = False
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Resizes the box to fit its text, measuring a single character when the text is empty so
        ' the box never collapses.
        Dim curText As String = textBox.Text
        Dim textLocation As Point = textBox.Location, textSize As New Size
        If curText = "" Then
            textSize = TextRenderer.MeasureText("1", Me.textBox.Font)
        Else
            textSize = TextRenderer.MeasureText(curText, Me.textBox.Font)
        End If

        ' On reaching the right edge, the width stays at the current box width,
        ' and the height comes from the line count. With a font height of 13, three lines and a
        ' border offset of 2, the height is 13 * 3 + 2 = 41.
        If textLocation.X + textSize.Width > _selectedImageRect.X + _selectedImageRect.Width Then
            textSize.Width = textBox.Size.Width
            Dim lineCounts As Integer = textBox.GetLineFromCharIndex(textBox.TextLength) + 1
            Dim offset As Integer = textBox.Height - textBox.ClientSize.Height
            textSize.Height = textBox.Font.Height * lineCounts + offset
        End If
        ' Passing the bottom edge blocks further input, keeps the current height and puts back
        ' previousText; that assignment raises TextChanged again, which measures the restored
        ' text.
        If textLocation.Y + textSize.Height > _selectedImageRect.Y + _selectedImageRect.Height Then
            canInput = False
            textSize.Height = textBox.Size.Height
            textBox.Text = Me.previousText
        End If

        textBox.Size = textSize
    End Sub

    Private Sub TextBoxSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A resize moves the dashed frame that OnPaint draws around the box, so the form repaints.
        Me.Invalidate()
    End Sub

    Private Sub selectScreenRegion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Icon = My.Resources.logo
    End Sub

    ''' <summary>
    ''' Runs once per StartPaint: it makes the form fully opaque and disables the timer.
    ''' </summary>
    Private Sub timerOpacity_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerOpacity.Tick
        Try
            Me.Opacity = 1
            timerOpacity.Enabled = False
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    Private bHandled As Boolean

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' Escape toggles the editor through the control bar, just as a right release does;
            ' returning False lets the key go on through normal processing.
            If keyData = Keys.Escape Then
                Me._controlBar.toggleEditor()
                bHandled = True
            End If
            Return False
        Catch ex As Exception
            Tools.log(ex.ToString())
            ' On an error the key is reported as processed, so it goes no further.
            Return True
        End Try
    End Function

End Class

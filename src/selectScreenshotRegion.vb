' A full-screen, topmost form captures the desktop once and shows it darkened. The user then picks
' a region, either by dragging or by clicking the window highlighted under the cursor. The region
' can be resized or moved with grips, annotated with shapes, freehand lines, highlights, text and
' image filters, and then copied or saved. While the form is disabled, a global mouse hook tracks
' the cursor and FoundAndDrawWindowRect outlines the window beneath it. The first button press
' enables the form and removes the hook, so the overridden mouse handlers take over, driven by
' _mouseDown, SelectedImage, SizeGrip and CurrentDrawStyle. Annotations are kept in OperateManager
' and replayed by DrawOperate, both on screen in OnPaint and in DrawLastImage, which crops the
' composed picture into Image; ResetSelectImage clears this state and reinstalls the hook.
Imports System.ComponentModel
Imports System.IO

Public Partial Class selectScreenshotRegion
    ''' <summary>
    ''' Sets the caption, icon and the four context-menu entries from the localized strings; the
    ''' accept entry reuses the copy-to-clipboard label.
    ''' </summary>
    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.Icon = My.Resources.logo
        menuItemUndo.Text = Lang.editorUndo
        menuItemAccept.Text = Lang.btnCopyToClipboard
        menuItemSave.Text = Lang.commSaveAs
        menuItemExit.Text = Lang.btnCancel

    End Sub
    ''' <summary>
    ''' Filtered copy of the selection, the same size as the selection and drawn at its top-left
    ''' corner; Nothing means no filter is applied.
    ''' </summary>
    Private _effectImage As Image = Nothing
    ''' <summary>
    ''' Undarkened desktop capture in form coordinates; the selection, the hover highlight, the
    ''' magnifier and the final image all read their pixels from it.
    ''' </summary>
    Private _baseImage As Image
    ''' <summary>
    ''' Cropped result written by DrawLastImage and exposed through Image.
    ''' </summary>
    Private _image As Image
    ''' <summary>
    ''' Latest cursor position, updated both by OnMouseMove and by hook move events; the magnifier
    ''' reads it.
    ''' </summary>
    Private _mousePointCurrent As Point
    ''' <summary>
    ''' Anchor of the current drag. ChangeSelctImageRect moves it on every step so that moves are
    ''' incremental, and OnMouseUp sets it to Point.Empty, which makes DrawTools skip its preview.
    ''' </summary>
    Private _mouseDownPoint As Point
    ''' <summary>
    ''' Current or last end point of a drawing drag, used for the live preview in OnPaint.
    ''' </summary>
    Private _endPoint As Point
    Private _mouseDown As Boolean = False
    ''' <summary>
    ''' Normalized selection in form coordinates, always with a positive width and height once set
    ''' through ImageBoundsToRect.
    ''' </summary>
    Private _selectedImageRect As Rectangle
    ''' <summary>
    ''' Raw drag rectangle whose width and height may be negative. Grip resizing edits this value so
    ''' that dragging an edge past the opposite edge flips the selection smoothly.
    ''' </summary>
    Private _selectedImageBounds As Rectangle
    Private _selectedImage As Boolean
    ''' <summary>
    ''' Handle under the cursor or being dragged; All means the whole selection is moved.
    ''' </summary>
    Private _sizeGrip As SizeGrip
    ''' <summary>
    ''' The eight grip squares, keyed by handle and rebuilt whenever a non-empty selection is
    ''' assigned.
    ''' </summary>
    Private _sizeGripRectList As Dictionary(Of SizeGrip, Rectangle)
    Private _operateManager As OperateManager
    ''' <summary>
    ''' Points of the freehand line stroke in progress; AddOperate empties the list when the stroke
    ''' ends.
    ''' </summary>
    Private _linePointList As List(Of Point)
    ''' <summary>
    ''' Points of the highlight stroke in progress, handled the same way as the line points.
    ''' </summary>
    Private _linePointHighLightList As List(Of Point)
    ''' <summary>
    ''' Filter results keyed by filter name, so switching back to a filter reuses its image;
    ''' ResetSelectImage empties it.
    ''' </summary>
    Private _imageFilters As Dictionary(Of String, Image)
    ''' <summary>
    ''' Global mouse hook; it is installed only while the form is disabled and waiting for the first
    ''' click.
    ''' </summary>
    Private m_MHook As MouseHook
    ''' <summary>
    ''' Bounds of the window under the cursor, clipped to the form; a plain click without a drag
    ''' adopts it as the selection.
    ''' </summary>
    Private _selectedWindowRect As Rectangle
    Private _selectedWindow As Boolean = False

    Public Sub New()
        ' 此调用是设计器所必需的。
        Me.InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True) ' 双缓冲
        ' Applies the style flags set above so that painting goes through the double-buffered
        ' OnPaint path.
        Me.UpdateStyles()
        ' Init runs inside the constructor, before the form is shown, so the desktop capture below
        ' does not contain this form.
        Init()
    End Sub

    ''' <summary>
    ''' Prepares the form to cover the screen, takes the capture, builds the darkened background and
    ''' wires every child control, menu and hook event.
    ''' </summary>
    Private Sub Init()
        ChangeLanguageText()

        ' The toolbar, colour selector and text box stay hidden until a region exists or text mode
        ' is used.
        drawToolsControl.Visible = False
        colorSelector.Visible = False
        textBox.Visible = False
        Me.TopMost = True

        Me.ShowInTaskbar = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' Covers the whole screen that contains the form, so form coordinates match the capture's
        ' pixel coordinates.
        Me.Bounds = Screen.GetBounds(Me)
        ' Without Manual, ShowDialog moves the form to the default place and the bounds are lost.
        Me.StartPosition = FormStartPosition.Manual

        Try
            ' The undarkened capture is kept separately, and a copy is overlaid with a translucent
            ' black fill (alpha from Var.darkImageAlpha) to serve as the background.
            _baseImage = GetDestopImage()
            Dim img As Image = New Bitmap(_baseImage)
            Using g As Graphics = Graphics.FromImage(img)
                Dim darkBrush As New SolidBrush(Color.FromArgb(Var.darkImageAlpha, 0, 0, 0))
                g.FillRectangle(darkBrush, 0, 0, img.Width, img.Height)
                darkBrush.Dispose()
            End Using
            Me.BackgroundImage = img
            Me.Cursor = Var.CursorSelect

            ' The text box handlers together size the box to its text, stop input when it reaches
            ' the bottom of the selection, and commit the text when focus leaves.
            AddHandler textBox.LostFocus, AddressOf TextBoxLostFocus
            AddHandler textBox.TextChanged, AddressOf TextBoxTextChanged
            AddHandler textBox.SizeChanged, AddressOf TextBoxSizeChanged
            AddHandler textBox.KeyPress, AddressOf TextBoxKeyPress
            ' Delete raises no KeyPress: it unblocks the input here.
            AddHandler textBox.KeyDown, Sub(s As Object, k As KeyEventArgs) If k.KeyCode = Keys.Delete Then canInput = True

            AddHandler colorSelector.OnColorChanged, AddressOf ColorSelectorColorChanged
            ' Each toolbar button raises its own event, and each event maps to one handler below.
            AddHandler drawToolsControl.EventButtonExitClick, AddressOf DrawToolsControlButtonExitClick
            AddHandler drawToolsControl.EventButtonAcceptClick, AddressOf DrawToolsControlButtonAcceptClick
            AddHandler drawToolsControl.EventButtonSaveClick, AddressOf DrawToolsControlButtonSaveClick
            AddHandler drawToolsControl.EventButtonUndoClick, AddressOf DrawToolsControlButtonUndoClick
            AddHandler drawToolsControl.EventButtonDrawStyleClick, AddressOf DrawToolsControlButtonDrawStyleClick
            AddHandler drawToolsControl.EventButtonClearClick, AddressOf DrawToolsControlButtonClearClick
            AddHandler drawToolsControl.EventButtonImageFilterClick, AddressOf DrawToolsControlButtonImageFilterClick

            ' The context menu reuses the toolbar handlers, so both routes behave the same way.
            AddHandler menuItemExit.Click, AddressOf DrawToolsControlButtonExitClick
            AddHandler menuItemAccept.Click, AddressOf DrawToolsControlButtonAcceptClick
            AddHandler menuItemSave.Click, AddressOf DrawToolsControlButtonSaveClick
            AddHandler menuItemUndo.Click, AddressOf DrawToolsControlButtonUndoClick

            ' A disabled form gets no mouse input, so after Shown the hook alone drives window
            ' highlighting until a button is pressed.
            AddHandler Me.Shown, Sub()
                                     Me.Enabled = False
                                 End Sub

            ' The hook reports button and move events to m_MHook_MHookEvent; that handler removes
            ' the hook on the first press.
            m_MHook = New MouseHook()
            m_MHook.SetHook()
            AddHandler m_MHook.MHookEvent, AddressOf m_MHook_MHookEvent

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Holds the final cropped image after an accept, a save or a left double-click inside the
    ''' selection; before any of these it is Nothing.
    ''' </summary>
    Public ReadOnly Property Image As Image
        Get
            Return _image
        End Get
    End Property

    Friend Property SelectedImage As Boolean
        Get
            Return _selectedImage
        End Get
        Set(value As Boolean)
            _selectedImage = value
        End Set
    End Property

    ''' <summary>
    ''' A non-empty value rebuilds the grip squares and repaints. An empty value does neither, so a
    ''' caller that clears the selection must invalidate the form itself, as ResetSelectImage does.
    ''' </summary>
    Friend Property SelectedImageRect As Rectangle
        Get
            Return _selectedImageRect
        End Get
        Set(value As Rectangle)
            _selectedImageRect = value
            If Not _selectedImageRect.IsEmpty Then
                CalCulateSizeGripRect()
                Me.Invalidate()
            End If
        End Set
    End Property
    Friend Property SizeGrip As SizeGrip
        Get
            Return _sizeGrip
        End Get
        Set(value As SizeGrip)
            _sizeGrip = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first use; OnClosing clears it and sets it to Nothing.
    ''' </summary>
    Friend ReadOnly Property SizeGripRectList As Dictionary(Of SizeGrip, Rectangle)
        Get
            If _sizeGripRectList Is Nothing Then _sizeGripRectList = New Dictionary(Of SizeGrip, Rectangle)()
            Return _sizeGripRectList
        End Get
    End Property

    ''' <summary>
    ''' Created on first use; OnClosing disposes it.
    ''' </summary>
    Friend ReadOnly Property OperateManager As OperateManager
        Get
            If _operateManager Is Nothing Then _operateManager = New OperateManager()
            Return _operateManager
        End Get
    End Property

    ''' <summary>
    ''' The current tool comes from the toolbar; the colour, line width and font size below come
    ''' from the colour selector.
    ''' </summary>
    Private ReadOnly Property CurrentDrawStyle As DrawStyle
        Get
            Return drawToolsControl.CurrentDrawStyle
        End Get
    End Property
    Private ReadOnly Property SelectedColor As Color
        Get
            Return colorSelector.SelectedColor
        End Get
    End Property
    Private ReadOnly Property LineWidth As Integer
        Get
            Return colorSelector.LineWidth
        End Get
    End Property
    Private ReadOnly Property FontSize As Integer
        Get
            Return colorSelector.FontSize
        End Get
    End Property

    ''' <summary>
    ''' Created with room for 100 points; the list grows past that as needed.
    ''' </summary>
    Private ReadOnly Property LinePointList As List(Of Point)
        Get
            If _linePointList Is Nothing Then _linePointList = New List(Of Point)(100)
            Return _linePointList
        End Get
    End Property
    Private ReadOnly Property LinePointHighLightList As List(Of Point)
        Get
            If _linePointHighLightList Is Nothing Then _linePointHighLightList = New List(Of Point)(100)
            Return _linePointHighLightList
        End Get
    End Property

#Region "基础鼠标事件"
    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
    End Sub
    ''' <summary>
    ''' Handles presses in a fixed order. An open text box comes first: the press commits its text
    ''' and ends there. Then text mode, then grip or drawing starts on an existing selection, and
    ''' finally the start of a new rubber-band selection.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Try
            If TextBox.Visible Then
                ' A left press anywhere, or any button inside the selection, ends text entry.
                If SelectedImageRect.Contains(e.Location) OrElse e.Button = Windows.Forms.MouseButtons.Left Then
                    Dim content = Me.textBox.Text
                    Dim font = Me.textBox.Font
                    Dim color = Me.textBox.ForeColor
                    ' Taking focus makes the text box's LostFocus handler commit the text and its
                    ' TextRect, and the Completed check below keeps the same text from being
                    ' committed twice.
                    Me.Focus()
                    ' The pending text is always the newest operation, because AddOperate appended
                    ' it on the mouse-up that opened the box.
                    If Me.OperateManager.OperateCount > 0 Then
                        Dim operate = Me.OperateManager.OperateList(Me.OperateManager.OperateCount - 1)
                        If operate.OperateType = OperateType.DrawText Then
                            Dim data = TryCast(operate.Data, DrawTextData)
                            If Not data.Completed Then
                                ' Empty text leaves no annotation; undo removes the placeholder
                                ' operation.
                                If String.IsNullOrEmpty(content) Then
                                    Me.OperateManager.UndoOperate()
                                Else
                                    operate.Color = color
                                    data.Font = font
                                    data.Text = content
                                    data.Completed = True
                                End If
                            End If
                        End If
                    End If
                End If
                Me.Invalidate()
                Return
            End If
            ' Right or middle presses outside the selection are ignored; left presses continue
            ' even outside it.
            If Not SelectedImageRect.Contains(e.Location) AndAlso e.Button <> Windows.Forms.MouseButtons.Left Then Return
            ' In text mode, a left press records the anchor and opens the text box there.
            ' ShowTextBox does nothing if the anchor lies outside the selection.
            If CurrentDrawStyle = DrawStyle.Text Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    _mouseDown = True
                    _mouseDownPoint = e.Location
                    ShowTextBox()
                End If
                Return
            End If

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If SelectedImage Then
                    ' SetSizeGrip chose this handle on hover. The toolbar is hidden for the
                    ' duration of the resize or move and is shown again in OnMouseUp.
                    If SizeGrip <> SizeGrip.None Then
                        _mouseDown = True
                        _mouseDownPoint = e.Location
                        HideDrawToolsControl()
                        Me.Invalidate()
                    End If
                    If CurrentDrawStyle <> DrawStyle.None Then
                        If SelectedImageRect.Contains(e.Location) Then
                            _mouseDown = True
                            _mouseDownPoint = e.Location
                            ' The press point becomes the first vertex of the stroke.
                            If CurrentDrawStyle = DrawStyle.Line Then LinePointList.Add(_mouseDownPoint)
                            If CurrentDrawStyle = DrawStyle.HighLight Then LinePointHighLightList.Add(_mouseDownPoint)
                            ' Keeps the cursor inside the selection while drawing; OnMouseUp
                            ' releases it with ClipCursor(True).
                            ClipCursor(False)
                        End If
                    End If
                Else
                    ' No selection yet, so this press is the anchor of the rubber-band rectangle.
                    _mouseDown = True
                    _mouseDownPoint = e.Location
                End If
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' While a button is down, this extends the selection, extends the drawing, or resizes. With no
    ''' button down, it updates the grip hit-test and the cursor shape.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        _mousePointCurrent = e.Location
        Try
            If _mouseDown Then
                If Not SelectedImage Then
                    ' Every move rebuilds the selection from the anchor to the cursor, so dragging
                    ' up and to the left still gives a positive rectangle.
                    SelectedImageRect = GetSelectedImageRect(e.Location)
                Else
                    If CurrentDrawStyle <> DrawStyle.None Then
                        _endPoint = e.Location
                        If CurrentDrawStyle = DrawStyle.Line Then
                            ' Line points outside the selection are dropped; highlight points are
                            ' always kept, and the clip in OnPaint limits what is shown.
                            If SelectedImageRect.Contains(_endPoint) Then
                                LinePointList.Add(_endPoint)
                            End If
                        End If
                        If CurrentDrawStyle = DrawStyle.HighLight Then LinePointHighLightList.Add(_endPoint)
                        Me.Invalidate()
                    ElseIf SizeGrip <> SizeGrip.None Then
                        ChangeSelctImageRect(e.Location)
                    End If
                End If
            Else
                If SelectedImage Then
                    If CurrentDrawStyle = DrawStyle.None Then
                        ' Grips are detected only while no annotation exists, so after the first
                        ' drawing the selection can no longer be resized from hover.
                        If Me.OperateManager.OperateCount = 0 Then SetSizeGrip(e.Location)
                    Else
                        If SelectedImageRect.Contains(e.Location) Then
                            If CurrentDrawStyle <> DrawStyle.ImageFilter Then
                                Select Case CurrentDrawStyle
                                    Case DrawStyle.HighLight, DrawStyle.Line
                                        ' The drawing cursor reflects the current colour and line
                                        ' width.
                                        Me.Cursor = Var.CursorDrawHighlight(SelectedColor, LineWidth)
                                    Case DrawStyle.Text : Me.Cursor = Var.CursorDrawText
                                    Case Else : Me.Cursor = Var.CursorDraw
                                End Select
                            Else
                                Me.Cursor = Var.CursorSelect
                            End If
                        Else : Me.Cursor = Var.CursorNormal
                        End If
                    End If
                Else : Me.Cursor = Var.CursorSelect
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The left button ends whatever drag began in OnMouseDown. The right button opens the context
    ''' menu, drops the selection, or closes the form.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Not SelectedImage Then
                    ' An empty rectangle means the button went down and up without a move; in that
                    ' case the hovered window, if it has any size, becomes the selection.
                    If SelectedImageRect.IsEmpty Then
                        If _selectedWindowRect.Width > 0 AndAlso _selectedWindowRect.Height > 0 Then
                            SelectedImageRect = _selectedWindowRect
                        End If
                    Else
                        SelectedImageRect = GetSelectedImageRect(e.Location)
                    End If

                    If Not SelectedImageRect.IsEmpty Then
                        SelectedImage = True
                        ' The raw bounds are reset to the final normalized rectangle, which
                        ' becomes the base for later grip edits.
                        _selectedImageBounds = SelectedImageRect
                        ShowDrawToolsControl()
                    End If
                Else

                    _endPoint = e.Location
                    Me.Invalidate()

                    ' A drawing stroke ends: the cursor clip is released and the stroke is stored
                    ' as an operation.
                    If CurrentDrawStyle <> DrawStyle.None Then
                        ClipCursor(True)
                        AddOperate(e.Location)
                    ElseIf SizeGrip <> SizeGrip.None Then
                        ' A resize ended: copying the clamped, normalized rectangle back to the
                        ' bounds discards any negative width, height or off-screen offset left by
                        ' the drag.
                        _selectedImageBounds = SelectedImageRect
                        ShowDrawToolsControl()
                        Me.SizeGrip = SizeGrip.None
                    End If
                End If
                ' Clearing the anchor also hides the DrawTools preview until the next press.
                _mouseDown = False
                _mouseDownPoint = Point.Empty
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If SelectedImage Then
                    ' A right click inside a selection opens the context menu; outside it, the
                    ' selection is dropped so a new one can be picked.
                    If SelectedImageRect.Contains(e.Location) Then
                        cms.Show(Me, e.Location)
                    Else
                        ResetSelectImage()
                    End If
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' A left double-click inside the selection composes the final image into Image and closes
    ''' without saving. A right double-click outside it closes the form.
    ''' </summary>
    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Try
            Dim isContains = SelectedImageRect.Contains(e.Location)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If isContains Then
                    DrawLastImage()
                    Me.Close()
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If Not isContains Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
#End Region

#Region "绘制"
    ''' <summary>
    ''' Paints the hint text, the undarkened selection or hovered window, its size label, the grips,
    ''' then the clipped filter, annotations, live preview and text frame, and finally the
    ''' magnifier.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            Dim g As Graphics = e.Graphics
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' My.Computer.Screen is the primary screen, so the hint text and the size label are
            ' clipped to its bounds.
            g.SetClip(My.Computer.Screen.Bounds)
            ' The localized hint uses the [#NewLine#] marker for line breaks.
            Dim howtoTips As String = Lang.recordHowtoTips.Replace("[#NewLine#]", vbNewLine)
            Dim tipsFont As New Font(Me.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            g.DrawString(howtoTips, tipsFont, Brushes.White, 10, 10)
            tipsFont.Dispose()
            If SelectedImageRect.Width <> 0 AndAlso SelectedImageRect.Height <> 0 Then
                Dim rect = SelectedImageRect
                ' Source and destination are the same rectangle because the form and the capture
                ' share one coordinate space; this reveals the undarkened pixels.
                g.DrawImage(_baseImage, rect, rect, GraphicsUnit.Pixel)
                DrawImageSizeInfo(g, rect)

                Using borderPen As New Pen(Var.borderColorRegion)
                    g.DrawRectangle(borderPen, rect)
                    Using gripBrush As New SolidBrush(Var.borderColorRegion)
                        For Each gripRect In SizeGripRectList.Values
                            g.FillRectangle(gripBrush, gripRect)
                        Next
                    End Using
                End Using
                ' From here on, drawing is clipped to the selection so annotations and previews
                ' cannot spill onto the darkened area.
                g.SetClip(rect)
                If _effectImage IsNot Nothing Then g.DrawImage(_effectImage, SelectedImageRect.Location)
                DrawOperate(g)
                If CurrentDrawStyle <> DrawStyle.None Then DrawTools(g, _endPoint)
                If textBox.Visible Then
                    Using framePen As New Pen(SelectedColor)
                        framePen.DashStyle = Drawing2D.DashStyle.DashDot
                        framePen.DashCap = Drawing2D.DashCap.Round
                        framePen.DashPattern = New Single() {9, 3, 3, 3}
                        ' The dashed frame lies one pixel outside the text box on every side.
                        Dim textRect As New Rectangle(textBox.Location - New Point(1, 1), textBox.Size + New Size(2, 2))
                        g.DrawRectangle(framePen, textRect)
                    End Using
                End If
            Else
                ' Without a selection, the hovered window is shown undarkened with a 3-pixel
                ' border.
                If _selectedWindowRect.Width > 0 AndAlso _selectedWindowRect.Height > 0 Then
                    Dim rect = _selectedWindowRect
                    g.DrawImage(_baseImage, rect, rect, GraphicsUnit.Pixel)
                    DrawImageSizeInfo(g, rect)
                    Using borderPen As New Pen(Var.borderColorRegion, 3)
                        g.DrawRectangle(borderPen, rect)
                    End Using
                End If
            End If
            ' The magnifier shows whenever there is no selection. After selecting, it shows only
            ' while a grip (not All) is dragged and no draw style is active.
            If Not SelectedImage Then
                DrawMagnifyImageInfo(g)
            Else
                If Not (Me.SizeGrip = SizeGrip.All OrElse CurrentDrawStyle <> DrawStyle.None OrElse Not _mouseDown) Then
                    DrawMagnifyImageInfo(g)
                End If
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The hook is removed first, so the global hook no longer calls into the form while it closes;
    ''' then the cached lists and the operation manager are released.
    ''' </summary>
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)
        If m_MHook IsNot Nothing Then m_MHook.UnLoadHook()
        Try
            If _sizeGripRectList IsNot Nothing Then
                _sizeGripRectList.Clear()
                _sizeGripRectList = Nothing
            End If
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

#Region "绘制选择区域信息 大小"
    ''' <summary>
    ''' Draws an "x:y wxh" label on black, above the rectangle's top-left corner. It moves inside
    ''' the rectangle when there is no room above and shifts left when it would pass the screen's
    ''' right edge. Example: rect (100,5,200,150) with a label height of 20 on a screen whose top is
    ''' 0 gives 5-20 &lt; 3, so the label sits at y=7, inside the rectangle.
    ''' </summary>
    Private Sub DrawImageSizeInfo(g As Graphics, rect As Rectangle)
        Try
            Dim str As String = String.Format("{0}:{1} {2}x{3}", rect.X, rect.Y, rect.Width, rect.Height)
            Dim size As Size = TextRenderer.MeasureText(str, Var.imageInfoTextFont)
            Dim screenBound = Screen.GetBounds(Me)
            Dim sx As Integer = 0
            Dim sy As Integer = 0

            If rect.X + size.Width > screenBound.Right - 3 Then
                sx = screenBound.Right - size.Width - 3
            Else
                sx = rect.X + 2
            End If

            If rect.Y - size.Height < screenBound.Y + 3 Then
                sy = rect.Y + 2
            Else
                sy = rect.Y - size.Height - 2
            End If
            Dim r As New Rectangle(sx, sy, size.Width, size.Height)
            g.FillRectangle(Brushes.Black, r)
            TextRenderer.DrawText(g, str, Var.imageInfoTextFont, r, Color.White)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub
#End Region

#Region "鼠标操作件 绘制,添加,清除"
    ''' <summary>
    ''' Draws the preview of the shape being dragged, from the anchor to point. There is no preview
    ''' without an anchor or when the anchor is outside the selection.
    ''' </summary>
    Private Sub DrawTools(g As Graphics, point As Point)
        If _mouseDownPoint.IsEmpty Then Return
        If Not SelectedImageRect.Contains(_mouseDownPoint) Then Return
        Try
            Select Case CurrentDrawStyle
                Case DrawStyle.Rectangle
                    Using previewPen As New Pen(SelectedColor, LineWidth)
                        ' Normalizing lets the user drag in any direction; the rectangle and
                        ' ellipse previews match what AddOperate later stores.
                        g.DrawRectangle(previewPen, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, point.X, point.Y)))
                    End Using
                Case DrawStyle.Ellipse
                    Using previewPen As New Pen(SelectedColor, LineWidth)
                        g.DrawEllipse(previewPen, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, point.X, point.Y)))
                    End Using
                Case DrawStyle.Arrow
                    Using customArrowPen As New Pen(SelectedColor, LineWidth)
                        customArrowPen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                        ' The second EndCap assignment replaces the first, so the arrow is drawn
                        ' with the filled 4x4 adjustable cap.
                        customArrowPen.EndCap = System.Drawing.Drawing2D.LineCap.Custom
                        customArrowPen.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(4, 4, True)
                        g.DrawLine(customArrowPen, _mouseDownPoint, point)
                    End Using
                ' Text has no preview; the visible text box serves as its preview.
                Case DrawStyle.Text
                Case DrawStyle.Line
                    ' DrawLines needs at least two points.
                    If LinePointList.Count < 2 Then Return
                    Dim array = LinePointList.ToArray()
                    Using previewPen As New Pen(SelectedColor, LineWidth)
                        g.DrawLines(previewPen, array)
                    End Using
                Case DrawStyle.HighLight
                    If LinePointHighLightList.Count < 2 Then Return
                    Dim array = LinePointHighLightList.ToArray()
                    ' The highlight colour gets the alpha from Var.highLightColorAlpha, so the
                    ' capture shows through.
                    Dim c As Color = Color.FromArgb(Var.highLightColorAlpha, SelectedColor)
                    Using highLight As New Pen(c, LineWidth)
                        g.DrawLines(highLight, array)
                    End Using
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Replays every stored operation in insertion order, so later annotations cover earlier ones.
    ''' The screen and DrawLastImage both use it, so what is saved matches what is shown.
    ''' </summary>
    Private Sub DrawOperate(g As Graphics)
        Try
            For Each operate In Me.OperateManager.OperateList
                Select Case operate.OperateType
                    Case OperateType.DrawRectangle
                        Using pen As New Pen(operate.Color, operate.LineWidth)
                            ' Rectangles and ellipses store a normalized Rectangle; arrows, lines
                            ' and highlights store a Point array; text stores DrawTextData.
                            g.DrawRectangle(pen, DirectCast(operate.Data, Rectangle))
                        End Using
                    Case OperateType.DrawEllipse
                        Using pen As New Pen(operate.Color, operate.LineWidth)
                            g.DrawEllipse(pen, DirectCast(operate.Data, Rectangle))
                        End Using
                    Case OperateType.DrawArrow
                        Dim points = TryCast(operate.Data, Point())
                        Using pen As New Pen(operate.Color, operate.LineWidth)
                            pen.EndCap = Drawing2D.LineCap.Custom
                            pen.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(4, 4, True)
                            g.DrawLine(pen, points(0), points(1))
                        End Using
                    Case OperateType.DrawText
                        Dim textData = TryCast(operate.Data, DrawTextData)
                        ' A text placeholder whose text is still empty draws nothing.
                        If Not String.IsNullOrEmpty(textData.Text) Then
                            Using brush As New SolidBrush(operate.Color)
                                g.DrawString(textData.Text, textData.Font, brush, textData.TextRect)
                            End Using
                        End If
                    Case OperateType.DrawLine
                        Using pen As New Pen(operate.Color, operate.LineWidth)
                            g.DrawLines(pen, TryCast(operate.Data, Point()))
                        End Using
                    Case OperateType.HighLight
                        ' No alpha is applied here, because AddOperate already put it into the
                        ' highlight colour.
                        Using pen As New Pen(operate.Color, operate.LineWidth)
                            g.DrawLines(pen, TryCast(operate.Data, Point()))
                        End Using
                End Select
            Next
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Turns the finished drag into an undoable operation. Nothing is stored when the anchor is
    ''' outside the selection.
    ''' </summary>
    Private Sub AddOperate(point As Point)
        If Not SelectedImageRect.Contains(_mouseDownPoint) Then Return
        Try
            Dim color = SelectedColor
            Select Case CurrentDrawStyle
                Case DrawStyle.Rectangle
                    Me.OperateManager.AddOperate(OperateType.DrawRectangle, color, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, point.X, point.Y)), LineWidth)
                Case DrawStyle.Ellipse
                    Me.OperateManager.AddOperate(OperateType.DrawEllipse, color, ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, point.X, point.Y)), LineWidth)
                Case DrawStyle.Arrow
                    ' Arrow points are kept as dragged, not normalized, so the arrowhead stays at
                    ' the release point.
                    Dim points As Point() = {_mouseDownPoint, point}
                    Me.OperateManager.AddOperate(OperateType.DrawArrow, color, points, LineWidth)
                Case DrawStyle.Text
                    ' Text becomes a placeholder with empty text and the form's font; the text box
                    ' handlers fill in the text, font, colour and final rectangle later.
                    Dim rect As Rectangle = ImageBoundsToRect(Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, point.X, point.Y))
                    Dim data As New DrawTextData(String.Empty, Me.Font, rect)
                    Me.OperateManager.AddOperate(OperateType.DrawText, color, data)

                Case DrawStyle.Line
                    ' A stroke with fewer than two points is discarded, and its list is still
                    ' emptied for the next stroke.
                    If LinePointList.Count < 2 Then LinePointList.Clear() : Return
                    Me.OperateManager.AddOperate(OperateType.DrawLine, color, LinePointList.ToArray(), LineWidth)
                    LinePointList.Clear()
                Case DrawStyle.HighLight
                    If LinePointHighLightList.Count < 2 Then LinePointHighLightList.Clear() : Return
                    ' The alpha is stored in the colour, so DrawOperate can draw highlights with a
                    ' plain pen.
                    Dim c As Color = Color.FromArgb(Var.highLightColorAlpha, color)
                    Me.OperateManager.AddOperate(OperateType.HighLight, c, LinePointHighLightList.ToArray(), LineWidth)
                    LinePointHighLightList.Clear()
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Composes a form-sized bitmap and crops the selection from it. If a filter is set, only the
    ''' filtered selection is drawn; otherwise the whole capture is drawn. All annotations go on
    ''' top. Example: for a selection (100,50,300,200), pixels 100..399 by 50..249 are copied into a
    ''' new 300x200 bitmap at the origin. Returns Nothing on error and leaves _image as it was.
    ''' </summary>
    Private Function DrawLastImage() As Bitmap
        Try
            Using img As New Bitmap(Me.Width, Me.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(img)
                    g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    If _effectImage IsNot Nothing Then
                        g.DrawImage(_effectImage, SelectedImageRect.Location.X, SelectedImageRect.Location.Y)
                    Else
                        g.DrawImage(_baseImage, Point.Empty)
                    End If
                    DrawOperate(g)
                    g.Flush()
                    ' The cropped bitmap is not disposed here; it becomes the Image result used by
                    ' the clipboard and save paths.
                    Dim image1 As Bitmap = New Bitmap(SelectedImageRect.Width, SelectedImageRect.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                    Dim g1 As Graphics = Graphics.FromImage(image1)
                    g1.DrawImage(img, 0, 0, SelectedImageRect, GraphicsUnit.Pixel)
                    g1.Flush()
                    g1.Dispose()
                    _image = image1
                    Return image1
                End Using
            End Using
        Catch ex As Exception
            Tools.log(ex.ToString())
            Return Nothing
        End Try
    End Function

#Region "DrawToolsControl button"
    ''' <summary>
    ''' Applies a colour change to the open text box right away and refreshes the toolbar's colour
    ''' indicator.
    ''' </summary>
    Private Sub ColorSelectorColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CurrentDrawStyle = DrawStyle.Text AndAlso textBox.Visible Then textBox.ForeColor = SelectedColor
            drawToolsControl.selectedColor = SelectedColor
            drawToolsControl.Refresh()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Switches the colour selector to line-width or font mode for the new tool. Choosing any tool
    ''' clears SizeGrip, so later drags draw instead of resizing. When the text box is open,
    ''' focusing the sender commits its text through LostFocus.
    ''' </summary>
    Private Sub DrawToolsControlButtonDrawStyleClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            colorSelector.DrawStyle = CurrentDrawStyle
            If textBox.Visible Then DirectCast(sender, ToolStrip).Focus()
            Select Case CurrentDrawStyle
                Case DrawStyle.Rectangle, DrawStyle.Ellipse, DrawStyle.Arrow, DrawStyle.HighLight, DrawStyle.Line
                    colorSelector.ChangeToLineWidthStyle()
                    ShowColorSelector()
                    If SizeGrip <> SizeGrip.None Then Me.SizeGrip = SizeGrip.None
                Case DrawStyle.Text
                    colorSelector.ChangeToFontStyle()
                    ShowColorSelector()
                    If SizeGrip <> SizeGrip.None Then Me.SizeGrip = SizeGrip.None
                Case DrawStyle.None : HideColorSelector()

            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Removes the newest annotation. With no annotations left, it drops the selection entirely and
    ''' returns to window picking.
    ''' </summary>
    Private Sub DrawToolsControlButtonUndoClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.OperateManager.OperateCount > 0 Then
                Me.OperateManager.UndoOperate()
                Me.Invalidate()
            Else
                If SelectedImage Then
                    ResetSelectImage()
                    Me.Invalidate()
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Removes every annotation and the filter and resets the filter buttons. The filter cache is
    ''' kept, so a filter can be reapplied quickly.
    ''' </summary>
    Private Sub DrawToolsControlButtonClearClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.OperateManager.OperateCount > 0 Then Me.OperateManager.Clear()
            drawToolsControl.ResetImageFilterChecked()
            _effectImage = Nothing
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Asks for a file name, offering an automatic name and the last used format. It composes the
    ''' image, remembers the extension as the next default format, and writes it with the matching
    ''' encoder. The form closes afterwards whether the user saved, cancelled or an error was
    ''' logged.
    ''' </summary>
    Private Sub DrawToolsControlButtonSaveClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SelectedImage Then
                If textBox.Visible Then DirectCast(sender, Control).Focus()
                Dim fileName As String = Tools.getSaveFileName(Config.filterSaveScreenshot, ScreenRecording.getAutoName(ScreenRecording.recordingType.screenshot, False), Config.screenshotOutputFormat)

                If fileName <> "" Then
                    DrawLastImage()
                    ' Example: "shot.JPG " becomes ".jpg", and "jpg" is stored as the next default
                    ' format.
                    Dim extension As String = Path.GetExtension(fileName).ToLower().Trim()
                    Config.screenshotOutputFormat = extension.Replace(".", "").Trim()

                    Select Case extension
                        Case ".bmp"
                            Image.Save(fileName, System.Drawing.Imaging.ImageFormat.Bmp)
                        Case ".jpg", ".jpeg"
                            Dim imageCodecInfo As System.Drawing.Imaging.ImageCodecInfo
                            Dim encoder As System.Drawing.Imaging.Encoder
                            Dim encoderParameters As System.Drawing.Imaging.EncoderParameters
                            Dim encoderParameter As System.Drawing.Imaging.EncoderParameter

                            imageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
                            encoder = System.Drawing.Imaging.Encoder.Quality
                            encoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
                            ' JPEG is written at encoder quality 100.
                            encoderParameter = New System.Drawing.Imaging.EncoderParameter(encoder, 100)
                            encoderParameters.Param(0) = encoderParameter
                            Image.Save(fileName, imageCodecInfo, encoderParameters)
                        Case ".png"
                            Image.Save(fileName, System.Drawing.Imaging.ImageFormat.Png)
                        Case ".gif"
                            Image.Save(fileName, System.Drawing.Imaging.ImageFormat.Gif)
                        Case ".tiff"
                            Image.Save(fileName, System.Drawing.Imaging.ImageFormat.Tiff)
                        ' Any other extension gets PNG data under the chosen name.
                        Case Else
                            Image.Save(fileName, System.Drawing.Imaging.ImageFormat.Png)
                    End Select

                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Scans the codecs returned by GetImageDecoders for one whose FormatID matches the format's
    ''' Guid; returns Nothing when none matches or on error.
    ''' </summary>
    Private Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Try
            Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()

            Dim codec As System.Drawing.Imaging.ImageCodecInfo
            For Each codec In codecs
                If codec.FormatID = format.Guid Then
                    Return codec
                End If
            Next codec
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Composes the image, then either copies it to the clipboard or runs the save path, as the
    ''' toolbar's AcceptAction setting decides. Every path ends by closing the form.
    ''' </summary>
    Private Sub DrawToolsControlButtonAcceptClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SelectedImage Then
                If textBox.Visible Then DirectCast(sender, Control).Focus()
                DrawLastImage()
                If _image IsNot Nothing Then
                    If drawToolsControl.AcceptAction = Var.ScreenshotAcceptAction.CopyToClipboard Then
                        My.Computer.Clipboard.SetImage(_image)
                    Else
                        DrawToolsControlButtonSaveClick(sender, e)
                    End If
                End If
                Me.Close()
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
            Me.Close()
        End Try
    End Sub

    Private Sub DrawToolsControlButtonExitClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Drops the current selection and returns to window picking, but only when a selection exists.
    ''' </summary>
    Private Sub MenuItemReselectClick(ByVal sender As Object, ByVal e As EventArgs)
        If SelectedImage Then
            ResetSelectImage()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' "none" (any case) or an empty name removes the filter. A cached result is reused. Otherwise
    ''' the selection is cut out of the undarkened capture, passed to ImageProcessor.processImage,
    ''' and the non-null result is cached under its name.
    ''' </summary>
    Private Sub DrawToolsControlButtonImageFilterClick(filterName As String)
        Try
            If filterName.ToLower() = "none" Or filterName = "" Then
                _effectImage = Nothing
                Me.Invalidate()
                Return
            End If

            If _imageFilters IsNot Nothing Then
                If _imageFilters.ContainsKey(filterName) Then
                    _effectImage = _imageFilters(filterName)
                    Me.Invalidate()
                    Return
                End If
            End If

            ' The cut-out has the selection's size, so the filtered result lines up when drawn at
            ' the selection's top-left corner.
            Using imgEffect As New Bitmap(SelectedImageRect.Width, SelectedImageRect.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(imgEffect)
                    g.DrawImage(_baseImage, New Rectangle(0, 0, SelectedImageRect.Width, SelectedImageRect.Height), Me.SelectedImageRect, GraphicsUnit.Pixel)
                End Using

                _effectImage = ImageProcessor.processImage(imgEffect, filterName)

                If _effectImage IsNot Nothing Then
                    If _imageFilters Is Nothing Then _imageFilters = New Dictionary(Of String, Image)()
                    If Not _imageFilters.ContainsKey(filterName) Then _imageFilters.Add(filterName, _effectImage)
                End If
                Me.Invalidate()
            End Using
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Full-screen capture; the mouse pointer is included when Config.screenshotIncludeMouse is
    ''' set.
    ''' </summary>
    Private Function GetDestopImage() As Image
        Return SCapture.FullScreen(Config.screenshotIncludeMouse)
    End Function

    ''' <summary>
    ''' Stores the raw anchor-to-cursor rectangle in _selectedImageBounds and returns it normalized.
    ''' Example: anchor (300,200) and end (100,50) give bounds (300,200,-200,-150), which normalize
    ''' to (100,50,200,150).
    ''' </summary>
    Private Function GetSelectedImageRect(ByVal endPoint As Point) As Rectangle
        _selectedImageBounds = Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, endPoint.X, endPoint.Y)
        Return ImageBoundsToRect(_selectedImageBounds)
        '设置用鼠标圈定的区域图片大小位置
    End Function

    ''' <summary>
    ''' Places eight squares of side Var.sizeGripWidth, centred on the corners and edge midpoints of
    ''' the selection. Clearing first stops the Add calls from hitting existing keys. Example: with
    ''' a width of 6 and a selection (100,50,200,100), LeftTop is (97,47,6,6) and Right is
    ''' (297,97,6,6), centred on (300,100).
    ''' </summary>
    Private Sub CalCulateSizeGripRect()
        Dim midX As Integer
        Dim midY As Integer
        Dim rectList As Dictionary(Of SizeGrip, Rectangle)
        Try
            Dim rctLeft = SelectedImageRect.X
            Dim rectTop = SelectedImageRect.Y

            midX = rctLeft + SelectedImageRect.Width \ 2
            midY = rectTop + SelectedImageRect.Height \ 2

            rectList = Me.SizeGripRectList
            rectList.Clear()
            rectList.Add(SizeGrip.LeftTop, New Rectangle(rctLeft - Var.sizeGripWidth / 2, rectTop - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.RightTop, New Rectangle(SelectedImageRect.Right - Var.sizeGripWidth / 2, rectTop - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.LeftBottom, New Rectangle(rctLeft - Var.sizeGripWidth / 2, SelectedImageRect.Bottom - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.RightBottom, New Rectangle(SelectedImageRect.Right - Var.sizeGripWidth / 2, SelectedImageRect.Bottom - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.Top, New Rectangle(midX - Var.sizeGripWidth / 2, rectTop - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.Bottom, New Rectangle(midX - Var.sizeGripWidth / 2, SelectedImageRect.Bottom - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.Left, New Rectangle(rctLeft - Var.sizeGripWidth / 2, midY - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
            rectList.Add(SizeGrip.Right, New Rectangle(SelectedImageRect.Right - Var.sizeGripWidth / 2, midY - Var.sizeGripWidth / 2, Var.sizeGripWidth, Var.sizeGripWidth))
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests the cursor against each grip square and, for the four edge grips, also a 2-pixel
    ''' strip along the edge. The first match in the dictionary's order wins. A point inside the
    ''' selection that hits no grip means All (move). The cursor shape is then set to match.
    ''' </summary>
    Private Sub SetSizeGrip(ByVal point As Point)
        Try
            _sizeGrip = SizeGrip.None
            For Each sg As SizeGrip In SizeGripRectList.Keys
                Dim rect As Rectangle = SizeGripRectList(sg)
                Dim rect1 As Rectangle = rect
                With SelectedImageRect
                    Select Case sg
                        ' The top strip covers the top edge except for half a grip at each end.
                        ' Example: a selection (100,50,200,100) with grip width 6 gives
                        ' (103,49,194,2).
                        Case SizeGrip.Top : rect1 = New Rectangle(.X + Var.sizeGripWidth / 2, .Y - 1, .Width - Var.sizeGripWidth, 2)
                        Case SizeGrip.Bottom : rect1 = New Rectangle(.X + Var.sizeGripWidth / 2, .Y + .Height - 1, .Width - Var.sizeGripWidth, 2)
                        Case SizeGrip.Left : rect1 = New Rectangle(.X - 1, .Y + Var.sizeGripWidth / 2, 2, .Height - Var.sizeGripWidth)
                        Case SizeGrip.Right : rect1 = New Rectangle(.X + .Width - 1, .Y + Var.sizeGripWidth / 2, 2, .Height - Var.sizeGripWidth)
                    End Select
                End With
                If rect.Contains(point) OrElse rect1.Contains(point) Then
                    _sizeGrip = sg
                    Exit For
                End If
            Next

            If _sizeGrip = SizeGrip.None Then If SelectedImageRect.Contains(point) Then _sizeGrip = SizeGrip.All

            Select Case _sizeGrip
                Case SizeGrip.RightBottom, SizeGrip.LeftTop
                    Me.Cursor = Cursors.SizeNWSE
                Case SizeGrip.RightTop, SizeGrip.LeftBottom
                    Me.Cursor = Cursors.SizeNESW
                Case SizeGrip.Bottom, SizeGrip.Top
                    Me.Cursor = Cursors.SizeNS
                Case SizeGrip.Left, SizeGrip.Right
                    Me.Cursor = Cursors.SizeWE
                Case SizeGrip.All
                    Me.Cursor = Cursors.SizeAll
                Case Else
                    Me.Cursor = Var.CursorNormal
            End Select
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Moving (All) shifts the raw bounds by the cursor's movement since the last call. Any other
    ''' handle moves only the affected edges to the cursor. The result is normalized into the
    ''' selection, then pushed back inside the screen with its size kept.
    ''' </summary>
    Private Sub ChangeSelctImageRect(ByVal point As Point)
        Try
            Dim bounds As Rectangle = _selectedImageBounds
            Dim l As Integer = bounds.Left
            Dim t As Integer = bounds.Top
            Dim r As Integer = bounds.Right
            Dim b As Integer = bounds.Bottom
            Dim moved As Boolean = False

            Select Case Me.SizeGrip
                Case SizeGrip.All
                    bounds.Offset(point.X - _mouseDownPoint.X, point.Y - _mouseDownPoint.Y)
                    moved = True
                Case SizeGrip.LeftTop : l = point.X : t = point.Y
                Case SizeGrip.RightTop : r = point.X : t = point.Y
                Case SizeGrip.LeftBottom : l = point.X : b = point.Y
                Case SizeGrip.RightBottom : r = point.X : b = point.Y
                Case SizeGrip.Top : t = point.Y
                Case SizeGrip.Bottom : b = point.Y
                Case SizeGrip.Left : l = point.X
                Case SizeGrip.Right : r = point.X
            End Select

            If Not moved Then
                bounds.X = l
                bounds.Y = t
                bounds.Width = r - l
                bounds.Height = b - t
            End If
            ' Moving the anchor to the current point keeps the next All offset incremental instead
            ' of cumulative.
            _mouseDownPoint = point
            _selectedImageBounds = bounds
            SelectedImageRect = ImageBoundsToRect(bounds)

            Dim _x = SelectedImageRect.Left
            Dim _y = SelectedImageRect.Top
            Dim _w = SelectedImageRect.Width
            Dim _h = SelectedImageRect.Height
            ' Example: moving (10,10,100,100) by -30 horizontally gives x=-20, which is clamped to
            ' 0. _selectedImageBounds keeps the unclamped value until OnMouseUp copies the clamped
            ' rectangle back.
            If _x <= 0 Then _x = 0
            If _y <= 0 Then _y = 0
            If _x + _w >= Var.screenWidth Then _x = Var.screenWidth - _w
            If _y + _h >= Var.screenHeight Then _y = Var.screenHeight - _h

            Me.SelectedImageRect = New Rectangle(_x, _y, _w, _h)

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes a rectangle that may have a negative width or height. The top-left corner becomes
    ''' the smaller coordinates and each side is at least 1. A span one pixel short of the screen is
    ''' widened to the full screen. Example: on a 1920-pixel-wide screen, dragging from x=0 to
    ''' x=1919 gives width 1919, which becomes 1920. On error the function returns an empty
    ''' Rectangle.
    ''' </summary>
    Private Function ImageBoundsToRect(bounds As Rectangle) As Rectangle
        Try
            Dim rect As Rectangle = bounds
            Dim l As Integer = 0
            Dim t As Integer = 0
            l = Math.Min(rect.X, rect.Right)
            t = Math.Min(rect.Y, rect.Bottom)
            rect.X = l
            rect.Y = t
            rect.Width = Math.Max(1, Math.Abs(rect.Width))
            rect.Height = Math.Max(1, Math.Abs(rect.Height))
            If rect.Width = Var.screenWidth - 1 Then rect.Width = Var.screenWidth
            If rect.Height = Var.screenHeight - 1 Then rect.Height = Var.screenHeight
            Return rect
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Returns to the initial window-picking state. It clears the selection, filter, cache, grips,
    ''' tools, text box and annotations, then disables the form and reinstalls the hook so hover
    ''' highlighting resumes.
    ''' </summary>
    Private Sub ResetSelectImage()
        Try
            SelectedImage = False
            _effectImage = Nothing
            If _imageFilters IsNot Nothing Then _imageFilters.Clear()
            _selectedImageBounds = Rectangle.Empty
            SelectedImageRect = Rectangle.Empty
            Me.SizeGrip = SizeGrip.None
            HideDrawToolsControl()
            If textBox.Visible Then HideTextBox()
            Me.Cursor = Var.CursorSelect
            Me.OperateManager.Clear()
            Me.Enabled = False
            If Not m_MHook Is Nothing Then
                m_MHook.SetHook()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        Me.Invalidate()
    End Sub

#Region "DrawToolsControl ColorSelector"
    ''' <summary>
    ''' Aligns the toolbar's right edge with the selection's right edge, less half a grip. It goes
    ''' below the selection when it fits, otherwise above it, otherwise inside along the bottom
    ''' (BottomUp). The chosen dock style tells ShowColorSelector where to go.
    ''' </summary>
    Private Sub ShowDrawToolsControl()
        Try
            Dim rect As Rectangle = SelectedImageRect
            Dim screenBound As Rectangle = Screen.GetBounds(Me)
            Dim x As Integer = rect.Right - drawToolsControl.Width - Var.sizeGripWidth / 2
            Dim y As Integer = 0
            Dim dockStyle As DrawToolsDockStyle = DrawToolsDockStyle.None

            If rect.Bottom + drawToolsControl.Height + Var.sizeGripWidth / 2 <= screenBound.Bottom Then
                y = rect.Bottom + Var.sizeGripWidth / 2
                dockStyle = DrawToolsDockStyle.Bottom
            ElseIf rect.Y - drawToolsControl.Height - Var.sizeGripWidth / 2 >= screenBound.Top Then
                y = rect.Y - drawToolsControl.Height - Var.sizeGripWidth / 2
                dockStyle = DrawToolsDockStyle.Top
            Else
                y = rect.Bottom - drawToolsControl.Height - Var.sizeGripWidth / 2
                dockStyle = DrawToolsDockStyle.BottomUp
            End If
            drawToolsControl.DrawToolsDockStyle = dockStyle
            drawToolsControl.Location = New Point(x, y)
            drawToolsControl.Visible = True
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Hiding the toolbar also resets its draw style and hides the colour selector, so no drawing
    ''' tool stays active.
    ''' </summary>
    Private Sub HideDrawToolsControl()
        Try
            drawToolsControl.Visible = False
            drawToolsControl.ResetDrawStyle()
            HideColorSelector()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Places the colour selector above the toolbar, overlapping it by one pixel, when the toolbar
    ''' is docked Top or BottomUp; it goes below the toolbar when docked Bottom. It relies on
    ''' ShowDrawToolsControl having set the dock style; with None it lands at (0,0).
    ''' </summary>
    Private Sub ShowColorSelector()
        Try
            Dim x As Integer = 0
            Dim y As Integer = 0
            Dim rect As Rectangle = drawToolsControl.Bounds
            Dim screenBound As Rectangle = Screen.GetBounds(Me)
            Select Case drawToolsControl.DrawToolsDockStyle
                Case DrawToolsDockStyle.Top, DrawToolsDockStyle.BottomUp : x = rect.X : y = rect.Y - colorSelector.Height + 1
                Case DrawToolsDockStyle.Bottom : x = rect.X : y = rect.Bottom - 1
            End Select
            colorSelector.Location = New Point(x, y)
            colorSelector.Visible = True
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    Private Sub HideColorSelector()
        If colorSelector.Visible Then colorSelector.Visible = False
    End Sub

#End Region

#Region "TextBox"

    ''' <summary>
    ''' Opens the text box at the anchor with the current colour and font size, sized for a single
    ''' character, and focuses it so keystrokes go there.
    ''' </summary>
    Private Sub ShowTextBox()
        Try
            If SelectedImageRect.Contains(_mouseDownPoint) Then
                With textBox
                    .Location = _mouseDownPoint
                    .ForeColor = SelectedColor
                    .Font = New Font(textBox.Font.FontFamily, FontSize)
                    .Size = TextRenderer.MeasureText("1", .Font)
                    .Visible = True
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Clearing previousText and canInput means the next text entry starts with no input block.
    ''' </summary>
    Private Sub HideTextBox()
        Try
            With textBox
                .Visible = False
                .Text = ""
            End With
            previousText = ""
            canInput = True
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Commits the pending text placeholder when the text box loses focus. The text rectangle comes
    ''' from the box's position and its display and client sizes; empty text undoes the placeholder.
    ''' Only the newest operation is considered.
    ''' </summary>
    Private Sub TextBoxLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If textBox.Visible Then
                Dim content = Me.textBox.Text
                Dim font = Me.textBox.Font
                Dim color = Me.textBox.ForeColor

                If Me.OperateManager.OperateCount > 0 Then
                    Dim operate = Me.OperateManager.OperateList(Me.OperateManager.OperateCount - 1)
                    If operate.OperateType = OperateType.DrawText Then
                        Dim data = TryCast(operate.Data, DrawTextData)
                        If Not data.Completed Then
                            If String.IsNullOrEmpty(content) Then
                                Me.OperateManager.UndoOperate()
                                HideTextBox()
                            Else
                                Dim rect As New Rectangle(textBox.Location.X, textBox.Location.Y, textBox.DisplayRectangle.Width, textBox.ClientRectangle.Height)
                                data.TextRect = rect
                                operate.Color = color
                                data.Font = font
                                data.Text = content
                                data.Completed = True
                                HideTextBox()
                            End If
                        End If
                    End If
                End If
                Me.Invalidate()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' False once the text has grown past the bottom of the selection; only Delete or Backspace
    ''' sets it back to True.
    ''' </summary>
    Private canInput As Boolean = True
    ''' <summary>
    ''' Text before the latest key press; TextBoxTextChanged restores it when the new text would
    ''' overflow.
    ''' </summary>
    Private previousText As String = ""

    ''' <summary>
    ''' KeyPress fires before the text changes, so previousText holds the text before this edit.
    ''' While input is blocked, every character except Backspace is swallowed.
    ''' </summary>
    Private Sub TextBoxKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            previousText = textBox.Text
            If Not canInput Then
                ' Once the text box has reached the bottom of the region, typing is refused until
                ' Delete (TextBoxKeyDown) or Backspace is pressed.
                If e.KeyChar = Convert.ToChar(Keys.Back) Then
                    canInput = True
                Else
                    canInput = False
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Resizes the box to its measured text. Once the text reaches the selection's right edge, the
    ''' width stays fixed and the height follows the line count. If the box would pass the
    ''' selection's bottom edge, the last edit is reverted and input is blocked.
    ''' </summary>
    Private Sub TextBoxTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim _text As String = textBox.Text
            Dim point As Point = textBox.Location

            Dim _size As New Size()

            If _text = "" Then
                _size = TextRenderer.MeasureText("1", textBox.Font)
            Else
                _size = TextRenderer.MeasureText(_text, textBox.Font)
            End If

            If (point.X + _size.Width > SelectedImageRect.X + SelectedImageRect.Width) Then
                _size.Width = textBox.Size.Width
                ' Example: a 16-pixel font with three lines and 4 pixels of border gives a height
                ' of 16*3+4 = 52.
                Dim lines As Integer = textBox.GetLineFromCharIndex(textBox.TextLength) + 1

                Dim otherHeight As Integer = textBox.Height - textBox.ClientSize.Height
                _size.Height = textBox.Font.Height * lines + otherHeight
            End If
            If (point.Y + _size.Height > SelectedImageRect.Y + SelectedImageRect.Height) Then
                canInput = False
                _size.Height = textBox.Size.Height
                ' Assigning the previous text raises TextChanged again, which measures the
                ' restored text.
                textBox.Text = previousText
            End If

            textBox.Size = _size
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Repaints so the dashed frame drawn in OnPaint follows the box's new size.
    ''' </summary>
    Private Sub TextBoxSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        '重新绘制背景颜色  
        Me.Invalidate()
    End Sub

#End Region


#Region "Frozen Cursor"
    ''' <summary>
    ''' Confines the cursor to the selection while a stroke is drawn, or frees it when reset is
    ''' True.
    ''' </summary>
    Private Sub ClipCursor(reset As Boolean)
        Try
            Dim rect As Rectangle
            ' reset True frees the cursor; otherwise it is confined to the selection.
            If reset Then NativeMethods.ClipCursor(IntPtr.Zero) : Return Else rect = SelectedImageRect
            Dim r = New NativeMethods.RECT(rect)
            NativeMethods.ClipCursor(r)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Draw Magnify Image Info"
    ''' <summary>
    ''' Draws a magnifier panel near the cursor: a zoomed square of the capture centred on the
    ''' cursor, a crosshair, the size of the active rectangle and the RGB value of the pixel under
    ''' the cursor. Nothing is drawn while moving the whole selection, or when the cursor is not
    ''' within half a grip of the hovered window or the selection.
    ''' </summary>
    Protected Overridable Sub DrawMagnifyImageInfo(ByVal g As Graphics)
        Try
            If Me.SizeGrip = SizeGrip.All Then Return
            ' The hovered window is used until a selection exists; a selection with positive size
            ' takes priority.
            Dim rect As Rectangle = _selectedWindowRect
            If SelectedImage Then rect = _selectedImageRect

            If SelectedImageRect.Width > 0 AndAlso SelectedImageRect.Height > 0 Then
                If Not rect.IsEmpty Then rect = SelectedImageRect
            End If
            If rect.IsEmpty Then Return
            g.SetClip(My.Computer.Screen.Bounds)
            Try

                If Not New Rectangle(CInt(rect.X - Var.sizeGripWidth / 2), CInt(rect.Y - Var.sizeGripWidth / 2), rect.Width + Var.sizeGripWidth, rect.Height + Var.sizeGripWidth).Contains(_mousePointCurrent) Then Return

                ' The panel sits 20 pixels below and to the right of the cursor and flips to the
                ' other side when it would pass the screen's right or bottom edge.
                Dim left As Integer = _mousePointCurrent.X + 20
                Dim top As Integer = _mousePointCurrent.Y + 20

                ' The zoom area is square and uses MagnifySize.Width for both sides; below it are
                ' two text lines of the form's font plus 6 pixels of padding.
                Dim width As Integer = Var.MagnifySize.Width * Var.MagnifyTimes + 1
                Dim height As Integer = Var.MagnifySize.Width * Var.MagnifyTimes + Font.Height * 2 + 6

                If Not rect.IsEmpty Then
                    If left + width >= Var.screenWidth Then left = _mousePointCurrent.X - width - 20
                    If top + height >= Var.screenHeight Then top = _mousePointCurrent.Y - height - 20
                    If left <= 0 Then left = _mousePointCurrent.X + 20
                    If top < 0 Then top = _mousePointCurrent.Y + 20
                End If
                Using pen0 As New Pen(Color.Black, 1), br0 As New SolidBrush(Color.Black)
                    Dim infoRect0 As New Rectangle(left, top, width, height)
                    g.DrawRectangle(pen0, infoRect0)
                    g.FillRectangle(br0, infoRect0)
                    Using img As New Bitmap(Var.MagnifySize.Width, Var.MagnifySize.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                        Using g0 As Graphics = Graphics.FromImage(img)
                            g0.SetClip(New Rectangle(0, 0, Var.MagnifySize.Width, Var.MagnifySize.Height))
                            ' The negative offset puts the cursor's pixel at the centre of the
                            ' small bitmap before it is enlarged MagnifyTimes.
                            Dim x As Integer = -(CInt(_mousePointCurrent.X - Var.MagnifySize.Width / 2))
                            Dim y As Integer = -(CInt(_mousePointCurrent.Y - Var.MagnifySize.Height / 2))
                            g0.DrawImage(_baseImage, x, y)
                        End Using
                        Using imgZoom As Bitmap = Tools.MagnifyImage(img, Var.MagnifyTimes)
                            g.DrawImage(imgZoom, left + 1, top + 1)
                        End Using
                    End Using
                    ' The crosshair pen is MagnifyTimes-4 pixels wide, so it stays thinner than
                    ' one zoomed pixel.
                    pen0.Width = Var.MagnifyTimes - 4
                    pen0.Color = Var.borderColorRegion
                    Dim infoRect1 As New Rectangle(left + 1, top + 1, width - 2, Var.MagnifySize.Width * Var.MagnifyTimes - 2)
                    ' With an even sample size, the centre is moved half a zoomed cell so the
                    ' crosshair covers the cursor's pixel rather than a pixel boundary.
                    g.DrawLine(pen0, CInt(left + (width + If(Var.MagnifySize.Width Mod 2 = 0, Var.MagnifyTimes, 0)) / 2), top + 2, CInt(left + (width + If(Var.MagnifySize.Width Mod 2 = 0, Var.MagnifyTimes, 0)) / 2), infoRect1.Bottom - 2)
                    g.DrawLine(pen0, left + 2, CInt(top + (infoRect1.Height + If(Var.MagnifySize.Height Mod 2 = 0, Var.MagnifyTimes, 0)) / 2), left + width - 2, CInt(top + (infoRect1.Height + If(Var.MagnifySize.Height Mod 2 = 0, Var.MagnifyTimes, 0)) / 2))
                    Dim x0 As Integer = _mousePointCurrent.X
                    Dim y0 As Integer = _mousePointCurrent.Y
                    ' Hook positions can be clamped to exactly screenWidth or screenHeight, so
                    ' they are pulled back one pixel, because GetPixel needs coordinates inside
                    ' the bitmap.
                    If x0 >= Var.screenWidth Then x0 = Var.screenWidth - 1
                    If y0 >= Var.screenHeight Then y0 = Var.screenHeight - 1
                    Dim color As Color = CType(_baseImage, Bitmap).GetPixel(x0, y0)
                    br0.Color = Color.White
                    Dim line1 As String = String.Format("Size: ({0} x {1})", rect.Width, rect.Height)
                    Dim line2 As String = String.Format("RGB: ({0},{1},{2})", color.R, color.G, color.B)
                    g.DrawString(line1, Font, br0, CSng(left + 2), CSng(infoRect1.Bottom + 4))
                    g.DrawString(line2, Font, br0, CSng(left + 2), CSng(infoRect1.Bottom + 4) + Font.Height)
                    pen0.Width = 1
                    pen0.Color = Color.White
                    g.DrawRectangle(pen0, infoRect1)

                    Dim infoRect2 As New Rectangle(left + 1, infoRect1.Bottom, infoRect1.Width, infoRect0.Height - infoRect1.Height - 2)
                    g.DrawRectangle(pen0, infoRect2)
                End Using

            Catch ex As Exception
                Tools.log(ex.ToString())
            End Try
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Find Window"
    Public Property Debug As Boolean = True
    ''' <summary>
    ''' A left or right press enables the form and removes the hook, which hands input to the
    ''' WinForms mouse handlers. A right release outside a selection resets it, and without a
    ''' selection closes the form. Moves are clamped to the screen and stored for the magnifier.
    ''' While the form is still disabled, each event refreshes the window highlight.
    ''' </summary>
    Private Sub m_MHook_MHookEvent(sender As Object, e As MHookEventArgs)
        Try
            If e.MButton = ButtonStatus.LeftDown Or e.MButton = ButtonStatus.RightDown Then
                Me.Enabled = True
                If Not m_MHook Is Nothing Then m_MHook.UnLoadHook()
            ElseIf e.MButton = ButtonStatus.RightUp Then
                If _selectedImage Then
                    If Not _selectedImageRect.Contains(New Point(e.X, e.Y)) Then
                        ResetSelectImage()
                        Me.Enabled = False
                    End If
                Else
                    Me.Close()
                End If
            ElseIf e.MButton = ButtonStatus.None Then
                Dim p As New Point(e.X, e.Y)
                If p.X > Var.screenWidth Then p.X = Var.screenWidth
                If p.X < 0 Then p.X = 0
                If p.Y > Var.screenHeight Then p.Y = Var.screenHeight
                If p.Y < 0 Then p.Y = 0
                _mousePointCurrent = p
            End If

            If Not Me.Enabled Then FoundAndDrawWindowRect()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Finds the top-level window under the cursor, then keeps descending into the child at that
    ''' point until there is no deeper child, and stores that window's bounds, clipped to the form,
    ''' as the hover rectangle.
    ''' </summary>
    Private Sub FoundAndDrawWindowRect()
        Try
            Dim pnt As Win32.LPPOINT
            pnt.X = MousePosition.X
            pnt.Y = MousePosition.Y
            Dim hwnd As IntPtr = Win32.ChildWindowFromPointEx(Win32.GetDesktopWindow(), pnt, 3)
            If Not hwnd.Equals(IntPtr.Zero) Then
                Dim reHwnd As IntPtr = hwnd
                While Not reHwnd.Equals(IntPtr.Zero)
                    ' pnt is converted into the current window's client coordinates for the child
                    ' lookup; after each step it is reloaded from the screen cursor position for
                    ' the next conversion.
                    Win32.ScreenToClient(reHwnd, pnt)
                    reHwnd = Win32.ChildWindowFromPointEx(reHwnd, pnt, Win32.CWP_ALL)

                    ' The loop stops when no child is found or the lookup returns the starting
                    ' window.
                    If reHwnd.Equals(IntPtr.Zero) OrElse reHwnd.Equals(hwnd) Then Exit While
                    hwnd = reHwnd
                    pnt.X = MousePosition.X
                    pnt.Y = MousePosition.Y
                End While

                Dim rect As Win32.LPRECT
                Win32.GetWindowRect(hwnd, rect)
                Dim findWRect As Rectangle = Nothing
                ' For a window whose top is above the screen, the height is taken as Bottom alone;
                ' Intersect then trims the rectangle to the form.
                If rect.Top < 0 Then
                    findWRect = New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom)
                Else
                    findWRect = New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom - rect.Top)
                End If
                findWRect.Intersect(DisplayRectangle)
                _selectedWindowRect = findWRect
                Invalidate()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub
#End Region

End Class

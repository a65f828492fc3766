' Shows a full-screen, topmost overlay for picking the screen region to record, and returns the
' choice through DialogResult and Image. Init captures the desktop into _baseImage and uses a
' darkened copy as the background. OnPaint repaints the active rectangle from the undimmed
' capture, so the chosen area looks lit. While the form is disabled, mouse-hook events outline the
' window under the pointer (_selectedWindowRect). A press re-enables the form, and the mouse
' handlers then drag out SelectedImageRect, or move and resize it through size grips, sharing
' _mouseDownPoint, _selectedImageBounds and _sizeGrip. On release, ShowControlBar snaps the size
' and syncs the spinners and combo, whose handlers feed back through MoveSelectedRegionTo.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports Common

Public Class selectRecordRegion

    ''' <summary>
    ''' Direction of the last spinner change, inferred in nudWidth_ValueChanged; it decides whether
    ''' odd sizes are rounded up or down and which way the cursor is nudged.
    ''' </summary>
    Private Enum numericUpDownDirection
        Up
        Down
        Left
        Right
    End Enum


    ''' <summary>
    ''' Applies the localized captions, then lays out the size row with Lang.Layout.Row before
    ''' fixing the right-hand edge of the bar.
    ''' </summary>
    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.Icon = My.Resources.Resources.logo
        Me.lblWidth.Text = Lang.commWidth & ":"
        Me.lblHeight.Text = Lang.commHeight & ":"

        Me.pButtons.Text = Lang.scheduleSelectRegion

        Lang.Layout.Row(Me.lblWidth, Me.nudWidth, Me.lblHeight, Me.nudHeight, Me.cmbResolution, Nothing, Nothing, Nothing)

        ' btnOK is placed 5 px from pBackground's right edge first, because the combo width on the
        ' next line is measured from the button's new Left, leaving a 5 px gap.
        Me.btnOK.Left = Me.pBackground.Width - Me.btnOK.Width - 5
        Me.cmbResolution.Width = Me.btnOK.Left - Me.cmbResolution.Left - 5
    End Sub

    ''' <summary>
    ''' onlySelectRegion only changes the caption and image of btnOK: OK with image 1, or Start with
    ''' image 0. _isInit is raised before InitializeComponent so that designer-set values firing
    ''' ValueChanged or SelectedIndexChanged do nothing; Init lowers it at its end.
    ''' </summary>
    Public Sub New(Optional ByVal onlySelectRegion As Boolean = False)
        _isInit = True
        ' 此调用是设计器所必需的。
        _canFireValueChanged = True
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()
        Init()
        If onlySelectRegion Then
            btnOK.Text = Lang.btnOK
            btnOK.ImageIndex = 1
        Else
            btnOK.Text = Lang.btnStart
            btnOK.ImageIndex = 0
        End If
        ChangeLanguageText()
    End Sub

    ''' <summary>
    ''' The cropped bitmap of the selection, set by DrawLastImage just before a left double-click
    ''' closes the dialog with OK; Nothing until then.
    ''' </summary>
    Public ReadOnly Property Image() As Image
        Get
            Return _image
        End Get
    End Property

    ''' <summary>
    ''' True once a region is committed by mouse release or MoveSelectedRegionTo; it switches the
    ''' mouse handlers from drawing a new rectangle to moving and resizing the existing one.
    ''' </summary>
    Friend Property SelectedImage() As Boolean
        Get
            Return _selectedImage
        End Get
        Set(ByVal value As Boolean)
            _selectedImage = value
        End Set
    End Property

    ''' <summary>
    ''' Grips are recalculated and the form repainted only for a non-empty rectangle. Setting
    ''' Rectangle.Empty, as ResetSelectImage does, leaves the old grip rectangles in the dictionary,
    ''' and the caller must repaint. OnPaint skips grips whenever the width or height is zero.
    ''' </summary>
    Friend Property SelectedImageRect() As Rectangle
        Get
            Return _selectedImageRect
        End Get
        Set(ByVal value As Rectangle)
            _selectedImageRect = value
            If Not _selectedImageRect.IsEmpty Then
                CalCulateSizeGripRect()
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Created on first use and keyed by handle. It is filled by CalCulateSizeGripRect and read by
    ''' the SetSizeGrip hit test and by OnPaint. OnClosing clears and drops it, so a later access
    ''' builds an empty one.
    ''' </summary>
    Friend ReadOnly Property SizeGripRectList() As Dictionary(Of SizeGrip, Rectangle)
        Get
            If _sizeGripRectList Is Nothing Then
                _sizeGripRectList = New Dictionary(Of SizeGrip, Rectangle)()
            End If
            Return _sizeGripRectList
        End Get
    End Property

    ''' <summary>
    ''' Created on first use. The undo handler reads OperateCount and calls UndoOperate,
    ''' ResetSelectImage clears it, and OnClosing disposes it.
    ''' </summary>
    Friend ReadOnly Property OperateManager() As OperateManager
        Get
            If _operateManager Is Nothing Then
                _operateManager = New OperateManager()
            End If
            Return _operateManager
        End Get
    End Property

    Private ReadOnly Property LinePointList() As List(Of Point)
        Get
            If _linePointList Is Nothing Then
                _linePointList = New List(Of Point)(100)
            End If
            Return _linePointList
        End Get
    End Property

    Private ReadOnly Property LinePointHighLightList() As List(Of Point)
        Get
            If _linePointHighLightList Is Nothing Then
                _linePointHighLightList = New List(Of Point)(100)
            End If
            Return _linePointHighLightList
        End Get
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        Cursor = Var.CursorSelect
    End Sub

    ''' <summary>
    ''' Only the left button starts a drag. Before a selection exists, any press anchors a new
    ''' rectangle at the press point. After that, a press counts only if SetSizeGrip, run during the
    ''' preceding hover, found a grip or the interior (All). A press elsewhere is ignored, and
    ''' during a grip drag the control bar is hidden.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Try
            If e.Button = MouseButtons.Left Then
                If SelectedImage Then
                    If _sizeGrip <> SizeGrip.None Then
                        _mouseDown = True
                        _mouseDownPoint = e.Location
                        HideControlBar()
                    End If
                Else
                    _mouseDown = True
                    _mouseDownPoint = e.Location
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' The current point is stored first for the magnifier. While dragging, the rectangle is either
    ''' rebuilt from the anchor or moved and resized by the active grip. While hovering over a
    ''' committed selection, the grip under the pointer is chosen and the cursor is set to match.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Try
            _mousePointCurrent = e.Location
            If _mouseDown Then
                If Not SelectedImage Then
                    SelectedImageRect = GetSelectImageRect(e.Location)
                ElseIf _drawStyle = DrawStyle.None Then
                    ChangeSelctImageRect(e.Location)
                End If
            Else
                If SelectedImage Then
                    If _drawStyle = DrawStyle.None Then
                        SetSizeGrip(e.Location)
                    End If
                Else
                    Cursor = Var.CursorSelect
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The left release commits or finishes an edit, and the right release backs out. For a new
    ''' selection, a click with no movement leaves SelectedImageRect empty, because
    ''' GetSelectImageRect never returns an empty rectangle. In that case the outlined window under
    ''' the pointer becomes the selection. Otherwise the rectangle is rebuilt from the release
    ''' point.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Try
            If e.Button = MouseButtons.Left Then
                If Not SelectedImage Then
                    If SelectedImageRect.IsEmpty Then
                        If _selectedWindowRect.Width > 0 AndAlso _selectedWindowRect.Height > 0 Then
                            SelectedImageRect = _selectedWindowRect
                        End If
                    Else
                        SelectedImageRect = GetSelectImageRect(e.Location)
                    End If

                    If Not SelectedImageRect.IsEmpty Then
                        SelectedImage = True
                        ' From here on, the raw bounds equal the normalized rectangle, so later
                        ' grip drags start from a top-left-origin rectangle.
                        _selectedImageBounds = SelectedImageRect
                        ShowControlBar()
                    End If
                Else
                    _endPoint = e.Location
                    ' Ending a grip or move drag re-syncs the raw bounds to the final rectangle
                    ' and reshows the bar, which may snap the size. The grip is cleared so the
                    ' next press needs a fresh hover hit test.
                    If _sizeGrip <> SizeGrip.None Then
                        _selectedImageBounds = SelectedImageRect
                        ShowControlBar()
                        _sizeGrip = SizeGrip.None
                    End If
                End If
                _mouseDown = False
                _mouseDownPoint = Point.Empty
            ElseIf e.Button = MouseButtons.Right Then
                ' A right release drops an existing selection, or closes the dialog with Cancel
                ' when there is none.
                If SelectedImage Then
                    ResetSelectImage()
                Else
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' A left double-click inside the selection crops it into Image and sets DialogResult to OK,
    ''' which closes the form when it is shown modally. A right double-click outside cancels. Other
    ''' double-clicks are ignored.
    ''' </summary>
    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Try
            Dim insideSelectImage As Boolean = SelectedImageRect.Contains(e.Location)
            If e.Button = MouseButtons.Left Then
                If insideSelectImage Then
                    DrawLastImage()
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            ElseIf e.Button = MouseButtons.Right Then
                If Not insideSelectImage Then
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' Drawing is clipped to the primary screen bounds, and the usage tips go in the
            ' top-left corner. The [#NewLine#] placeholder in the text becomes a CRLF, and the tip
            ' font is created and disposed on each paint.
            g.SetClip(My.Computer.Screen.Bounds)
            Dim howTotips As String = Lang.recordHowtoTips.Replace("[#NewLine#]", vbCrLf)
            Dim tipsFont As New Font(Me.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            g.DrawString(howTotips, tipsFont, Brushes.White, 10, 10)
            tipsFont.Dispose()
            ' A dragged or committed selection wins over the hovered window outline. The selection
            ' gets a thin border plus grips, and the window outline gets a 3 px border without
            ' grips.
            If (SelectedImageRect.Width <> 0 AndAlso SelectedImageRect.Height <> 0) Then
                Dim destRect As Rectangle = SelectedImageRect
                ' The source and destination rectangles are the same, so the pixels are copied 1:1
                ' from the undimmed capture over the darkened background.
                g.DrawImage(_baseImage, destRect, destRect, GraphicsUnit.Pixel)
                DrawImageSizeInfo(g, destRect)

                Using pen As New Pen(Var.borderColorRegion)
                    g.DrawRectangle(pen, destRect)
                    Using brush As New SolidBrush(Var.borderColorRegion)
                        For Each sizeGripRect As Rectangle In SizeGripRectList.Values
                            g.FillRectangle(brush, sizeGripRect)
                        Next
                    End Using
                End Using
            ElseIf (_selectedWindowRect.Width > 0 AndAlso _selectedWindowRect.Height > 0) Then
                Dim destRect As Rectangle = _selectedWindowRect
                g.DrawImage(_baseImage, destRect, destRect, GraphicsUnit.Pixel)
                DrawImageSizeInfo(g, destRect)
                Using pen As New Pen(Var.borderColorRegion, 3)
                    g.DrawRectangle(pen, destRect)
                End Using
            End If
            ' The magnifier shows while the region is still being chosen, and afterwards only
            ' during an edge or corner drag, not while moving the whole selection.
            If Not SelectedImage Then
                DrawMagnifyImageInfo(g)
            ElseIf _sizeGrip <> SizeGrip.All AndAlso _drawStyle = DrawStyle.None AndAlso _mouseDown Then
                DrawMagnifyImageInfo(g)
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The hook is unloaded first, so hook events stop driving a closing form. The helpers are then
    ''' released. Each property would build a fresh instance if it were read again.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        MyBase.OnClosing(e)
        If Not m_MHook Is Nothing Then m_MHook.UnLoadHook()
        Try
            If Not _sizeGripRectList Is Nothing Then
                _sizeGripRectList.Clear()
                _sizeGripRectList = Nothing
            End If
            If Not _operateManager Is Nothing Then
                _operateManager.Dispose()
                _operateManager = Nothing
            End If
            If Not _linePointList Is Nothing Then
                _linePointList.Clear()
                _linePointList = Nothing
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Draws a white on black label of the form "x:y wxh" just above the rectangle's top-left
    ''' corner. If the rectangle is within 3 px of the screen top, the label goes inside, 2 px below
    ''' the top edge. Example: if the rectangle Y is 5 and the text height is 15, then 5-15 is below
    ''' 3, so top becomes 7. Near the right edge the label is pulled left so it ends 3 px before the
    ''' edge. Example: with right 1920, X 1900 and width 80, left becomes 1837.
    ''' </summary>
    Private Sub DrawImageSizeInfo(ByVal g As Graphics, ByVal rect As Rectangle)
        Try
            Dim size As Size = TextRenderer.MeasureText(String.Format("{0}:{1} {2}x{3}", rect.X, rect.Y, rect.Width, rect.Height), Var.imageInfoTextFont)
            Dim screen As Rectangle = System.Windows.Forms.Screen.GetBounds(Me)
            Dim left As Integer = 0
            Dim top As Integer = 0
            If rect.X + size.Width > screen.Right - 3 Then
                left = screen.Right - size.Width - 3
            Else
                left = rect.X + 2
            End If
            If rect.Y - size.Height < screen.Y + 3 Then
                top = rect.Y + 2
            Else
                top = rect.Y - size.Height - 2
            End If
            Dim rectInfo As New Rectangle(left, top, size.Width, size.Height)
            g.FillRectangle(Brushes.Black, rectInfo)
            TextRenderer.DrawText(g, String.Format("{0}:{1} {2}x{3}", rect.X, rect.Y, rect.Width, rect.Height), Var.imageInfoTextFont, rectInfo, Color.White)
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The form covers the screen, so form coordinates match capture coordinates. The undimmed
    ''' capture is first drawn onto a form-sized ARGB bitmap, then SelectedImageRect is cut out of
    ''' it into a new bitmap that becomes Image.
    ''' </summary>
    Private Sub DrawLastImage()
        Try
            ' 创建位图
            Using baseBitmap As New Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                ' 创建绘画表面
                Using baseGraphics As Graphics = Graphics.FromImage(baseBitmap)
                    baseGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
                    baseGraphics.SmoothingMode = SmoothingMode.AntiAlias
                    baseGraphics.DrawImage(_baseImage, Point.Empty)
                    baseGraphics.Flush()
                    ' 截取所选区域
                    Dim image As New Bitmap(SelectedImageRect.Width, SelectedImageRect.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    Dim imageGraphics As Graphics = Graphics.FromImage(image)
                    ' This DrawImage overload copies only the source rectangle, placing the
                    ' selection's top-left at 0,0 of the new bitmap.
                    imageGraphics.DrawImage(baseBitmap, 0, 0, SelectedImageRect, GraphicsUnit.Pixel)
                    imageGraphics.Flush()
                    imageGraphics.Dispose()
                    _image = image
                End Using
            End Using
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Undoes the last recorded operation if there is one. Otherwise it discards the selection, so
    ''' repeated undo ends by returning to window picking.
    ''' </summary>
    Private Sub DrawToolsControlButtonUndoClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.OperateManager.OperateCount > 0 Then
                Me.OperateManager.UndoOperate()
                Me.Invalidate()
            ElseIf Me.SelectedImage Then
                Me.ResetSelectImage()
                Me.Invalidate()
            End If
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    Private Sub DrawToolsControlButtonExitClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub MenuItemReselectClick(ByVal sender As Object, ByVal e As EventArgs)
        If Me.SelectedImage Then
            Me.ResetSelectImage()
        End If
    End Sub


    ''' <summary>
    ''' True while the constructor and Init run; the combo and spinner handlers do nothing while it
    ''' is set. If Init throws before its last line, the flag stays set.
    ''' </summary>
    Private _isInit As Boolean
    ''' <summary>
    ''' Cleared only while ShowControlBar writes the spinners, so that programmatic changes don't
    ''' re-enter nudWidth_ValueChanged.
    ''' </summary>
    Private _canFireValueChanged As Boolean
    ''' <summary>
    ''' Undimmed full-screen capture. It is the source for painting the selection, the magnifier,
    ''' the RGB readout and the final crop.
    ''' </summary>
    Private _baseImage As Image
    Private _image As Image
    Private _mousePointCurrent As Point
    ''' <summary>
    ''' Drag anchor. During grip drags ChangeSelctImageRect advances it to each move point, so every
    ''' move applies only the delta since the previous one.
    ''' </summary>
    Private _mouseDownPoint As Point
    Private _endPoint As Point
    Private _mouseDown As Boolean
    ''' <summary>
    ''' Normalized selection with a top-left origin and a size of at least 1.
    ''' </summary>
    Private _selectedImageRect As Rectangle
    ''' <summary>
    ''' Raw bounds as dragged. While a new drag is in progress, the width or height can be negative,
    ''' for example when dragging up or left of the anchor.
    ''' </summary>
    Private _selectedImageBounds As Rectangle
    Private _selectedImage As Boolean
    ''' <summary>
    ''' Which handle the pointer is over. None means outside the selection, and All means the
    ''' interior, which moves the whole rectangle.
    ''' </summary>
    Private _sizeGrip As SizeGrip = SizeGrip.None
    Private _drawStyle As DrawStyle = DrawStyle.None
    Private _sizeGripRectList As Dictionary(Of SizeGrip, Rectangle)
    Private _operateManager As OperateManager
    Private _linePointList As List(Of Point)
    Private _linePointHighLightList As List(Of Point)
    ''' <summary>
    ''' Mouse hook installed at the end of Init and unloaded in OnClosing. Its events drive window
    ''' outlining and re-enabling while the form is disabled.
    ''' </summary>
    Private m_MHook As MouseHook

    ''' <summary>
    ''' Runs from the constructor, before the form is shown, so the capture taken here contains only
    ''' the desktop. The form is made topmost, borderless and absent from the taskbar, and its
    ''' bounds are set to the screen.
    ''' </summary>
    Private Sub Init()
        Try
            _isInit = True
            TopMost = True
            ShowInTaskbar = False
            pButtons.Visible = False
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Bounds = System.Windows.Forms.Screen.GetBounds(Me)
            ' Without Manual, ShowDialog moves the form to the default place and the bounds are lost.
            StartPosition = FormStartPosition.Manual
            _baseImage = GetDestopImage()
            ' The darkened copy is filled with black at alpha Var.darkImageAlpha and becomes the
            ' static background. OnPaint draws lit areas from the original.
            Dim darkImage As New Bitmap(_baseImage)
            Using g As Graphics = Graphics.FromImage(darkImage)
                Using brush As New SolidBrush(Color.FromArgb(Var.darkImageAlpha, 0, 0, 0))
                    g.FillRectangle(brush, 0, 0, darkImage.Width, darkImage.Height)
                End Using
            End Using
            Me.BackgroundImage = darkImage
            Cursor = Var.CursorSelect

            ' Each configured region text has {width} and {height} replaced by the screen size.
            ' Setting SelectedIndex to 0 raises SelectedIndexChanged, but _isInit is still set, so
            ' the selection is not moved.
            With Me.cmbResolution
                .BeginUpdate()
                .Items.Clear()
                For Each s As String In Config.recordingVideoRegion
                    .Items.Add(s.Replace("{width}", Var.screenWidth).Replace("{height}", Var.screenHeight))
                Next
                .SelectedIndex = 0
                .EndUpdate()
            End With

            ' The spinners are capped at the screen size, and the previous values are seeded so
            ' the first user change can be classified as growing or shrinking.
            nudWidth.Maximum = Var.screenWidth
            nudHeight.Maximum = Var.screenHeight
            previousWidthValue = Convert.ToInt32(nudWidth.Value)
            previousHightValue = Convert.ToInt32(nudHeight.Value)


            ' The form disables itself as soon as it is shown, so it receives no mouse input until
            ' a hook-reported button press re-enables it. Until then the hook handler keeps
            ' outlining the window under the pointer.
            AddHandler Shown, Sub() Enabled = False

            m_MHook = New MouseHook()
            m_MHook.SetHook()
            AddHandler m_MHook.MHookEvent, AddressOf m_MHook_MHookEvent
            _isInit = False
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    Private Function GetDestopImage() As Image
        Return SCapture.FullScreen(False)
    End Function

    ''' <summary>
    ''' Builds raw bounds from the anchor to the current point, stores them and returns the
    ''' normalized rectangle. Example: anchor (200,150) and point (120,100) give raw bounds at
    ''' 200,150 with size -80x-50, which normalize to (120,100,80,50).
    ''' </summary>
    Private Function GetSelectImageRect(ByVal endPoint As Point) As Rectangle
        _selectedImageBounds = Rectangle.FromLTRB(_mouseDownPoint.X, _mouseDownPoint.Y, endPoint.X, endPoint.Y)
        Return ImageBoundsToRect(_selectedImageBounds)
    End Function

    ''' <summary>
    ''' Places eight squares of side Var.sizeGripWidth, each centered on a corner or an edge
    ''' midpoint. Example: for rect (100,100,200,80) with a width of 6, LeftTop is (97,97,6,6), and
    ''' Right is centered at (300,140), giving (297,137,6,6).
    ''' </summary>
    Private Sub CalCulateSizeGripRect()
        Try
            Dim rect As Rectangle = SelectedImageRect
            Dim left As Integer = rect.X
            Dim top As Integer = rect.Y
            Dim centerX As Integer = left + rect.Width \ 2
            Dim centerY As Integer = top + rect.Height \ 2

            With Me.SizeGripRectList
                ' Dictionary.Add throws on a duplicate key, so the old entries must be cleared
                ' before the eight are re-added.
                .Clear()
                .Add(SizeGrip.LeftTop, New Rectangle(CInt(left - Var.sizeGripWidth / 2), CInt(top - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.RightTop, New Rectangle(CInt(rect.Right - Var.sizeGripWidth / 2), CInt(top - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.LeftBottom, New Rectangle(CInt(left - Var.sizeGripWidth / 2), CInt(rect.Bottom - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.RightBottom, New Rectangle(CInt(rect.Right - Var.sizeGripWidth / 2), CInt(rect.Bottom - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.Top, New Rectangle(CInt(centerX - Var.sizeGripWidth / 2), CInt(top - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.Bottom, New Rectangle(CInt(centerX - Var.sizeGripWidth / 2), CInt(rect.Bottom - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.Left, New Rectangle(CInt(left - Var.sizeGripWidth / 2), CInt(centerY - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
                .Add(SizeGrip.Right, New Rectangle(CInt(rect.Right - Var.sizeGripWidth / 2), CInt(centerY - Var.sizeGripWidth / 2), Var.sizeGripWidth, Var.sizeGripWidth))
            End With
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests the pointer against the grips in dictionary order, stopping at the first match.
    ''' Corner grips match only their square. Edge grips also match a 2 px strip along their whole
    ''' edge, minus half a grip width at each end. Example: for rect (100,100,200,80) with a grip
    ''' width of 6, the Top strip is (103,99,194,2). If no grip matches, a point inside the
    ''' selection means All. The cursor is then chosen from the grip.
    ''' </summary>
    Private Sub SetSizeGrip(ByVal point As Point)
        Try
           _sizeGrip = SizeGrip.None
            For Each grip As SizeGrip In SizeGripRectList.Keys
                Dim rect As Rectangle = SizeGripRectList(grip)
                Dim rect1 As Rectangle = rect
                Dim rect2 As Rectangle = SelectedImageRect
                Select Case grip
                    Case SizeGrip.Top
                        rect1 = New Rectangle(CInt(rect2.X + Var.sizeGripWidth / 2), rect2.Y - 1, rect2.Width - Var.sizeGripWidth, 2)
                    Case SizeGrip.Bottom
                        rect1 = New Rectangle(CInt(rect2.X + Var.sizeGripWidth / 2), rect2.Y + rect2.Height - 1, rect2.Width - Var.sizeGripWidth, 2)
                    Case SizeGrip.Left
                        rect1 = New Rectangle(rect2.X - 1, CInt(rect2.Y + Var.sizeGripWidth / 2), 2, rect2.Height - Var.sizeGripWidth)
                    Case SizeGrip.Right
                        rect1 = New Rectangle(rect2.X + rect2.Width - 1, CInt(rect2.Y + Var.sizeGripWidth / 2), 2, rect2.Height - Var.sizeGripWidth)
                End Select
                ' Rectangle.Contains excludes the right and bottom edges, so each strip covers
                ' exactly the 2 px either side of the border line.
                If rect.Contains(point) OrElse rect1.Contains(point) Then
                    _sizeGrip = grip
                    Exit For
                End If
            Next
            If _sizeGrip = SizeGrip.None Then
                If SelectedImageRect.Contains(point) Then
                    _sizeGrip = SizeGrip.All
                End If
            End If
            Select Case _sizeGrip
                Case SizeGrip.LeftTop, SizeGrip.RightBottom
                    Cursor = Cursors.SizeNWSE
                Case SizeGrip.RightTop, SizeGrip.LeftBottom
                    Cursor = Cursors.SizeNESW
                Case SizeGrip.Top, SizeGrip.Bottom
                    Cursor = Cursors.SizeNS
                Case SizeGrip.Right, SizeGrip.Left
                    Cursor = Cursors.SizeWE
                Case SizeGrip.All
                    Cursor = Cursors.SizeAll
                Case Else
                    Cursor = Var.CursorNormal
            End Select
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Edits the raw bounds. All shifts them by the delta since the last move. A grip replaces its
    ''' edges with the pointer coordinate, and may invert the rectangle when dragged past the
    ''' opposite edge. Example: with bounds from left 100 to right 300, dragging the Left grip to x
    ''' 350 gives width -50, which normalizes to X 300 and width 50. Example of a move: bounds
    ''' (100,100,200,80) with anchor (150,120) and pointer (160,125) become (110,105,200,80).
    ''' </summary>
    Private Sub ChangeSelctImageRect(ByVal point As Point)
        Try
            Dim imageBounds As Rectangle = _selectedImageBounds
            Dim left As Integer = imageBounds.Left
            Dim top As Integer = imageBounds.Top
            Dim right As Integer = imageBounds.Right
            Dim bottom As Integer = imageBounds.Bottom
            Dim isOffset As Boolean = False
            Select Case _sizeGrip
                Case SizeGrip.All
                    imageBounds.Offset(point.X - _mouseDownPoint.X, point.Y - _mouseDownPoint.Y)
                    isOffset = True
                Case SizeGrip.LeftTop
                    left = point.X
                    top = point.Y
                Case SizeGrip.RightTop
                    right = point.X
                    top = point.Y
                Case SizeGrip.LeftBottom
                    left = point.X
                    bottom = point.Y
                Case SizeGrip.RightBottom
                    right = point.X
                    bottom = point.Y
                Case SizeGrip.Top
                    top = point.Y
                Case SizeGrip.Bottom
                    bottom = point.Y
                Case SizeGrip.Left
                    left = point.X
                Case SizeGrip.Right
                    right = point.X
            End Select
            If Not isOffset Then
                imageBounds.X = left
                imageBounds.Y = top
                imageBounds.Width = right - left
                imageBounds.Height = bottom - top
            End If
            ' Moving the anchor here makes the next All offset incremental instead of being
            ' measured from the original press.
            _mouseDownPoint = point
            _selectedImageBounds = imageBounds
            SelectedImageRect = ImageBoundsToRect(imageBounds)
            Dim x As Integer = SelectedImageRect.Left
            Dim y As Integer = SelectedImageRect.Top
            Dim w As Integer = SelectedImageRect.Width
            Dim h As Integer = SelectedImageRect.Height
            ' The result is kept on screen by shifting its position only; the size is never
            ' shrunk. Example: on a 1920-wide screen, X 1800 with width 200 becomes X 1720. The
            ' raw bounds keep the unshifted position.
            If x <= 0 Then
                x = 0
            End If
            If y <= 0 Then
                y = 0
            End If
            If x + w >= Var.screenWidth Then
                x = Var.screenWidth - w
            End If
            If y + h >= Var.screenHeight Then
                y = Var.screenHeight - h
            End If
            SelectedImageRect = New Rectangle(x, y, w, h)
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes raw bounds so X and Y are the top-left. The width and height are made absolute
    ''' and at least 1, so even a zero-length drag returns a 1x1 rectangle, never an empty one.
    ''' </summary>
    Private Function ImageBoundsToRect(ByVal bounds As Rectangle) As Rectangle
        Try
            Dim rect As Rectangle = bounds
            Dim left As Integer = 0
            Dim top As Integer = 0
            left = Math.Min(rect.X, rect.Right)
            top = Math.Min(rect.Y, rect.Bottom)
            rect.X = left
            rect.Y = top
            rect.Width = Math.Max(1, Math.Abs(rect.Width))
            rect.Height = Math.Max(1, Math.Abs(rect.Height))
            ' 将会导致 Bug 的边缘位置修正为正确位置
            If rect.Width = Var.screenWidth - 1 Then
                rect.Width = Var.screenWidth
            End If
            If rect.Height = Var.screenHeight - 1 Then
                rect.Height = Var.screenHeight
            End If
            Return rect
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Returns to window-picking mode. The selection, grip, cursor, control bar and undo history
    ''' are all cleared, and the form is disabled so the hook handler resumes outlining windows.
    ''' </summary>
    Private Sub ResetSelectImage()
        Try
            SelectedImage = False
            _selectedImageBounds = Rectangle.Empty
            SelectedImageRect = Rectangle.Empty
            _sizeGrip = SizeGrip.None
            Cursor = Var.CursorNormal
            HideControlBar()
            OperateManager.Clear()
            Enabled = False
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
        ' Kept outside the Try so the repaint still happens when a step above throws.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Works on a copy of the selection. It raises the copy to Var.minVideoRecordSize, then trims
    ''' odd dimensions by 1 to make them even. If anything changed, the selection is resized through
    ''' MoveSelectedRegionTo, which calls back here once more. On that second pass the size is
    ''' already valid, so the recursion stops. Example: with a 100x100 minimum, 301x201 becomes
    ''' 300x200.
    ''' </summary>
    Private Sub ShowControlBar()
        Try
            Dim dockStyle As DrawToolsDockStyle
            Dim helpFlag As Boolean = False
            Dim rect As Rectangle = SelectedImageRect
            If rect.Width < Var.minVideoRecordSize.Width Then
                rect.Width = Var.minVideoRecordSize.Width
                helpFlag = True
            End If
            If rect.Height < Var.minVideoRecordSize.Height Then
                rect.Height = Var.minVideoRecordSize.Height
                helpFlag = True
            End If
            If rect.Width Mod 2 <> 0 Then
                helpFlag = True
                rect.Width -= 1
            End If
            If rect.Height Mod 2 <> 0 Then
                helpFlag = True
                rect.Height -= 1
            End If

            ' The bar is right-aligned to the selection and placed below it if it fits on screen,
            ' otherwise above, and otherwise inside the selection's bottom edge. Example: with
            ' screen bottom 1080, selection bottom 1050, bar height 40 and grip 6, the check
            ' 1050+40+3 is over 1080, so placement above is tried next.
            Dim screen As Rectangle = System.Windows.Forms.Screen.GetBounds(Me)
            Dim left As Integer = CInt(rect.Right - pButtons.Width - Var.sizeGripWidth / 2)
            Dim top As Integer = 0
            dockStyle = DrawToolsDockStyle.None
            If rect.Bottom + pButtons.Height + Var.sizeGripWidth / 2 <= screen.Bottom Then
                top = CInt(rect.Bottom + Var.sizeGripWidth / 2)
                dockStyle = DrawToolsDockStyle.Bottom
            ElseIf rect.Y - pButtons.Height - Var.sizeGripWidth / 2 >= screen.Top Then
                top = CInt(rect.Y - pButtons.Height - Var.sizeGripWidth / 2)
                dockStyle = DrawToolsDockStyle.Top
            Else
                top = CInt(rect.Bottom - pButtons.Height - Var.sizeGripWidth / 2)
                dockStyle = DrawToolsDockStyle.BottomUp
            End If
            pButtons.Location = New Point(left, top)
            pButtons.Visible = True
            If helpFlag Then
                MoveSelectedRegionTo(rect.Size)
            End If
            ' The flag is lowered while the spinners are written, so this programmatic update
            ' doesn't re-run the spinner handler and resize the region again.
            _canFireValueChanged = False
            Me.nudWidth.Value = rect.Width
            Me.nudHeight.Value = rect.Height

            ChangeComboxRegionDisplay(rect.Size)
            _canFireValueChanged = True
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    Private Sub HideControlBar()
        pButtons.Visible = False
    End Sub

    ''' <summary>
    ''' Confines the pointer to the selection, or to the whole screen when reset is true, through
    ''' the native ClipCursor with the rectangle converted to a RECT.
    ''' </summary>
    Private Sub ClipCursor(ByVal reset As Boolean)
        Dim clipRect As System.Drawing.Rectangle
        If reset Then
            clipRect = System.Windows.Forms.Screen.GetBounds(Me)
        Else
            clipRect = Me.SelectedImageRect
        End If
        Dim rc As NativeMethods.RECT = New NativeMethods.RECT(clipRect)
        NativeMethods.ClipCursor(rc)
    End Sub

    ''' <summary>
    ''' The last size the spinner handler applied; it is compared with new values to tell growing
    ''' from shrinking.
    ''' </summary>
    Private previousWidthValue As Integer = 0
    Private previousHightValue As Integer = 0


    ''' <summary>
    ''' Draws a magnifier panel near the pointer. The panel shows an enlarged sample around the
    ''' pointer with a crosshair, the size of the current bounds and the RGB of the pixel under the
    ''' pointer. The bounds are the outlined window, overridden by a non-empty selection. The panel
    ''' is drawn only while the pointer is within those bounds grown by half a grip width on each
    ''' side, and never while moving the whole selection.
    ''' </summary>
    Protected Overridable Sub DrawMagnifyImageInfo(ByVal g As Graphics)
        If _sizeGrip <> SizeGrip.All Then
            Dim bounds As Rectangle
            bounds = _selectedWindowRect
            If SelectedImage Then
                bounds = _selectedImageRect
            End If
            If Not SelectedImageRect.IsEmpty Then
                If SelectedImageRect.Width > 0 AndAlso SelectedImageRect.Height > 0 Then
                    bounds = SelectedImageRect
                End If
            End If
            If bounds.IsEmpty Then
                Return
            End If
            g.SetClip(My.Computer.Screen.Bounds)
            Try
                Dim sizeGripMaxBounds As New Rectangle(CInt(bounds.X - Var.sizeGripWidth / 2), CInt(bounds.Y - Var.sizeGripWidth / 2), bounds.Width + Var.sizeGripWidth, bounds.Height + Var.sizeGripWidth)
                If Not sizeGripMaxBounds.Contains(_mousePointCurrent) Then
                    Return
                End If

                Dim left As Integer = _mousePointCurrent.X + 20
                Dim top As Integer = _mousePointCurrent.Y + 20
                ' The magnified area is square, so its height also uses the sample width. Two text
                ' lines and 6 px of padding are added below it. Example: a 25 px sample at 5x
                ' gives a panel 126 px wide.
                Dim width As Integer = Var.MagnifySize.Width * Var.MagnifyTimes + 1
                Dim height As Integer = Var.MagnifySize.Width * Var.MagnifyTimes + Font.Height * 2 + 6

                If Not bounds.IsEmpty Then
                    ' The panel normally sits 20 px below and right of the pointer, and flips to
                    ' the other side near the right or bottom screen edge. Example: pointer x
                    ' 1850, width 126 and screen 1920 give 1870+126 ≥ 1920, so left becomes 1704.
                    ' If a flip pushes it off the left or top, it returns to the original side.
                    If left + width >= Var.screenWidth Then
                        left = _mousePointCurrent.X - width - 20
                    End If
                    If top + height >= Var.screenHeight Then
                        top = _mousePointCurrent.Y - height - 20
                    End If
                    If left <= 0 Then
                        left = _mousePointCurrent.X + 20
                    End If
                    If top < 0 Then
                        top = _mousePointCurrent.Y + 20
                    End If
                End If
                Using pen As New Pen(Color.Black, 1)
                    Using brush As New SolidBrush(Color.Black)
                        Dim magnifyRect As New Rectangle(left, top, width, height)
                        g.DrawRectangle(pen, magnifyRect)
                        g.FillRectangle(brush, magnifyRect)
                        Using image As New Bitmap(Var.MagnifySize.Width, Var.MagnifySize.Height, Drawing.Imaging.PixelFormat.Format32bppArgb)
                            Using imageGraphics As Graphics = Graphics.FromImage(image)
                                imageGraphics.SetClip(New Rectangle(0, 0, Var.MagnifySize.Width, Var.MagnifySize.Height))
                                ' The capture is drawn shifted so the pointer's pixel lands at the
                                ' sample's center. Example: pointer (500,300) with a 20x20 sample
                                ' draws at (-490,-290), placing screen pixel 500,300 at 10,10.
                                imageGraphics.DrawImage(_baseImage, CInt(-(CDbl(_mousePointCurrent.X) - Var.MagnifySize.Width / 2)), CInt(-(CDbl(_mousePointCurrent.Y) - Var.MagnifySize.Height / 2)))
                            End Using
                            Using magnifyImage As Bitmap = Tools.MagnifyImage(image, Var.MagnifyTimes)
                                g.DrawImage(magnifyImage, left + 1, top + 1)
                            End Using
                        End Using
                        pen.Width = Var.MagnifyTimes - 4
                        pen.Color = Var.borderColorRegion

                        Dim magnifyMouseRect As New Rectangle(left + 1, top + 1, (width - 2), Var.MagnifySize.Width * Var.MagnifyTimes - 2)
                        ' For an even sample size, the center pixel lies just past the midpoint,
                        ' so half a magnified pixel is added to line the crosshair up with it.
                        Dim lineX As Integer = CInt(left + (width + If(Var.MagnifySize.Width Mod 2 = 0, Var.MagnifyTimes, 0)) / 2)
                        Dim lineY As Integer = CInt(top + 2 + (magnifyMouseRect.Height + If(Var.MagnifySize.Height Mod 2 = 0, Var.MagnifyTimes, 0)) / 2)

                        g.DrawLine(pen, lineX, top, lineX, magnifyMouseRect.Bottom)
                        g.DrawLine(pen, left, lineY, left + width, lineY)
                        brush.Color = Color.White
                        Dim c As Color
                        Dim x As Integer = _mousePointCurrent.X
                        Dim y As Integer = _mousePointCurrent.Y
                        ' The hook clamps the pointer to screenWidth and screenHeight inclusive,
                        ' so the coordinates are pulled back by one to keep GetPixel inside the
                        ' capture.
                        If x >= Var.screenWidth Then x = Var.screenWidth - 1
                        If y >= Var.screenHeight Then y = Var.screenHeight - 1
                        c = CType(_baseImage, Bitmap).GetPixel(x, y)
                        Dim sizeinfo As String = String.Format("Size: ({0} x {1})", bounds.Width, bounds.Height)
                        Dim rgbinfo As String = String.Format("RGB: ({0},{1},{2})", c.R, c.G, c.B)
                        g.DrawString(sizeinfo, Font, brush, left + 2, magnifyMouseRect.Bottom + 4)
                        g.DrawString(rgbinfo, Font, brush, left + 2, magnifyMouseRect.Bottom + 4 + Font.Height)
                        pen.Width = 1
                        pen.Color = Color.White
                        g.DrawRectangle(pen, magnifyMouseRect)
                        Dim rect2 As New Rectangle(left + 1, magnifyMouseRect.Bottom, magnifyMouseRect.Width, magnifyRect.Height - magnifyMouseRect.Height - 2)
                        g.DrawRectangle(pen, rect2)
                    End Using
                End Using
            Catch exception As Exception
                Tools.log(exception.ToString())
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Ignores an empty size or one larger than the screen. A toPoint of (0,0), which is also the
    ''' default, means keep the current top-left. The point is then shifted left or up until the
    ''' size fits. Example: on a 1920-wide screen, X 1500 with width 640 becomes X 1280. The result
    ''' is committed as the selection, and the control bar is reshown and re-synced.
    ''' </summary>
    Public Sub MoveSelectedRegionTo(ByVal toSize As Size, Optional ByVal toPoint As Point = Nothing)
        Try
            If Not toSize.IsEmpty AndAlso toSize.Width <= Var.screenWidth AndAlso toSize.Height <= Var.screenHeight Then
                If toPoint.IsEmpty Then
                    toPoint = New Point(SelectedImageRect.X, SelectedImageRect.Y)
                End If
                If toPoint.X + toSize.Width > Var.screenWidth Then
                    toPoint.X = Var.screenWidth - toSize.Width
                End If
                If toPoint.Y + toSize.Height > Var.screenHeight Then
                    toPoint.Y = Var.screenHeight - toSize.Height
                End If
                SelectedImageRect = New Rectangle(toPoint.X, toPoint.Y, toSize.Width, toSize.Height)
                _selectedImageBounds = SelectedImageRect
                SelectedImage = True
                ShowControlBar()
                Invalidate()
            End If
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' 设置Combo 为指定Size，没有找到返回false
    ''' </summary>
    Public Function ChangeComboxRegionDisplay(ByVal size As Size) As Boolean
        ' Scans every item. The literal item "Custom" is remembered as the fallback, and each
        ' other item is parsed with Tools.getRegionSize. The first exact width and height match
        ' wins, and an empty size never matches. If nothing matches, Custom is selected, or
        ' Nothing when no such item exists.
        Try
            Dim width As Integer = size.Width
            Dim height As Integer = size.Height
            Dim found As Boolean = False
            Dim foundItem As Object = Nothing
            Dim customItem As Object = Nothing
            For Each item As Object In cmbResolution.Items
                Dim itemText As String = item.ToString()
                If itemText = "Custom" Then
                    customItem = item
                Else
                    Dim comboRegion As Size = Tools.getRegionSize(itemText)
                    If Not size.IsEmpty Then
                        If width = comboRegion.Width AndAlso height = comboRegion.Height Then
                            foundItem = item
                            found = True
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Changing SelectedItem raises SelectedIndexChanged, whose handler moves the selection
            ' to the chosen item's size when that text parses to a size that fits.
            If Not found Then
                cmbResolution.SelectedItem = customItem
            Else
                cmbResolution.SelectedItem = foundItem
            End If
            Return found
        Catch exception As Exception
            Tools.log(exception.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Outside initialization, moves the selection to the size parsed from the combo text, keeping
    ''' its position unless it must shift to stay on screen. A size that is empty or larger than the
    ''' screen is ignored.
    ''' </summary>
    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        Try
            If Not _isInit Then
                Dim region As Size = Tools.getRegionSize(Me.cmbResolution.Text)
                If Not region.IsEmpty AndAlso region.Width <= Var.screenWidth AndAlso region.Height <= Var.screenHeight Then
                    MoveSelectedRegionTo(region)
                End If
            End If
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The panel and its background get the normal arrow instead of the selection cursor.
    ''' </summary>
    Private Sub pButtons_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pButtons.MouseEnter, pBackground.MouseEnter
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Shared by both spinners. The change direction comes from comparing with the previous values,
    ''' and height comparisons override width ones. An odd result is rounded to even in that
    ''' direction. Example: width 640 to 641 gives Right and becomes 642, while 640 to 639 gives
    ''' Left and becomes 638.
    ''' </summary>
    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged, nudHeight.ValueChanged
        Try
            If Not _isInit AndAlso _canFireValueChanged Then
                Dim width As Integer = CInt(nudWidth.Value)
                Dim height As Integer = CInt(nudHeight.Value)
                ' Up is the default when neither value changed, which rounds any odd value upward.
                Dim arrowDirection As numericUpDownDirection = numericUpDownDirection.Up

                If width > previousWidthValue Then
                    arrowDirection = numericUpDownDirection.Right
                End If
                If width < previousWidthValue Then
                    arrowDirection = numericUpDownDirection.Left
                End If
                If height > previousHightValue Then
                    arrowDirection = numericUpDownDirection.Up
                End If
                If height < previousHightValue Then
                    arrowDirection = numericUpDownDirection.Down
                End If
                Select Case arrowDirection
                    Case numericUpDownDirection.Up, numericUpDownDirection.Right
                        If width Mod 2 <> 0 Then
                            width += 1
                        End If
                        If height Mod 2 <> 0 Then
                            height += 1
                        End If
                    Case numericUpDownDirection.Down, numericUpDownDirection.Left
                        If width Mod 2 <> 0 Then
                            width -= 1
                        End If
                        If height Mod 2 <> 0 Then
                            height -= 1
                        End If
                End Select
                ' A size matching a preset is applied by selecting that combo item, whose handler
                ' moves the region. Any other size is applied directly. ShowControlBar then writes
                ' the rounded values back into the spinners with the flag lowered.
                If Not Me.ChangeComboxRegionDisplay(New Size(width, height)) Then
                    Me.MoveSelectedRegionTo(New Size(width, height))
                    ' Afterwards the real cursor is nudged 2 px in the direction of the change
                    ' through SetCursorPos.
                    Dim realTimeP As Point = Control.MousePosition
                    previousWidthValue = width
                    previousHightValue = height
                    Select Case arrowDirection
                        Case numericUpDownDirection.Up
                            Win32.SetCursorPos(realTimeP.X, realTimeP.Y + 2)
                        Case numericUpDownDirection.Down
                            Win32.SetCursorPos(realTimeP.X, realTimeP.Y - 2)
                        Case numericUpDownDirection.Left
                            Win32.SetCursorPos(realTimeP.X - 2, realTimeP.Y)
                        Case numericUpDownDirection.Right
                            Win32.SetCursorPos(realTimeP.X + 2, realTimeP.Y)
                    End Select
                End If
            End If
        Catch exception As Exception
            Tools.log(exception.ToString())
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub selectRecordRegion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
    End Sub

    ''' <summary>
    ''' A left or right press reported by the hook re-enables the form. A right release discards the
    ''' selection and disables the form again, or cancels when there is no selection. A plain move
    ''' stores the pointer, clamped to 0 through the screen size inclusive, for the magnifier. While
    ''' the form is disabled, each event refreshes the outline of the window under the pointer.
    ''' </summary>
    Private Sub m_MHook_MHookEvent(ByVal sender As Object, ByVal e As MHookEventArgs)
        Try
            If e.MButton = ButtonStatus.LeftDown OrElse e.MButton = ButtonStatus.RightDown Then
                Me.Enabled = True
            ElseIf e.MButton = ButtonStatus.RightUp Then
                If _selectedImage Then
                    Me.ResetSelectImage()
                    Me.Enabled = False
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
            ElseIf e.MButton = ButtonStatus.None Then
                Dim p As New System.Drawing.Point(e.X, e.Y)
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
    ''' Outline of the window under the pointer in form coordinates, clipped to the form. It is
    ''' painted while picking, used by the magnifier, and becomes the selection on a click without a
    ''' drag.
    ''' </summary>
    Private _selectedWindowRect As Rectangle
    Private _selectedWindow As Boolean = False

    ''' <summary>
    ''' Finds the deepest window under the pointer, starting from the desktop's child at that screen
    ''' point. At each level the point is converted to the current window's client coordinates, and
    ''' the child at that point is requested. The descent stops when no child or the same window
    ''' comes back. The point is reloaded from the screen position each pass because ScreenToClient
    ''' converts it in place.
    ''' </summary>
    Private Sub FoundAndDrawWindowRect()
        Try
            Dim point As New Win32.LPPOINT()
            point.X = Control.MousePosition.X
            point.Y = Control.MousePosition.Y
            Dim window As IntPtr = Win32.ChildWindowFromPointEx(Win32.GetDesktopWindow(), point, 3UI)

            If window <> IntPtr.Zero Then
                Dim tmp As IntPtr = window
                While True
                    Win32.ScreenToClient(tmp, point)
                    tmp = Win32.ChildWindowFromPointEx(tmp, point, Win32.CWP_ALL)
                    If tmp = IntPtr.Zero OrElse tmp = window Then
                        Exit While
                    End If
                    window = tmp
                    point.X = Control.MousePosition.X
                    point.Y = Control.MousePosition.Y
                End While
                ' When the window's top is above the screen, the height is taken as the raw bottom
                ' coordinate rather than bottom minus top. Intersecting with the form's display
                ' rectangle then clips the outline to the visible area before it is stored and
                ' repainted.
                Dim rect As New Win32.LPRECT()
                Win32.GetWindowRect(window, rect)
                Dim r As New Rectangle()
                If rect.Top < 0 Then
                    r = New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom)
                Else
                    r = New Rectangle(rect.Left, rect.Top, rect.Right - rect.Left, rect.Bottom - rect.Top)
                End If

                r.Intersect(Me.DisplayRectangle)
                _selectedWindowRect = r
                Me.Invalidate()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

End Class

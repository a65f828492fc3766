Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' The caption frame of the borderless windows: a caption bar (text, the window's icon, minimize,
''' help and close boxes) over the ContainerPanel that holds the window's content. The caption
''' moves, minimizes, closes or hides ContainForm.
''' </summary>
<DefaultEvent("eventHelp"), DefaultProperty("Text")> _
Public Class CaptionFrame

#Region "Declare"
    ''' <summary>Raised when the help box of the caption is clicked.</summary>
    Public Event eventHelp()

    ''' <summary>
    ''' Public so that DisplayRectangle and the content layout can reserve this height above
    ''' ContainerPanel.
    ''' </summary>
    Public Const CaptionHeight As Integer = 24
    Private Const BoxWidth As Integer = 24

    Private Shared ReadOnly CaptionColor As Color = Color.FromArgb(54, 54, 54)
    Private Shared ReadOnly CaptionTextColor As Color = Color.White
    Private Shared ReadOnly BoxHoverColor As Color = Color.FromArgb(84, 84, 84)
    Private Shared ReadOnly BoxPressedColor As Color = Color.FromArgb(30, 30, 30)
    Private Shared ReadOnly CloseHoverColor As Color = Color.FromArgb(200, 40, 40)

    ''' <summary>
    ''' None means no box is under the pointer or pressed.
    ''' </summary>
    Private Enum CaptionBox
        None
        Minimize
        Help
        Close
    End Enum

    ''' <summary>
    ''' May be Nothing. Each use below checks it first.
    ''' </summary>
    Private _containForm As Form = Nothing
    Private _containFormCanClose As Boolean = True
    Private _containFormCanMove As Boolean = True
    Private _containFormHideInsteadOfClose As Boolean = False
    Private _helpBox As Boolean = False
    Private _minimizeBox As Boolean = False

    ''' <summary>
    ''' DrawBox reads these two together: pressed and hovered gives the dark fill, and hovered alone
    ''' gives the hover fill.
    ''' </summary>
    Private _hoverBox As CaptionBox = CaptionBox.None
    Private _pressedBox As CaptionBox = CaptionBox.None
    ''' <summary>
    ''' True from a press on the caption's free area until the button is released or mouse capture
    ''' is lost.
    ''' </summary>
    Private _moving As Boolean = False
    ''' <summary>
    ''' Both starting points are in screen coordinates. e.Location would shift under the pointer as
    ''' the form moves.
    ''' </summary>
    Private _moveMouseStart As Point
    Private _moveFormStart As Point
#End Region

#Region "Properties"
    ''' <summary>The panel under the caption that holds the window's content.</summary>
    <Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ContainerPanel() As Panel
        Get
            Return pContent
        End Get
    End Property

    ''' <summary>The window this caption frames.</summary>
    <Category("Behavior")> _
    Public Property ContainForm() As Form
        Get
            Return _containForm
        End Get
        Set(ByVal value As Form)
            _containForm = value
            ' Repaints the caption because the icon drawn there comes from this form.
            Invalidate(CaptionRectangle)
        End Set
    End Property

    ''' <summary>The close box is shown and closes (or hides) ContainForm.</summary>
    <Category("Behavior"), DefaultValue(True)> _
    Public Property ContainFormCanClose() As Boolean
        Get
            Return _containFormCanClose
        End Get
        Set(ByVal value As Boolean)
            _containFormCanClose = value
            ' Hiding the close box shifts the help and minimize boxes to the right, so the whole
            ' caption is repainted.
            Invalidate(CaptionRectangle)
        End Set
    End Property

    ''' <summary>Dragging the caption moves ContainForm.</summary>
    <Category("Behavior"), DefaultValue(True)> _
    Public Property ContainFormCanMove() As Boolean
        Get
            Return _containFormCanMove
        End Get
        Set(ByVal value As Boolean)
            ' Only read at the start of a drag, so no repaint is needed.
            _containFormCanMove = value
        End Set
    End Property

    ''' <summary>The close box hides ContainForm instead of closing it.</summary>
    <Category("Behavior"), DefaultValue(False)> _
    Public Property ContainFormHideInsteadOfClose() As Boolean
        Get
            Return _containFormHideInsteadOfClose
        End Get
        Set(ByVal value As Boolean)
            _containFormHideInsteadOfClose = value
        End Set
    End Property

    ''' <summary>Shows the help box, which raises eventHelp.</summary>
    <Category("Appearance"), DefaultValue(False)> _
    Public Property HelpBox() As Boolean
        Get
            Return _helpBox
        End Get
        Set(ByVal value As Boolean)
            _helpBox = value
            Invalidate(CaptionRectangle)
        End Set
    End Property

    ''' <summary>Shows the minimize box, which minimizes ContainForm.</summary>
    <Category("Appearance"), DefaultValue(False)> _
    Public Property MinimizeBox() As Boolean
        Get
            Return _minimizeBox
        End Get
        Set(ByVal value As Boolean)
            _minimizeBox = value
            Invalidate(CaptionRectangle)
        End Set
    End Property

    ''' <summary>The caption text.</summary>
    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' OnTextChanged repaints the caption after this.
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>The content area starts under the caption, so ContainerPanel docks below it.</summary>
    Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
        Get
            Dim rect As Rectangle = MyBase.DisplayRectangle
            ' Math.Min keeps the height from going negative. A control 100 high gives content at y
            ' 24 with height 76. A control 10 high gives height 0.
            Dim top As Integer = Math.Min(CaptionHeight, rect.Height)
            Return New Rectangle(rect.X, rect.Y + top, rect.Width, rect.Height - top)
        End Get
    End Property

    Private ReadOnly Property CaptionRectangle() As Rectangle
        Get
            ' Spans the full client width, boxes included.
            Return New Rectangle(0, 0, ClientSize.Width, CaptionHeight)
        End Get
    End Property
#End Region

    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

#Region "Boxes"
    ''' <summary>
    ''' The boxes from the right: close, help, minimize; each is BoxWidth wide and as high as the
    ''' caption. A hidden box takes no place.
    ''' </summary>
    Private Function BoxRectangle(ByVal box As CaptionBox) As Rectangle
        ' Walks leftward from the right edge. With width 300, close and minimize shown and help
        ' hidden, close is 276..300 and minimize is 252..276.
        Dim right As Integer = ClientSize.Width
        For Each b As CaptionBox In New CaptionBox() {CaptionBox.Close, CaptionBox.Help, CaptionBox.Minimize}
            If BoxVisible(b) Then
                If b = box Then Return New Rectangle(right - BoxWidth, 0, BoxWidth, CaptionHeight)
                right -= BoxWidth
            End If
        Next
        ' A hidden box gets an empty rectangle, which contains no point.
        Return Rectangle.Empty
    End Function

    Private Function BoxVisible(ByVal box As CaptionBox) As Boolean
        Select Case box
            Case CaptionBox.Close
                Return _containFormCanClose
            Case CaptionBox.Help
                Return _helpBox
            Case CaptionBox.Minimize
                Return _minimizeBox
        End Select
        ' None, or any other value, counts as not visible.
        Return False
    End Function

    Private Function BoxAt(ByVal location As Point) As CaptionBox
        For Each b As CaptionBox In New CaptionBox() {CaptionBox.Close, CaptionBox.Help, CaptionBox.Minimize}
            ' Checks in the same order as BoxRectangle, so at most one box can match a point.
            If BoxVisible(b) AndAlso BoxRectangle(b).Contains(location) Then Return b
        Next
        Return CaptionBox.None
    End Function

    Private Sub BoxClick(ByVal box As CaptionBox)
        Select Case box
            Case CaptionBox.Close
                ' The flag is checked again here so a click can never close the form when the box
                ' should not be there.
                If _containForm IsNot Nothing AndAlso _containFormCanClose Then
                    If _containFormHideInsteadOfClose Then
                        _containForm.Hide()
                    Else
                        _containForm.Close()
                    End If
                End If
            Case CaptionBox.Minimize
                If _containForm IsNot Nothing Then
                    ' Sets the window state directly, so the form's own minimize box setting does
                    ' not matter.
                    _containForm.WindowState = FormWindowState.Minimized
                End If
            Case CaptionBox.Help
                RaiseEvent eventHelp()
        End Select
    End Sub
#End Region

#Region "Mouse"
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Presses below the caption, on the content, and presses of other buttons are ignored.
        If e.Button <> System.Windows.Forms.MouseButtons.Left OrElse Not CaptionRectangle.Contains(e.Location) Then Return
        _pressedBox = BoxAt(e.Location)
        ' A press on a box never starts a drag. It only marks the box pressed for drawing and for
        ' OnMouseUp.
        If _pressedBox <> CaptionBox.None Then
            Invalidate(CaptionRectangle)
        ElseIf _containFormCanMove AndAlso _containForm IsNot Nothing AndAlso _containForm.WindowState = FormWindowState.Normal Then
            _moving = True
            _moveMouseStart = Control.MousePosition
            _moveFormStart = _containForm.Location
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _moving Then
            If _containForm IsNot Nothing Then
                Dim mouse As Point = Control.MousePosition
                ' The new location is the start location plus the mouse offset. A form at
                ' (100,100), with the mouse moved from (150,110) to (170,130), goes to (120,120).
                _containForm.Location = New Point(_moveFormStart.X + mouse.X - _moveMouseStart.X, _
                                                  _moveFormStart.Y + mouse.Y - _moveMouseStart.Y)
            End If
            ' Hover highlighting is not updated while dragging.
            Return
        End If
        Dim box As CaptionBox = BoxAt(e.Location)
        If box <> _hoverBox Then
            _hoverBox = box
            Invalidate(CaptionRectangle)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Any button release ends a drag.
        _moving = False
        Dim pressed As CaptionBox = _pressedBox
        If pressed <> CaptionBox.None Then
            _pressedBox = CaptionBox.None
            Invalidate(CaptionRectangle)
            ' Acts only if the button is released over the same box. Sliding off the box before
            ' release cancels the click.
            If BoxAt(e.Location) = pressed Then BoxClick(pressed)
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Clears the highlight, since no move event tells that the pointer left the box.
        If _hoverBox <> CaptionBox.None Then
            _hoverBox = CaptionBox.None
            Invalidate(CaptionRectangle)
        End If
    End Sub

    Protected Overrides Sub OnMouseCaptureChanged(ByVal e As System.EventArgs)
        MyBase.OnMouseCaptureChanged(e)
        ' Losing capture, for example to another window, ends the drag. Otherwise later moves over
        ' the caption would still move the form.
        _moving = False
    End Sub
#End Region

#Region "Draw"
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' The caption text is painted by this control, so a text change needs a repaint.
        Invalidate(CaptionRectangle)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
        ' The caption text uses Font, so a font change needs a repaint.
        Invalidate(CaptionRectangle)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim caption As Rectangle = CaptionRectangle
        Using b As New SolidBrush(CaptionColor)
            g.FillRectangle(b, caption)
        End Using

        ' Icon of the window, then the text up to the first box.
        Dim textLeft As Integer = 6
        ' The icon is drawn only when the form would show one itself.
        If _containForm IsNot Nothing AndAlso _containForm.ShowIcon AndAlso _containForm.Icon IsNot Nothing Then
            Try
                ' A 16x16 icon, vertically centred: (24 - 16) \ 2 = 4.
                g.DrawIcon(_containForm.Icon, New Rectangle(4, (CaptionHeight - 16) \ 2, 16, 16))
                ' The text starts right of the icon only when the icon was really drawn.
                textLeft = 24
            Catch
                ' An icon that cannot be drawn leaves the place to the text.
            End Try
        End If
        Dim textRight As Integer = caption.Right
        ' textRight ends at the left edge of the leftmost visible box, so the text never runs
        ' under a box.
        For Each box As CaptionBox In New CaptionBox() {CaptionBox.Close, CaptionBox.Help, CaptionBox.Minimize}
            If BoxVisible(box) Then
                Dim r As Rectangle = BoxRectangle(box)
                textRight = Math.Min(textRight, r.Left)
                DrawBox(g, box, r)
            End If
        Next
        ' Leaves a 4-pixel gap before the boxes. Math.Max keeps the width at zero on a very narrow
        ' caption.
        Dim textRect As New Rectangle(textLeft, 0, Math.Max(0, textRight - textLeft - 4), CaptionHeight)
        TextRenderer.DrawText(g, Text, Font, textRect, CaptionTextColor, _
                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or _
                              TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
    End Sub

    Private Sub DrawBox(ByVal g As Graphics, ByVal box As CaptionBox, ByVal r As Rectangle)
        ' The pressed fill shows only while the pointer is still over the pressed box. Once the
        ' pointer leaves, the box gets no fill until release.
        If box = _pressedBox AndAlso box = _hoverBox Then
            Using b As New SolidBrush(BoxPressedColor)
                g.FillRectangle(b, r)
            End Using
        ElseIf box = _hoverBox AndAlso _pressedBox = CaptionBox.None Then
            ' Only the close box uses the red hover colour.
            Using b As New SolidBrush(If(box = CaptionBox.Close, CloseHoverColor, BoxHoverColor))
                g.FillRectangle(b, r)
            End Using
        End If

        Dim cx As Integer = r.Left + r.Width \ 2
        Dim cy As Integer = r.Top + r.Height \ 2
        ' The close cross switches on anti-aliasing. The old mode is restored at the end, so later
        ' drawing on the same Graphics is unaffected.
        Dim oldMode As SmoothingMode = g.SmoothingMode
        Using pen As New Pen(CaptionTextColor, 1.5F)
            Select Case box
                Case CaptionBox.Close
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.DrawLine(pen, cx - 4, cy - 4, cx + 4, cy + 4)
                    g.DrawLine(pen, cx - 4, cy + 4, cx + 4, cy - 4)
                Case CaptionBox.Minimize
                    g.DrawLine(pen, cx - 5, cy + 4, cx + 5, cy + 4)
                Case CaptionBox.Help
                    ' The bold font is made for this box alone and disposed right after drawing.
                    Using f As New Font(Font.FontFamily, 9.0F, FontStyle.Bold)
                        TextRenderer.DrawText(g, "?", f, r, CaptionTextColor, _
                                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
                    End Using
            End Select
        End Using
        g.SmoothingMode = oldMode
    End Sub
#End Region

End Class

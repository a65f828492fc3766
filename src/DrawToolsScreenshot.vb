Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' The screenshot drawing toolbar: the drawing tools (drawn in the selected colour), the image
''' filter list, undo, clear, save, accept (copy to clipboard or save) and exit. Every button event
''' passes the tool strip as sender.
''' </summary>
Public Class DrawToolsScreenshot

#Region "Events"
    Public Event EventButtonExitClick As EventHandler
    ''' <summary>
    ''' Raised only by the button part of the accept split button; picking a drop-down item changes
    ''' AcceptAction and raises nothing, so the owner reads AcceptAction when this event arrives.
    ''' </summary>
    Public Event EventButtonAcceptClick As EventHandler
    Public Event EventButtonSaveClick As EventHandler
    Public Event EventButtonUndoClick As EventHandler
    ''' <summary>
    ''' Raised after a tool button was toggled; CurrentDrawStyle holds the new tool (None when the
    ''' checked tool was clicked again).
    ''' </summary>
    Public Event EventButtonDrawStyleClick As EventHandler
    Public Event EventButtonClearClick As EventHandler
    ''' <summary>
    ''' Raised with the chosen filter name, "None" removing the filter. The names are the ones
    ''' ImageProcessor.processImage takes.
    ''' </summary>
    Public Event EventButtonImageFilterClick(filterName As String)
#End Region

    ''' <summary>
    ''' Each name is both the menu item's text and its Name, and MenuItemFilterClick sends the Name
    ''' on, so changing a name changes the string ImageProcessor.processImage gets.
    ''' ChangeLanguageText does not touch these items, so they stay untranslated.
    ''' </summary>
    Private Shared ReadOnly _filterNames As String() = {"None", "Grayscale", "Sepia", "Invert", "Brightness", "Contrast", "Saturation", "Hue", "Sharpen", "Pixellate", "Jitter", "Sobel edge detector", "MirrorX", "MirrorY"}

    ''' <summary>
    ''' Changed only by ToggleTool through a click and by ResetDrawStyle; no setter exists, so an
    ''' owner can clear the tool but cannot pick one.
    ''' </summary>
    Private _currentDrawStyle As DrawStyle = DrawStyle.None
    Private _drawToolsDockStyle As DrawToolsDockStyle = DrawToolsDockStyle.None
    Private _acceptAction As Var.ScreenshotAcceptAction = Var.ScreenshotAcceptAction.CopyToClipboard
    Private _selectedColor As Color = Color.Red
    ''' <summary>
    ''' Filled in Init with the six tool buttons. ToggleTool, DrawToolImages and ResetDrawStyle walk
    ''' its keys, so a new tool needs an entry here and a case in MakeToolImage, or its button gets
    ''' a blank transparent picture.
    ''' </summary>
    Private _toolButtons As Dictionary(Of ToolStripButton, DrawStyle)

    Public Sub New()
        ' Must run before Init, which reads the designer's buttons and drop-downs.
        Me.InitializeComponent()
        Init()
    End Sub

    Private Sub Init()
        ' Any failure here is logged and the constructor still returns, leaving whatever steps ran
        ' before it in place.
        Try
            _toolButtons = New Dictionary(Of ToolStripButton, DrawStyle) From {
                {buttonRectangle, DrawStyle.Rectangle}, {buttonEllipse, DrawStyle.Ellipse},
                {buttonArrow, DrawStyle.Arrow}, {buttonText, DrawStyle.Text},
                {buttonLine, DrawStyle.Line}, {buttonHighLight, DrawStyle.HighLight}}
            For Each name As String In _filterNames
                Dim item As New ToolStripMenuItem(name)
                item.Name = name
                ' Every filter item shares one handler, which tells the items apart by Name.
                AddHandler item.Click, AddressOf MenuItemFilterClick
                buttonImageFilter.DropDownItems.Add(item)
            Next
            ChangeLanguageText()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            ' Lang.LanguageChanged is reached through the type, not an instance, so the handler is
            ' removed on Disposed to stop a language change from updating buttons that no longer
            ' exist.
            AddHandler Me.Disposed, Sub() RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            ' Needed for the first pictures: the selectedColor setter returns early when the
            ' colour is unchanged, so setting the default red would never draw them.
            UpdateToolImages()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub ChangeLanguageText()
        buttonRectangle.Text = "Rectangle"
        buttonEllipse.Text = "Ellipse"
        buttonArrow.Text = "Arrow"
        buttonText.Text = Lang.editorText
        buttonLine.Text = "Pen"
        buttonHighLight.Text = "Highlight"
        buttonImageFilter.Text = Lang.veEffect
        buttonUndo.Text = Lang.editorUndo
        buttonClear.Text = Lang.btnClear
        buttonSave.Text = Lang.commSaveAs
        menuItemAcceptCopy.Text = Lang.btnCopyToClipboard
        menuItemAcceptSave.Text = Lang.commSaveAs
        ' Here the exit button is labelled as a cancel, unlike the recording toolbar's close.
        buttonExit.Text = Lang.btnCancel
        ' The accept button's text depends on both the language and AcceptAction, so it is rebuilt
        ' here too.
        UpdateAcceptButton()
    End Sub

#Region "Properties"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CurrentDrawStyle As DrawStyle
        Get
            Return _currentDrawStyle
        End Get
    End Property

    ''' <summary>
    ''' Where the owner placed the toolbar against the selection; the drop-downs open away from
    ''' the selection (upward when the toolbar sits above or inside its bottom edge).
    ''' </summary>
    <DefaultValue(GetType(DrawToolsDockStyle), "None")> _
    Public Property DrawToolsDockStyle As DrawToolsDockStyle
        Get
            Return _drawToolsDockStyle
        End Get
        Set(value As DrawToolsDockStyle)
            _drawToolsDockStyle = value
            Dim direction As ToolStripDropDownDirection = ToolStripDropDownDirection.BelowRight
            ' Only Top and BottomUp open the menus upward; every other value, None included, opens
            ' them below and to the right.
            If value = DrawToolsDockStyle.Top OrElse value = DrawToolsDockStyle.BottomUp Then direction = ToolStripDropDownDirection.AboveRight
            buttonImageFilter.DropDownDirection = direction
            buttonAccept.DropDownDirection = direction
        End Set
    End Property

    ''' <summary>
    ''' What the accept button does: copy to the clipboard or save to a file.
    ''' </summary>
    <DefaultValue(GetType(Var.ScreenshotAcceptAction), "CopyToClipboard")> _
    Public Property AcceptAction As Var.ScreenshotAcceptAction
        Get
            Return _acceptAction
        End Get
        Set(value As Var.ScreenshotAcceptAction)
            _acceptAction = value
            ' No equality check, so setting the same action still refreshes the button's picture,
            ' text and check marks.
            UpdateAcceptButton()
        End Set
    End Property

    ''' <summary>
    ''' The drawing colour; the tool buttons are drawn in it.
    ''' </summary>
    <DefaultValue(GetType(Color), "Red")> _
    Public Property selectedColor As Color
        Get
            Return _selectedColor
        End Get
        Set(value As Color)
            If value = _selectedColor Then Return
            _selectedColor = value
            UpdateToolImages()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Unchecks every tool; CurrentDrawStyle becomes None. No event is raised.
    ''' </summary>
    Public Sub ResetDrawStyle()
        ' Raises no event, so the owner has to bring its own drawing state in line with None
        ' itself.
        _currentDrawStyle = DrawStyle.None
        For Each button As ToolStripButton In _toolButtons.Keys
            button.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every filter in the filter list. No event is raised.
    ''' </summary>
    Public Sub ResetImageFilterChecked()
        ' TryCast lets any non-menu item in the list, such as a separator, pass unchanged.
        For Each item As ToolStripItem In buttonImageFilter.DropDownItems
            Dim menuItem = TryCast(item, ToolStripMenuItem)
            If menuItem IsNot Nothing Then menuItem.Checked = False
        Next
    End Sub

#Region "Buttons"
    Private Sub ToolButtonClick(sender As Object, e As EventArgs) Handles buttonRectangle.Click, buttonEllipse.Click, buttonArrow.Click, buttonText.Click, buttonLine.Click, buttonHighLight.Click
        Try
            ' If the sender is not one of the six tool buttons, the dictionary lookup throws; the
            ' error is logged, _currentDrawStyle keeps its old value, and the event below is still
            ' raised.
            _currentDrawStyle = ToggleTool(_toolButtons, DirectCast(sender, ToolStripButton), _currentDrawStyle)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        RaiseEvent EventButtonDrawStyleClick(toolStrip, e)
    End Sub

    Private Sub MenuItemFilterClick(sender As Object, e As EventArgs)
        Dim clicked = DirectCast(sender, ToolStripMenuItem)
        ' Clearing every check before setting one keeps at most one filter checked; "None" stays
        ' unchecked, so no check mark means no filter.
        ResetImageFilterChecked()
        If clicked.Name <> "None" Then clicked.Checked = True
        ' Raised even when the already-checked filter is clicked again, so the owner may get the
        ' same name twice.
        RaiseEvent EventButtonImageFilterClick(clicked.Name)
    End Sub

    Private Sub buttonUndo_Click(sender As Object, e As EventArgs) Handles buttonUndo.Click
        RaiseEvent EventButtonUndoClick(toolStrip, e)
    End Sub

    Private Sub buttonClear_Click(sender As Object, e As EventArgs) Handles buttonClear.Click
        RaiseEvent EventButtonClearClick(toolStrip, e)
    End Sub

    Private Sub buttonSave_Click(sender As Object, e As EventArgs) Handles buttonSave.Click
        RaiseEvent EventButtonSaveClick(toolStrip, e)
    End Sub

    Private Sub buttonAccept_ButtonClick(sender As Object, e As EventArgs) Handles buttonAccept.ButtonClick
        RaiseEvent EventButtonAcceptClick(toolStrip, e)
    End Sub

    Private Sub menuItemAccept_Click(sender As Object, e As EventArgs) Handles menuItemAcceptCopy.Click, menuItemAcceptSave.Click
        ' Any sender other than the save item counts as the copy item.
        If sender Is menuItemAcceptSave Then
            AcceptAction = Var.ScreenshotAcceptAction.SaveTo
        Else
            AcceptAction = Var.ScreenshotAcceptAction.CopyToClipboard
        End If
    End Sub

    Private Sub buttonExit_Click(sender As Object, e As EventArgs) Handles buttonExit.Click
        RaiseEvent EventButtonExitClick(toolStrip, e)
    End Sub
#End Region

    Private Sub UpdateAcceptButton()
        Try
            ' For example, SaveTo checks the save item, unchecks copy, and gives the button the
            ' save picture and the "save as" text; every other action shows the clipboard.
            Dim save As Boolean = (_acceptAction = Var.ScreenshotAcceptAction.SaveTo)
            menuItemAcceptCopy.Checked = Not save
            menuItemAcceptSave.Checked = save
            buttonAccept.Image = If(save, My.Resources.Resources.save, My.Resources.Resources.clipboard)
            buttonAccept.Text = If(save, Lang.commSaveAs, Lang.btnCopyToClipboard)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Draws each tool's 16x16 picture in the selected colour.
    ''' </summary>
    Private Sub UpdateToolImages()
        Try
            DrawToolImages(_toolButtons, _selectedColor)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checks the clicked tool (or none when it was the checked one) and returns the new tool.
    ''' </summary>
    Friend Shared Function ToggleTool(toolButtons As Dictionary(Of ToolStripButton, DrawStyle), clicked As ToolStripButton, current As DrawStyle) As DrawStyle
        ' The indexer throws if clicked is not a key, so only buttons registered in the dictionary
        ' may be passed.
        Dim style As DrawStyle = toolButtons(clicked)
        ' Clicking the checked tool again turns drawing off.
        If style = current Then style = DrawStyle.None
        For Each button As ToolStripButton In toolButtons.Keys
            ' No key maps to None, so a None result unchecks every button; otherwise exactly the
            ' one button with the new style is checked.
            button.Checked = (toolButtons(button) = style)
        Next
        Return style
    End Function

    Friend Shared Sub DrawToolImages(toolButtons As Dictionary(Of ToolStripButton, DrawStyle), color As Color)
        For Each button As ToolStripButton In toolButtons.Keys
            Dim old As Image = button.Image
            ' The new picture is assigned before the old one is disposed, so the button never
            ' holds a disposed image.
            button.Image = MakeToolImage(toolButtons(button), color)
            If old IsNot Nothing Then old.Dispose()
        Next
    End Sub

    Private Shared Function MakeToolImage(style As DrawStyle, color As Color) As Bitmap
        ' The caller owns the returned bitmap; DrawToolImages disposes it the next time the
        ' pictures are redrawn.
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Every shape is laid out inside the 16x16 square with a 2-pixel pen, so coordinates
            ' stay between 1 and 15.
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using pen As New Pen(color, 2)
                Select Case style
                    Case DrawStyle.Rectangle
                        g.DrawRectangle(pen, 2, 3, 12, 10)
                    Case DrawStyle.Ellipse
                        g.DrawEllipse(pen, 1, 3, 14, 10)
                    Case DrawStyle.Arrow
                        ' Arrow cap sizes are in multiples of the pen width, so the filled head is
                        ' about 6 by 6 pixels with this 2-pixel pen.
                        pen.CustomEndCap = New AdjustableArrowCap(3, 3, True)
                        g.DrawLine(pen, 2, 14, 13, 3)
                    Case DrawStyle.Text
                        Using font As New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold, GraphicsUnit.Pixel)
                            Using brush As New SolidBrush(color)
                                Dim sf As New StringFormat()
                                sf.Alignment = StringAlignment.Center
                                sf.LineAlignment = StringAlignment.Center
                                ' The letter is centred both ways in the full square, which is why
                                ' both alignments are set to Center.
                                g.DrawString("A", font, brush, New RectangleF(0, 0, 16, 16), sf)
                                sf.Dispose()
                            End Using
                        End Using
                    Case DrawStyle.Line
                        g.DrawLines(pen, New Point() {New Point(1, 12), New Point(5, 5), New Point(9, 11), New Point(14, 3)})
                    Case DrawStyle.HighLight
                        ' The highlight picture uses the highlight alpha and a 6-pixel pen, so the
                        ' button shows the same see-through stripe the tool draws.
                        Using highLight As New Pen(Color.FromArgb(Var.highLightColorAlpha, color), 6)
                            g.DrawLine(highLight, 1, 9, 15, 9)
                        End Using
                End Select
            End Using
        End Using
        Return bmp
    End Function

End Class

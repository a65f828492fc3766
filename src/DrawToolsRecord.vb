Imports System.ComponentModel

''' <summary>
''' The drawing toolbar of the recording editor (on the control bar): the drawing tools (drawn in
''' the selected colour), undo, clear and exit. Every button event passes the tool strip as sender.
''' </summary>
Public Class DrawToolsRecord

#Region "Events"
    Public Event EventButtonExitClick As EventHandler
    Public Event EventButtonUndoClick As EventHandler
    ''' <summary>
    ''' Raised after a tool button was toggled; DrawStyle holds the new tool (None when the checked
    ''' tool was clicked again).
    ''' </summary>
    Public Event EventButtonDrawStyleClick As EventHandler
    Public Event EventButtonClearClick As EventHandler
#End Region

    Private _drawStyle As DrawStyle = DrawStyle.None
    Private _selectedColor As Color = Color.Red
    Private _toolButtons As Dictionary(Of ToolStripButton, DrawStyle)

    Public Sub New()
        Me.InitializeComponent()
        Init()
    End Sub

    Private Sub Init()
        Try
            _toolButtons = New Dictionary(Of ToolStripButton, DrawStyle) From {
                {buttonRectangle, DrawStyle.Rectangle}, {buttonEllipse, DrawStyle.Ellipse},
                {buttonArrow, DrawStyle.Arrow}, {buttonText, DrawStyle.Text},
                {buttonLine, DrawStyle.Line}, {buttonHighLight, DrawStyle.HighLight}}
            ChangeLanguageText()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            AddHandler Me.Disposed, Sub() RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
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
        buttonUndo.Text = Lang.editorUndo
        buttonClear.Text = Lang.btnClear
        buttonExit.Text = Lang.btnClose
    End Sub

#Region "Properties"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DrawStyle As DrawStyle
        Get
            Return _drawStyle
        End Get
    End Property

    ''' <summary>
    ''' The drawing colour; the tool buttons are drawn in it.
    ''' </summary>
    <DefaultValue(GetType(Color), "Red")> _
    Public Property SelectedColor As Color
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

#Region "Buttons"
    Private Sub ToolButtonClick(sender As Object, e As EventArgs) Handles buttonRectangle.Click, buttonEllipse.Click, buttonArrow.Click, buttonText.Click, buttonLine.Click, buttonHighLight.Click
        Try
            _drawStyle = DrawToolsScreenshot.ToggleTool(_toolButtons, DirectCast(sender, ToolStripButton), _drawStyle)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
        RaiseEvent EventButtonDrawStyleClick(toolStrip, e)
    End Sub

    Private Sub buttonUndo_Click(sender As Object, e As EventArgs) Handles buttonUndo.Click
        RaiseEvent EventButtonUndoClick(toolStrip, e)
    End Sub

    Private Sub buttonClear_Click(sender As Object, e As EventArgs) Handles buttonClear.Click
        RaiseEvent EventButtonClearClick(toolStrip, e)
    End Sub

    Private Sub buttonExit_Click(sender As Object, e As EventArgs) Handles buttonExit.Click
        RaiseEvent EventButtonExitClick(toolStrip, e)
    End Sub
#End Region

    ''' <summary>
    ''' Draws each tool's 16x16 picture in the selected colour.
    ''' </summary>
    Private Sub UpdateToolImages()
        Try
            DrawToolsScreenshot.DrawToolImages(_toolButtons, _selectedColor)
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

End Class

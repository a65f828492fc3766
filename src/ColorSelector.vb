Imports System.ComponentModel

''' <summary>
''' The colour, line width and font size panel shown beside a drawing toolbar: the current colour,
''' a palette of ColorLabel swatches, and either three line-width buttons or a font-size list.
''' </summary>
Public Class ColorSelector

    ''' <summary>
    ''' Raised whenever SelectedColor changes, from a swatch click or from code.
    ''' </summary>
    Public Event OnColorChanged As EventHandler

    Private Shared ReadOnly _paletteColors As Color() = {
        Color.Black, Color.FromArgb(64, 64, 64), Color.Gray, Color.White,
        Color.Red, Color.Orange, Color.Yellow, Color.Lime,
        Color.DarkRed, Color.Brown, Color.Olive, Color.Green,
        Color.Cyan, Color.Blue, Color.Purple, Color.Magenta}
    Private Shared ReadOnly _lineWidths As Integer() = {2, 4, 6}
    Private Shared ReadOnly _fontSizes As Integer() = {8, 9, 10, 11, 12, 14, 16, 18, 20, 24, 28, 36, 48, 72}

    Private _selectedColor As Color = Color.Red
    Private _lineWidth As Integer = 2
    Private _fontSize As Integer = 12
    Private _drawStyle As DrawStyle = DrawStyle.None
    ''' <summary>
    ''' The line width last chosen for each drawing tool, so each tool keeps its own width.
    ''' </summary>
    Private _styleLineWidth As New Dictionary(Of DrawStyle, Integer)
    Private _updating As Boolean = False

    Public Sub New()
        Me.InitializeComponent()
        Init()
    End Sub

    Private Sub Init()
        Try
            ChangeLanguageText()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            AddHandler Me.Disposed, Sub() RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            ' Two rows of eight swatches.
            For i As Integer = 0 To _paletteColors.Length - 1
                Dim swatch As New ColorLabel(_paletteColors(i))
                swatch.Size = New Size(16, 16)
                swatch.Location = New Point((i Mod 8) * 18, (i \ 8) * 17)
                swatch.Cursor = Cursors.Hand
                AddHandler swatch.Click, AddressOf SwatchClick
                panelColors.Controls.Add(swatch)
            Next
            radioLineSmall.Tag = _lineWidths(0)
            radioLineMedium.Tag = _lineWidths(1)
            radioLineLarge.Tag = _lineWidths(2)
            _updating = True
            For Each size As Integer In _fontSizes
                comboFontSize.Items.Add(size)
            Next
            comboFontSize.SelectedItem = _fontSize
            _updating = False
            _styleLineWidth(DrawStyle.HighLight) = _lineWidths(2)
            UpdateColorImages()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub ChangeLanguageText()
        labelFontSize.Text = Lang.commSize
        toolTip.SetToolTip(comboFontSize, Lang.commSize)
        toolTip.SetToolTip(radioLineSmall, _lineWidths(0).ToString())
        toolTip.SetToolTip(radioLineMedium, _lineWidths(1).ToString())
        toolTip.SetToolTip(radioLineLarge, _lineWidths(2).ToString())
    End Sub

#Region "Properties"
    <DefaultValue(GetType(Color), "Red")> _
    Public Property SelectedColor As Color
        Get
            Return _selectedColor
        End Get
        Set(value As Color)
            If value = _selectedColor Then Return
            _selectedColor = value
            UpdateColorImages()
            RaiseEvent OnColorChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Pen width in pixels for the shape tools; setting it checks the matching width button.
    ''' </summary>
    <DefaultValue(2)> _
    Public Property LineWidth As Integer
        Get
            Return _lineWidth
        End Get
        Set(value As Integer)
            If value <= 0 Then Return
            _lineWidth = value
            _styleLineWidth(_drawStyle) = value
            _updating = True
            radioLineSmall.Checked = (value = CInt(radioLineSmall.Tag))
            radioLineMedium.Checked = (value = CInt(radioLineMedium.Tag))
            radioLineLarge.Checked = (value = CInt(radioLineLarge.Tag))
            _updating = False
        End Set
    End Property

    <DefaultValue(12)> _
    Public Property FontSize As Integer
        Get
            Return _fontSize
        End Get
        Set(value As Integer)
            If value <= 0 Then Return
            _fontSize = value
            _updating = True
            If Not comboFontSize.Items.Contains(value) Then comboFontSize.Items.Add(value)
            comboFontSize.SelectedItem = value
            _updating = False
        End Set
    End Property

    ''' <summary>
    ''' The tool the panel serves; switching tools brings back that tool's last line width.
    ''' </summary>
    <DefaultValue(GetType(DrawStyle), "None")> _
    Public Property DrawStyle As DrawStyle
        Get
            Return _drawStyle
        End Get
        Set(value As DrawStyle)
            _drawStyle = value
            If _styleLineWidth.ContainsKey(value) Then LineWidth = _styleLineWidth(value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Shows the line-width buttons (shape, pen and highlight tools).
    ''' </summary>
    Public Sub ChangeToLineWidthStyle()
        panelFontSize.Visible = False
        panelLineWidth.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the font-size list (text tool).
    ''' </summary>
    Public Sub ChangeToFontStyle()
        panelLineWidth.Visible = False
        panelFontSize.Visible = True
    End Sub

    Private Sub SwatchClick(sender As Object, e As EventArgs)
        Try
            SelectedColor = DirectCast(sender, ColorLabel).BackColor
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub radioLine_CheckedChanged(sender As Object, e As EventArgs) Handles radioLineSmall.CheckedChanged, radioLineMedium.CheckedChanged, radioLineLarge.CheckedChanged
        If _updating Then Return
        Dim radio = DirectCast(sender, RadioButton)
        If radio.Checked Then LineWidth = CInt(radio.Tag)
    End Sub

    Private Sub comboFontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFontSize.SelectedIndexChanged
        If _updating OrElse comboFontSize.SelectedItem Is Nothing Then Return
        _fontSize = CInt(comboFontSize.SelectedItem)
    End Sub

    ''' <summary>
    ''' Repaints the current-colour swatch and the width buttons' lines in the selected colour.
    ''' </summary>
    Private Sub UpdateColorImages()
        Try
            labelCurrentColor.BackColor = _selectedColor
            For Each radio As RadioButton In New RadioButton() {radioLineSmall, radioLineMedium, radioLineLarge}
                Dim old As Image = radio.Image
                Dim bmp As New Bitmap(26, 16)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Using pen As New Pen(_selectedColor, CInt(radio.Tag))
                        g.DrawLine(pen, 2, 8, 24, 8)
                    End Using
                End Using
                radio.Image = bmp
                If old IsNot Nothing Then old.Dispose()
            Next
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

End Class

Imports System.ComponentModel

Namespace ZenvitorRangeBar
    ''' <summary>The mark of ApowersoftRangeBar that the mouse moves (none between drags).</summary>
    Public Enum ActiveMarkType
        ''' <summary>
        ''' ActiveMarkDirection holds this value between drags. OnMouseUp sets it back to none, and
        ''' OnMouseMove ignores the pointer while it holds.
        ''' </summary>
        none
        left
        right
    End Enum
End Namespace

''' <summary>
''' A range bar: the part from RangeMinimum to RangeMaximum of TotalMinimum..TotalMaximum is
''' filled with InnerColor between two marks. Dragging a mark moves that end, raising
''' RangeChanging while it moves and RangeChanged when it is let go (ActiveMarkDirection tells
''' which one). Setting the values raises nothing. It is drawn across (horizontal), with
''' DivisionNum ticks below the bar.
''' </summary>
<DefaultEvent("RangeChanged")> _
Public Class ApowersoftRangeBar
    Inherits Control

    Public Enum RangeBarOrientation
        horizontal
        vertical
    End Enum

    Public Enum TopBottomOrientation
        top
        bottom
        both
    End Enum

    ''' <summary>
    ''' Raised only from OnMouseUp, once per drag. It is raised even when the press moved neither
    ''' mark. The property setters never raise it.
    ''' </summary>
    Public Event RangeChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from MoveMark each time the dragged mark's value really changes. A drag that keeps
    ''' landing on the same value raises it once at most, or not at all.
    ''' </summary>
    Public Event RangeChanging(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' The four values are stored as they are set. Nothing here reorders them or keeps the range
    ''' inside the total. XOf clamps values only when it turns them into positions.
    ''' </summary>
    Private _totalMin As Integer = 0
    Private _totalMax As Integer = 100
    Private _rangeMin As Integer = 0
    Private _rangeMax As Integer = 100
    ''' <summary>
    ''' Width of each mark in pixels. The bar is inset by half of it on both sides, so a mark
    ''' centred on either end stays inside the control.
    ''' </summary>
    Private Const MarkWidth As Integer = 8

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>
    ''' Kept out of the designer and out of serialization because it only describes a drag in
    ''' progress.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ActiveMarkDirection As ZenvitorRangeBar.ActiveMarkType = ZenvitorRangeBar.ActiveMarkType.none
    Public Property Orientation As RangeBarOrientation = RangeBarOrientation.horizontal
    Public Property ScaleOrientation As TopBottomOrientation = TopBottomOrientation.bottom
    Public Property DivisionNum As Integer = 10
    Public Property HeightOfBar As Integer = 8
    Public Property HeightOfMark As Integer = 20
    Public Property HeightOfTick As Integer = 3
    Public Property InnerColor As Color = Color.DarkOrange

    Public Property TotalMinimum As Integer
        Get
            Return _totalMin
        End Get
        Set(ByVal value As Integer)
            _totalMin = value
            Invalidate()
        End Set
    End Property

    Public Property TotalMaximum As Integer
        Get
            Return _totalMax
        End Get
        Set(ByVal value As Integer)
            _totalMax = value
            Invalidate()
        End Set
    End Property

    Public Property RangeMinimum As Integer
        Get
            Return _rangeMin
        End Get
        Set(ByVal value As Integer)
            _rangeMin = value
            Invalidate()
        End Set
    End Property

    Public Property RangeMaximum As Integer
        Get
            Return _rangeMax
        End Get
        Set(ByVal value As Integer)
            _rangeMax = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The x of a value on the bar (the marks' centres run from MarkWidth/2 to Width-MarkWidth/2).</summary>
    Private Function XOf(ByVal value As Integer) As Integer
        ' An empty or reversed total range would divide by zero or flip the scale. Every value
        ' then maps to the left end.
        If _totalMax <= _totalMin Then Return MarkWidth \ 2
        Dim v As Integer = Math.Max(_totalMin, Math.Min(_totalMax, value))
        ' Example with Width 208, total 0..100 and value 25: 4 + CInt(200 * 25 / 100) = 54. The
        ' division is floating-point and CInt rounds the result.
        Return MarkWidth \ 2 + CInt((Width - MarkWidth) * (v - _totalMin) / (_totalMax - _totalMin))
    End Function

    Private Function ValueOf(ByVal x As Integer) As Integer
        ' With no pixels of travel there is no scale. This also avoids dividing by zero or a
        ' negative width.
        If Width <= MarkWidth Then Return _totalMin
        ' This is the inverse of XOf. With Width 208, total 0..100 and x = 54: 0 + CInt(50 * 100 /
        ' 200) = 25. The result is clamped, so a press beyond either end gives that end's value.
        Dim v As Integer = _totalMin + CInt((x - MarkWidth \ 2) * (_totalMax - _totalMin) / (Width - MarkWidth))
        Return Math.Max(_totalMin, Math.Min(_totalMax, v))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        ' The bar is centred vertically but never starts above the top edge.
        Dim barTop As Integer = Math.Max(0, (Height - HeightOfBar) \ 2)
        g.FillRectangle(Brushes.White, MarkWidth \ 2, barTop, Width - MarkWidth, HeightOfBar)
        ' One pixel narrower than the fill, because DrawRectangle covers width + 1 pixels.
        g.DrawRectangle(Pens.Gray, MarkWidth \ 2, barTop, Width - MarkWidth - 1, HeightOfBar)
        Dim x1 As Integer = XOf(_rangeMin)
        Dim x2 As Integer = XOf(_rangeMax)
        Using inner As New SolidBrush(InnerColor)
            ' The fill starts one pixel below the outline's top. Math.Max keeps the width at zero
            ' when RangeMaximum was set below RangeMinimum.
            g.FillRectangle(inner, x1, barTop + 1, Math.Max(0, x2 - x1), HeightOfBar - 1)
        End Using
        If DivisionNum > 0 Then
            ' Draws DivisionNum + 1 ticks, one at each end. With DivisionNum 10 and Width 208,
            ' they run from x 4 to x 203, about 19.9 pixels apart.
            For i As Integer = 0 To DivisionNum
                Dim x As Integer = MarkWidth \ 2 + CInt((Width - MarkWidth - 1) * i / DivisionNum)
                g.DrawLine(Pens.Gray, x, barTop + HeightOfBar + 1, x, barTop + HeightOfBar + 1 + HeightOfTick)
            Next
        End If
        Dim markTop As Integer = Math.Max(0, (Height - HeightOfMark) \ 2)
        For Each x As Integer In New Integer() {x1, x2}
            ' Each mark is centred on its value's x. Its height is cut to the control's height.
            Dim mark As New Rectangle(x - MarkWidth \ 2, markTop, MarkWidth - 1, Math.Min(HeightOfMark, Height) - 1)
            g.FillRectangle(Brushes.DimGray, mark)
            g.DrawRectangle(Pens.Black, mark)
        Next
    End Sub

    ''' <summary>The nearer mark is taken (the right one when they lie on each other and the press is right of them).</summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim x1 As Integer = XOf(_rangeMin)
        Dim x2 As Integer = XOf(_rangeMax)
        ' Equal distances pick the right mark. When both marks lie on each other, a press left of
        ' them takes the left mark. Otherwise MoveMark would clamp the right mark at RangeMinimum,
        ' and the pair could not be dragged left.
        If Math.Abs(e.X - x1) < Math.Abs(e.X - x2) OrElse (x1 = x2 AndAlso e.X < x1) Then
            ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.left
        Else
            ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.right
        End If
        ' The press itself already moves the chosen mark to the pointer.
        MoveMark(e.X)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Only a move with the left button held moves a mark. After release the mark type is none,
        ' so moves do nothing.
        If e.Button = MouseButtons.Left AndAlso ActiveMarkDirection <> ZenvitorRangeBar.ActiveMarkType.none Then MoveMark(e.X)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' A release with no drag in progress, such as after a right-button press, raises nothing.
        If ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.none Then Exit Sub
        RaiseEvent RangeChanged(Me, EventArgs.Empty)
        ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.none
    End Sub

    ''' <summary>The active mark goes to x, no further than the other mark.</summary>
    Private Sub MoveMark(ByVal x As Integer)
        Dim v As Integer = ValueOf(x)
        If ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.left Then
            ' The left mark stops at the right mark's value. Example: with RangeMaximum 60, a
            ' pointer value of 75 gives 60.
            v = Math.Min(v, _rangeMax)
            ' An unchanged value neither repaints nor raises RangeChanging.
            If v = _rangeMin Then Exit Sub
            _rangeMin = v
        Else
            v = Math.Max(v, _rangeMin)
            If v = _rangeMax Then Exit Sub
            _rangeMax = v
        End If
        Invalidate()
        ' Raised after the field is updated, so handlers already read the new value.
        RaiseEvent RangeChanging(Me, EventArgs.Empty)
    End Sub

End Class

Imports System.ComponentModel

''' <summary>
''' Picks one of nine places (Var.Position) on a 3 x 3 grid: corners, sides' middles and the
''' centre. Clicking a cell chooses it; the chosen cell is filled.
''' </summary>
<DefaultProperty("Position")> _
Public Class ctlPosition
    Inherits Control

    Private _position As Var.Position = Var.Position.TopLeft

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    <DefaultValue(GetType(Var.Position), "TopLeft")> _
    Public Property Position As Var.Position
        Get
            Return _position
        End Get
        Set(ByVal value As Var.Position)
            _position = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The cell of a position: column Position Mod 3, row Position \ 3.</summary>
    Private Function CellRectangle(ByVal position As Integer) As Rectangle
        Dim w As Integer = (Width - 1) \ 3
        Dim h As Integer = (Height - 1) \ 3
        Return New Rectangle((position Mod 3) * w, (position \ 3) * h, w, h)
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        For i As Integer = 0 To 8
            If CellRectangle(i).Contains(e.Location) Then Position = CType(i, Var.Position)
        Next
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(Color.White)
        For i As Integer = 0 To 8
            Dim r As Rectangle = CellRectangle(i)
            If i = _position Then e.Graphics.FillRectangle(Brushes.SteelBlue, r)
            e.Graphics.DrawRectangle(Pens.Gray, r)
        Next
    End Sub

End Class

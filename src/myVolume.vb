''' <summary>
''' The players' volume bar: ten steps (Value 0 to 10), filled up to Value. Clicking or dragging
''' sets Value and raises Scroll, as on the position bar it is made from.
''' </summary>
Public Class myVolume
    Inherits ctl_player_trackbar

    Public Const Maximum As Integer = 10

    Public Sub New()
        Max = Maximum
        Value = Maximum
    End Sub

End Class

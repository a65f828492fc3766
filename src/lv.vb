''' <summary>
''' The recordings list: a ListView that paints double-buffered, so that refreshing the rows
''' (sizes, durations) does not flicker.
''' </summary>
Public Class lv
    Inherits System.Windows.Forms.ListView

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class

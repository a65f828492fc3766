Namespace Zenvitor

    ''' <summary>
    ''' The part of the file that is kept, in whole seconds from StartTime to EndTime. Not Enabled
    ''' means the whole file. The two pickers' values are the full range Video Edit started with
    ''' (its Reset goes back to them).
    ''' </summary>
    Public Class TrimInfo
        Public Property Enabled As Boolean = False
        Public Property StartTime As Integer = 0
        Public Property EndTime As Integer = 0
        Public Property StartTime_DateTimePicker As Date
        Public Property EndTime_DateTimePicker As Date
    End Class

End Namespace

Namespace Zenvitor

    ''' <summary>
    ''' Picture settings from -100 to 100 (0 leaves the picture as it is) and the sound's delay
    ''' against the picture in seconds.
    ''' </summary>
    Public Class EffectInfo
        Public Property Enabled As Boolean = False
        Public Property Brightness As Integer = 0
        Public Property Contrast As Integer = 0
        Public Property Saturation As Integer = 0
        Public Property AudioDelay As Decimal = 0
    End Class

End Namespace

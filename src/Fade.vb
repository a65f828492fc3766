''' <summary>
''' Values the fading windows share.
''' </summary>
Public Module Fade

    ''' <summary>
    ''' How much the opacity changes on each tick of a fade.
    ''' </summary>
    Public Const OpacityStep As Double = 0.1

    Public Const OpacityMax As Double = 1.0

End Module

Namespace Zenvitor

    ''' <summary>
    ''' The sound of a file: with Enable off it is left out.
    ''' </summary>
    Public Class AudioInfo
        Public Property Enable As Boolean = True
    End Class

End Namespace

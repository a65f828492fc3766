Namespace Zenvitor

    ''' <summary>
    ''' The part of the picture that is kept (in video pixels). Not Enabled means the whole picture.
    ''' </summary>
    Public Class CropInfo
        Public Property Enabled As Boolean = False
        Public Property Left As Integer = 0
        Public Property Top As Integer = 0
        Public Property Width As Integer = 0
        Public Property Height As Integer = 0
    End Class

End Namespace

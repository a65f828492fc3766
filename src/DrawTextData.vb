''' <summary>
''' The data of a DrawText mark: the text, its font and the rectangle it is drawn in. A text
''' mark is added empty and not Completed, and is filled in when the text box is left.
''' </summary>
Public Class DrawTextData

    Private _text As String
    Private _font As Font
    Private _textRect As Rectangle
    Private _completed As Boolean

    Public Sub New(ByVal text As String, ByVal font As Font, ByVal textRect As Rectangle)
        _text = text
        _font = font
        _textRect = textRect
        _completed = False
    End Sub

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal value As Font)
            _font = value
        End Set
    End Property

    Public Property TextRect() As Rectangle
        Get
            Return _textRect
        End Get
        Set(ByVal value As Rectangle)
            _textRect = value
        End Set
    End Property

    Public Property Completed() As Boolean
        Get
            Return _completed
        End Get
        Set(ByVal value As Boolean)
            _completed = value
        End Set
    End Property

End Class

''' <summary>
''' One mark drawn on a selection. Data holds a Rectangle (DrawRectangle, DrawEllipse),
''' a Point() (DrawArrow: start and end; DrawLine, HighLight: the path) or a DrawTextData
''' (DrawText).
''' </summary>
Public Class OperateObject

    Private _operateType As OperateType
    Private _color As Color
    Private _lineWidth As Integer
    Private _data As Object

    Public Sub New(ByVal operateType As OperateType, ByVal color As Color, ByVal data As Object, ByVal lineWidth As Integer)
        _operateType = operateType
        _color = color
        _data = data
        _lineWidth = lineWidth
    End Sub

    Public Property OperateType() As OperateType
        Get
            Return _operateType
        End Get
        Set(ByVal value As OperateType)
            _operateType = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            _color = value
        End Set
    End Property

    Public Property LineWidth() As Integer
        Get
            Return _lineWidth
        End Get
        Set(ByVal value As Integer)
            _lineWidth = value
        End Set
    End Property

    Public Property Data() As Object
        Get
            Return _data
        End Get
        Set(ByVal value As Object)
            _data = value
        End Set
    End Property

End Class

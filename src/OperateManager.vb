''' <summary>
''' The marks drawn on a selection, in drawing order. UndoOperate takes back the last one.
''' </summary>
Public Class OperateManager
    Implements IDisposable

    Private _operateList As List(Of OperateObject)
    Private _disposed As Boolean = False

    Public Sub New()
        _operateList = New List(Of OperateObject)()
    End Sub

    Public ReadOnly Property OperateList() As List(Of OperateObject)
        Get
            Return _operateList
        End Get
    End Property

    Public ReadOnly Property OperateCount() As Integer
        Get
            Return _operateList.Count
        End Get
    End Property

    ''' <summary>Adds a mark. lineWidth is not used by DrawText marks.</summary>
    Public Sub AddOperate(ByVal operateType As OperateType, ByVal color As Color, ByVal data As Object, Optional ByVal lineWidth As Integer = 1)
        _operateList.Add(New OperateObject(operateType, color, data, lineWidth))
    End Sub

    ''' <summary>Takes back the last mark (undo).</summary>
    Public Sub UndoOperate()
        If _operateList.Count > 0 Then
            _operateList.RemoveAt(_operateList.Count - 1)
        End If
    End Sub

    Public Sub Clear()
        _operateList.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _disposed Then
            _operateList.Clear()
            _disposed = True
        End If
        GC.SuppressFinalize(Me)
    End Sub

End Class

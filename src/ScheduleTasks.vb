''' <summary>
''' Scheduled recording tasks. Scheduling is not part of this program yet: the main window only
''' keeps a reference to the closest task.
''' </summary>
Namespace ScheduleTasks

    Public Class clsTasks
    End Class

End Namespace

''' <summary>
''' What a scheduled task does when its time comes.
''' </summary>
Public Delegate Sub delegateDoSomething()

' Reports whether this process is the first to create its named mutex, holding that mutex until
' ReleaseMutex closes it.
Imports System.Threading

Public Class SingleInstance

    Public Shared Property Mutex As Mutex = Nothing

    Public Shared Function CreateMutex() As Boolean
        Dim result As Boolean = False
        Try
            ' The name is the entry assembly's full name; result turns True only if this call
            ' created the mutex, and any exception leaves it False.
            Mutex = New Mutex(True, Reflection.Assembly.GetEntryAssembly.FullName, result)
        Catch ex As Exception
        End Try
        Return result
    End Function

    Public Shared Sub ReleaseMutex()
        Try
            If Mutex IsNot Nothing Then Mutex.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class

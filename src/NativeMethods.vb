Imports System.Runtime.InteropServices

''' <summary>
''' user32 ClipCursor, which keeps the cursor inside a rectangle. It does not exist under Mono
''' (DllNotFoundException); the callers catch.
''' </summary>
Public Class NativeMethods

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer

        Public Sub New(ByVal rect As Rectangle)
            Me.Left = rect.Left
            Me.Top = rect.Top
            Me.Right = rect.Right
            Me.Bottom = rect.Bottom
        End Sub
    End Structure

    <DllImport("user32.dll")>
    Public Shared Function ClipCursor(ByRef lpRect As RECT) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    ''' <summary>With IntPtr.Zero, the cursor is free again.</summary>
    <DllImport("user32.dll")>
    Public Shared Function ClipCursor(ByVal lpRect As IntPtr) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

End Class

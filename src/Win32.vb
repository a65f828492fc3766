Imports System.Runtime.InteropServices

''' <summary>
''' user32 calls used to find the window under the cursor and to move the cursor. They do not
''' exist under Mono (DllNotFoundException); the callers catch.
''' </summary>
Public Class Win32

    ''' <summary>ChildWindowFromPointEx flag: skip no child windows.</summary>
    Public Const CWP_ALL As UInteger = 0UI

    <StructLayout(LayoutKind.Sequential)>
    Public Structure LPPOINT
        Public X As Integer
        Public Y As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure LPRECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <DllImport("user32.dll")>
    Public Shared Function ChildWindowFromPointEx(ByVal hWndParent As IntPtr, ByVal pt As LPPOINT, ByVal uFlags As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetDesktopWindow() As IntPtr
    End Function

    <DllImport("user32.dll")>
    Public Shared Function ScreenToClient(ByVal hWnd As IntPtr, ByRef lpPoint As LPPOINT) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As LPRECT) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("user32.dll")>
    Public Shared Function SetCursorPos(ByVal X As Integer, ByVal Y As Integer) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

End Class

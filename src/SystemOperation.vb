' Ends the Windows session (log off, shut down or reboot) through ExitWindowsEx after enabling the
' shutdown privilege on this process's token. Each public method runs the same sequence: open the
' token for query and privilege adjustment, look up the privilege's LUID, enable it with
' AdjustTokenPrivileges, close the token handle, then call ExitWindowsEx with its own flag. The
' intermediate results are overwritten in ret, so each method returns only what ExitWindowsEx
' reports.
Imports System.Runtime.InteropServices

Public Class SystemOperation
    ' import user32.dll - ExitWindowsEx
    ' import advapi32.dll - AdjustTokenPrivileges,LookupPrivilegeValue,OpenProcessToken 
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Private Structure TokPriv1Luid
        ''' <summary>
        ''' Laid out as a TOKEN_PRIVILEGES holding one entry: Count is the number of entries, Luid
        ''' the 64-bit privilege identifier and Attr its attribute flags; Pack 1 keeps them
        ''' contiguous at 4 + 8 + 4 = 16 bytes.
        ''' </summary>
        Public Count As Integer
        Public Luid As Long
        Public Attr As Integer
    End Structure

    ''' <summary>
    ''' Returns a pseudo-handle for the current process, which is why only the token handle is
    ''' closed afterwards.
    ''' </summary>
    <DllImport("kernel32.dll", ExactSpelling:=True)>
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    ''' <summary>
    ''' acc is the requested access mask; on success phtok receives the token handle that the caller
    ''' must close.
    ''' </summary>
    Private Declare Auto Function OpenProcessToken Lib "advapi32.dll" (
                            ByVal h As IntPtr,
                            ByVal acc As Integer,
                            ByRef phtok As IntPtr) As Boolean

    ''' <summary>
    ''' A Nothing host looks the name up on the local system; pluid receives the LUID.
    ''' </summary>
    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function LookupPrivilegeValue(
                            ByVal host As String,
                            ByVal name As String,
                            ByRef pluid As Long) As Boolean
    End Function

    ''' <summary>
    ''' disall False applies newst; a zero length with null prev and relen asks for no previous
    ''' state back.
    ''' </summary>
    Private Declare Auto Function AdjustTokenPrivileges Lib "advapi32.dll" (
                            ByVal htok As IntPtr,
                            ByVal disall As Boolean,
                            ByRef newst As TokPriv1Luid,
                            ByVal len As Integer,
                            ByVal prev As IntPtr,
                            ByVal relen As IntPtr) As Boolean

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function CloseHandle(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' flg selects the EWX_ action and rea is the reason code.
    ''' </summary>
    Private Declare Auto Function ExitWindowsEx Lib "user32.dll" (
                            ByVal flg As Integer,
                            ByVal rea As Integer) As Boolean

    ''' <summary>
    ''' Values match the Windows API definitions; the EWX_ values are bits that may be combined with
    ''' Or.
    ''' </summary>
    Const SE_PRIVILEGE_ENABLED As Integer = &H2
    Const TOKEN_QUERY As Integer = &H8
    Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
    Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"
    Const EWX_LOGOFF As Integer = &H0
    Const EWX_SHUTDOWN As Integer = &H1
    Const EWX_REBOOT As Integer = &H2
    Const EWX_FORCE As Integer = &H4
    Const EWX_POWEROFF As Integer = &H8
    Const EWX_FORCEIFHUNG As Integer = &H10

    ''' <summary>
    ''' Passes EWX_LOGOFF, whose value 0 selects plain log off.
    ''' </summary>
    Public Shared Function LogOff() As Boolean
        Dim htok As IntPtr
        Dim tkp As TokPriv1Luid
        Dim ret As Boolean = OpenProcessToken(GetCurrentProcess,
                                            TOKEN_QUERY Or
                                            TOKEN_ADJUST_PRIVILEGES,
                                            htok)
        ' Count 1 tells AdjustTokenPrivileges that exactly one entry follows; Luid starts at 0
        ' until the lookup fills it.
        tkp.Count = 1
        tkp.Luid = 0
        tkp.Attr = SE_PRIVILEGE_ENABLED
        ' tkp.Luid is passed ByRef, so the looked-up LUID is written straight into the structure.
        ret = LookupPrivilegeValue(Nothing,
                                   SE_SHUTDOWN_NAME,
                                   tkp.Luid)
        ret = AdjustTokenPrivileges(htok,
                                    False,
                                    tkp,
                                    0, IntPtr.Zero, IntPtr.Zero)
        ' Closing the handle does not undo the enabled privilege, because the change is made on
        ' the token itself.
        CloseHandle(htok)
        ret = ExitWindowsEx(EWX_LOGOFF, 0)
        Return ret
    End Function

    ''' <summary>
    ''' Same sequence as LogOff, passing EWX_SHUTDOWN (1) instead.
    ''' </summary>
    Public Shared Function ShutDown() As Boolean
        Dim htok As IntPtr
        Dim tkp As TokPriv1Luid
        Dim ret As Boolean = OpenProcessToken(GetCurrentProcess,
                                            TOKEN_QUERY Or
                                            TOKEN_ADJUST_PRIVILEGES,
                                            htok)
        tkp.Count = 1
        tkp.Luid = 0
        tkp.Attr = SE_PRIVILEGE_ENABLED
        ret = LookupPrivilegeValue(Nothing,
                                   SE_SHUTDOWN_NAME,
                                   tkp.Luid)
        ret = AdjustTokenPrivileges(htok,
                                    False,
                                    tkp,
                                    0, IntPtr.Zero, IntPtr.Zero)
        CloseHandle(htok)
        ret = ExitWindowsEx(EWX_SHUTDOWN, 0)
        Return ret
    End Function

    ''' <summary>
    ''' Same sequence as LogOff, passing EWX_REBOOT (2) with reason 0.
    ''' </summary>
    Public Shared Function Reboot() As Boolean
        Dim htok As IntPtr
        Dim tkp As TokPriv1Luid
        Dim ret As Boolean = OpenProcessToken(GetCurrentProcess,
                                            TOKEN_QUERY Or
                                            TOKEN_ADJUST_PRIVILEGES,
                                            htok)
        tkp.Count = 1
        tkp.Luid = 0
        tkp.Attr = SE_PRIVILEGE_ENABLED
        ret = LookupPrivilegeValue(Nothing,
                                   SE_SHUTDOWN_NAME,
                                   tkp.Luid)
        ret = AdjustTokenPrivileges(htok,
                                    False,
                                    tkp,
                                    0, IntPtr.Zero, IntPtr.Zero)
        CloseHandle(htok)
        ret = ExitWindowsEx(EWX_REBOOT, 0)
        Return ret
    End Function

End Class

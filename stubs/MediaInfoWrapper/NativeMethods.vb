' Stand-in for MediaInfoWrapper.dll, the .NET wrapper around MediaInfo, which cannot be had here.
' It hands the work on to the native library libmediainfo (Debian package libmediainfo0v5,
' libmediainfo.so.0). These are its P/Invoke declarations.
'
' The MediaInfoA_* entry points are used: they take and return char* strings, which are UTF-8
' once the "CharSet" option is set to "UTF-8". The wide MediaInfo_* entry points take wchar_t*,
' which is 4 bytes (UTF-32) on Linux and would not match .NET's 2-byte Unicode marshalling.
' Strings are converted here by hand, so the result does not depend on the runtime's idea of
' "Ansi".

Imports System.Runtime.InteropServices
Imports System.Text

Friend NotInheritable Class NativeMethods

    Private Const LibName As String = "libmediainfo.so.0"

    ''' <summary>MediaInfo_stream_t: the kinds of stream.</summary>
    Friend Enum StreamKind As Integer
        General = 0
        Video = 1
        Audio = 2
        Text = 3
    End Enum

    ''' <summary>MediaInfo_info_t: Info_Text is the value, Info_Name the parameter name.</summary>
    Private Const Info_Name As Integer = 0
    Private Const Info_Text As Integer = 1

    Private Sub New()
    End Sub

#Region "libmediainfo"

    <DllImport(LibName)>
    Private Shared Function MediaInfoA_New() As IntPtr
    End Function

    <DllImport(LibName)>
    Private Shared Sub MediaInfoA_Delete(ByVal handle As IntPtr)
    End Sub

    <DllImport(LibName)>
    Private Shared Function MediaInfoA_Open(ByVal handle As IntPtr, ByVal fileName As Byte()) As UIntPtr
    End Function

    <DllImport(LibName)>
    Private Shared Sub MediaInfoA_Close(ByVal handle As IntPtr)
    End Sub

    <DllImport(LibName)>
    Private Shared Function MediaInfoA_Get(ByVal handle As IntPtr, ByVal streamKind As Integer, ByVal streamNumber As UIntPtr, ByVal parameter As Byte(), ByVal kindOfInfo As Integer, ByVal kindOfSearch As Integer) As IntPtr
    End Function

    <DllImport(LibName)>
    Private Shared Function MediaInfoA_Count_Get(ByVal handle As IntPtr, ByVal streamKind As Integer, ByVal streamNumber As IntPtr) As UIntPtr
    End Function

    <DllImport(LibName)>
    Private Shared Function MediaInfoA_Option(ByVal handle As IntPtr, ByVal name As Byte(), ByVal value As Byte()) As IntPtr
    End Function

#End Region

#Region "String conversion"

    ''' <summary>The string as UTF-8 bytes with the closing zero byte.</summary>
    Private Shared Function ToUtf8(ByVal value As String) As Byte()
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(If(value, ""))
        Array.Resize(bytes, bytes.Length + 1)
        Return bytes
    End Function

    ''' <summary>Reads a zero-terminated UTF-8 string; a null pointer gives "".</summary>
    Private Shared Function FromUtf8(ByVal ptr As IntPtr) As String
        If ptr = IntPtr.Zero Then Return ""
        Dim length As Integer = 0
        While Marshal.ReadByte(ptr, length) <> 0
            length += 1
        End While
        Dim bytes(length - 1) As Byte
        Marshal.Copy(ptr, bytes, 0, length)
        Return Encoding.UTF8.GetString(bytes)
    End Function

#End Region

#Region "Calls used by MediaInfo"

    ''' <summary>A new handle, with UTF-8 strings and the legacy parameters (Codec) turned on.</summary>
    Friend Shared Function [New]() As IntPtr
        Dim handle As IntPtr = MediaInfoA_New()
        [Option](handle, "CharSet", "UTF-8")
        [Option](handle, "Legacy", "1")
        Return handle
    End Function

    ''' <summary>Opens the file; False when libmediainfo cannot open it.</summary>
    Friend Shared Function Open(ByVal handle As IntPtr, ByVal fileName As String) As Boolean
        Return MediaInfoA_Open(handle, ToUtf8(fileName)).ToUInt64() <> 0UL
    End Function

    Friend Shared Sub Close(ByVal handle As IntPtr)
        MediaInfoA_Close(handle)
    End Sub

    Friend Shared Sub Delete(ByVal handle As IntPtr)
        MediaInfoA_Delete(handle)
    End Sub

    ''' <summary>The number of streams of the kind in the open file.</summary>
    Friend Shared Function Count(ByVal handle As IntPtr, ByVal kind As StreamKind) As Integer
        ' A stream number of -1 asks for the number of streams of the kind.
        Return CInt(MediaInfoA_Count_Get(handle, kind, New IntPtr(-1)).ToUInt64())
    End Function

    ''' <summary>The value of a parameter of one stream ("" when it has none).</summary>
    Friend Shared Function [Get](ByVal handle As IntPtr, ByVal kind As StreamKind, ByVal streamNumber As Integer, ByVal parameter As String) As String
        Return FromUtf8(MediaInfoA_Get(handle, kind, New UIntPtr(CUInt(streamNumber)), ToUtf8(parameter), Info_Text, Info_Name))
    End Function

    ''' <summary>Sets one of libmediainfo's options for the handle.</summary>
    Friend Shared Sub [Option](ByVal handle As IntPtr, ByVal name As String, ByVal value As String)
        MediaInfoA_Option(handle, ToUtf8(name), ToUtf8(value))
    End Sub

#End Region

End Class

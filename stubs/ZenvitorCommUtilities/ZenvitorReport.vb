' Stand-in for ZenvitorCommUtilities.dll, the maker's own utility library, which cannot be had
' here. The program only creates a ZenvitorReport (Var.report) and calls nothing on it, so this
' stand-in hands nothing on: it keeps the program name and version it is given.

''' <summary>
''' The maker's report object for one program (name and version).
''' </summary>
Public Class ZenvitorReport

    Public ReadOnly Property Name As String
    Public ReadOnly Property Version As String

    Public Sub New(ByVal name As String, ByVal version As String)
        Me.Name = name
        Me.Version = version
    End Sub

End Class

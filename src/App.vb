''' <summary>
''' The program's name, version and update address.
''' </summary>
Public Class App

    Public Shared ReadOnly Property Name As String
        Get
            Return "Screen Recording Suite"
        End Get
    End Property

    Public Shared ReadOnly Property Version As String
        Get
            Return My.Application.Info.Version.ToString(3)
        End Get
    End Property

    ''' <summary>
    ''' The update file's AppID is compared with this one.
    ''' </summary>
    Public Shared ReadOnly Property ID As Version
        Get
            Return New Version(Version)
        End Get
    End Property

    ''' <summary>
    ''' Where the update XML is read from: a setting (a local file or an address).
    ''' </summary>
    Public Shared Property urlUpdate As String
        Get
            Return My.Settings.urlUpdate
        End Get
        Set(ByVal value As String)
            My.Settings.urlUpdate = value
        End Set
    End Property

End Class

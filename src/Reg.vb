''' <summary>
''' Registration. There is no key check in this program, so a copy is never registered: the trial
''' rules (Var.UnregRecordSeconds, Var.WaterMaskString) stay in force.
''' </summary>
Public Class Reg

    Public Shared ReadOnly Property Registered As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The e-mail the copy was registered to, as stored in the settings.
    ''' </summary>
    Public Shared ReadOnly Property UserEmail As String
        Get
            Return My.Settings.regEmail
        End Get
    End Property

    Public Shared Sub ClearRegInfo()
        My.Settings.regEmail = ""
        My.Settings.Save()
    End Sub

End Class

Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The start ends when another copy already holds the single-instance name.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not SingleInstance.CreateMutex() Then e.Cancel = True
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            SingleInstance.ReleaseMutex()
        End Sub

    End Class

End Namespace

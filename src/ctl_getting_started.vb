' Shows localized getting-started instructions in five labels and passes double-clicks on the
' control or any label on as MyDoubleClick.
Imports ScreenRecordingSuite.AppConst.OutputSetting
Public Class ctl_getting_started
    Event MyDoubleClick()

    Public Sub ChangeLanguageText()
        llGettingStarted.Text = Lang.convertGettingStarted
        ' Each placeholder becomes the localized button caption in double quotes, so the
        ' instructions name the button as the user sees it.
        llGettingStarted1.Text = Lang.convertGettingStarted1.Replace("[#Add#]", """" & Lang.btnAdd & """")
        llGettingStarted2.Text = Lang.convertGettingStarted2.Replace("[#Video Edit#]", """" & Lang.btnVideoEdit & """")
        llGettingStarted3.Text = Lang.convertGettingStarted3
        llGettingStarted4.Text = Lang.convertGettingStarted4.Replace("[#Start#]", """" & Lang.btnStart & """")
    End Sub
    ''' <summary>
    ''' Listening to the labels as well means a double-click anywhere in the panel raises the event.
    ''' </summary>
    Private Sub ctl_getting_started_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, llGettingStarted.DoubleClick, llGettingStarted1.DoubleClick, llGettingStarted2.DoubleClick, llGettingStarted3.DoubleClick, llGettingStarted4.DoubleClick
        RaiseEvent MyDoubleClick()
    End Sub
End Class

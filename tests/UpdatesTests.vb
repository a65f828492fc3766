''' <summary>
''' Tests the help menu's update check against a local XML file instead of a server. UpdateFile
''' writes an AppID version and a changelog whose [CRLF] markers must come out as line breaks.
''' CheckFromTheHelpMenu clears Updates.hasChecked, clicks the menu item and returns the message box
''' text. A version above the running one must show the new-version message with the changelog. An
''' older version, or a path to no file, must show the latest-version message.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class UpdatesTests

    Private Function UpdateFile(ByVal appId As String) As String
        Dim file As String = Path.Combine(Folder, "update.xml")
        IO.File.WriteAllText(file, "<Zenvitor><AppID>" & appId & "</AppID><AppUsers>a@b.c,d@e.f</AppUsers><AppChangeLogs>Faster capture[CRLF]New icons</AppChangeLogs></Zenvitor>")
        Return file
    End Function

    Private Function CheckFromTheHelpMenu() As String
        Updates.hasChecked = False
        Using f As New frmMain
            f.Show()
            Return CaptureMessageBox(Sub() f.toolUpdates.PerformClick())
        End Using
    End Function

    <TestCase("10.0.0")>
    <TestCase("3.0.1")>
    Public Sub NewerVersionShowsItsChangelog(ByVal appId As String)
        App.urlUpdate = UpdateFile(appId)
        Dim text As String = CheckFromTheHelpMenu()
        StringAssert.StartsWith(Lang.upDetectedNewVersion.Replace("[#AppName#]", App.Name).Replace("[#NewLine#]", vbCrLf), text)
        StringAssert.Contains("Faster capture" & vbCrLf & "New icons", text)
    End Sub

    <TestCase("3.0.0")>
    <TestCase(Nothing)>
    Public Sub OlderOrMissingUpdateFileShowsTheLatestVersionMessage(ByVal appId As String)
        App.urlUpdate = If(appId Is Nothing, Path.Combine(Folder, "no-such-update.xml"), UpdateFile(appId))
        Assert.AreEqual(Lang.mainLatestVersion.Replace("[#AppName#]", App.Name), CheckFromTheHelpMenu())
    End Sub

End Class

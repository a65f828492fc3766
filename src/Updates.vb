' Loads an XML update description from App.urlUpdate on a worker thread and records whether its
' version is newer than App.ID. It then raises NewVersion, or raises LatestVersion if
' fireLatestVersionEnvent is set. The outcome is kept in shared state, so once a check has
' finished, CheckUpdates raises the events at once without fetching again. The same description
' supplies a changelog for UpdatesContent and a comma-separated user list.
Imports System.Threading
Imports System.Xml
Imports ScreenRecordingSuite.Tools

Public Class Updates

  Public Shared Event NewVersion()
  Public Shared Event LatestVersion()
  Public Shared Property FoundNewVersion As Boolean = False
  Public Shared Property DenyUsers As String() = Nothing
  Private Shared Property Changelog As String = ""
  Public Shared Property isChecking As Boolean = False
  Public Shared Property hasChecked As Boolean = False
  Public Shared Property fireLatestVersionEnvent As Boolean = False

  Public Shared ReadOnly Property UpdatesContent() As String
    Get
      Dim content As String = Lang.upDetectedNewVersion
      content = content.Replace("[#AppName#]", App.Name)
      content = content.Replace("[#NewLine#]", vbCrLf)
      ' The changelog block is added only after a check has stored one; before that, the text
      ' holds just the localized message.
      If Changelog <> "" Then
        content += vbCrLf + vbCrLf + "------------------------------" + vbCrLf + Changelog + vbCrLf + "------------------------------"
      End If

      Return content
    End Get
  End Property

  Private Shared Sub Check()
    If Not isChecking Then
      Try
        Dim vup As New XmlDocument
        vup.Load(App.urlUpdate)
        Dim xnode As XmlNode = vup.SelectSingleNode("Zenvitor")
        Dim node As XmlNode = xnode
        Dim newID As New Version(node("AppID").InnerText.Trim)
        Dim strDenyUsers As String = node("AppUsers").InnerText.Trim
        Changelog = node("AppChangeLogs").InnerText.Trim
        Changelog = Changelog.Replace("[CRLF]", vbCrLf)
        ' Entries are compared exactly as split, so a match needs the same text, case and spacing,
        ' and an empty list gives one empty entry.
        DenyUsers = strDenyUsers.Split(","c)
        If Reg.Registered AndAlso DenyUsers IsNot Nothing Then

          For Each item As String In DenyUsers
            If Reg.UserEmail = item Then
              Reg.ClearRegInfo()
              Exit For
            End If
          Next
        End If


        If newID > App.ID Then
          FoundNewVersion = True
        Else
          FoundNewVersion = False
        End If
        node = Nothing
      Catch ex As Exception
        FoundNewVersion = False
      End Try
    End If
  End Sub

  Public Shared Sub CheckUpdates()
    If hasChecked Then
      If FoundNewVersion Then
        RaiseEvent NewVersion()
      ElseIf fireLatestVersionEnvent Then
        RaiseEvent LatestVersion()
      End If
    Else
      ' The first check runs off the calling thread, so NewVersion and LatestVersion handlers then
      ' run on that worker thread and must marshal any UI work themselves.
      Dim vupThread As New Thread(AddressOf _checkUpdates)
      vupThread.Start()
    End If
  End Sub

  Private Shared Sub _checkUpdates()
    Try
      If Not hasChecked Then
        Check()
        hasChecked = True
      End If
      If FoundNewVersion Then
        RaiseEvent NewVersion()
      ElseIf fireLatestVersionEnvent Then
        RaiseEvent LatestVersion()
      End If
    Catch ex As Exception
      log(ex.ToString)
    End Try
  End Sub

End Class

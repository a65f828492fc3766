''' <summary>
''' The latest-news strip of the main window: an empty control that fetches nothing (the main
''' window keeps it hidden).
''' </summary>
Public Class ctl_get_latest_news

End Class

''' <summary>
''' The work of one download run. MailDownloadForm keeps one in a field; nothing calls it yet.
''' </summary>
Public Class DownloadJob
End Class

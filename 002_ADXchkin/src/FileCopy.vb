''' <summary>
''' A WebClient that keeps the percentage of its last progress event as Progress.
''' </summary>
Public Class FileCopy
    Inherits System.Net.WebClient

    Public Property Progress As Integer

    Protected Overrides Sub OnDownloadProgressChanged(ByVal e As System.Net.DownloadProgressChangedEventArgs)
        Progress = e.ProgressPercentage
        MyBase.OnDownloadProgressChanged(e)
    End Sub
End Class

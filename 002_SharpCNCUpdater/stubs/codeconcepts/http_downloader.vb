' Stand-in for the outside codeconcepts HTTP downloader, which no registry serves: only the members
' that SharpCNCUpdater calls. Download fetches each URL into the program's folder, under the URL's
' file name, while the window stays responsive.
Public Class http_downloader
    Public DownloadURLitems As New List(Of String)
    Public ProgressBar As ProgressBar
    Private Client As WebClient

    Public Function Download() As Boolean
        Dim done As Integer = 0
        Dim finished, failed As Boolean
        Client = New WebClient
        AddHandler Client.DownloadProgressChanged, Sub(sender, e) ShowProgress(done * 100 + e.ProgressPercentage)
        AddHandler Client.DownloadFileCompleted,
            Sub(sender, e)
                failed = e.Cancelled OrElse e.Error IsNot Nothing
                finished = True
            End Sub
        Try
            For Each address As String In DownloadURLitems
                Dim item As New Uri(address)
                finished = False
                Client.DownloadFileAsync(item, Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), Path.GetFileName(item.LocalPath)))
                Do Until finished
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                Loop
                If failed Then Return False
                done += 1
                ShowProgress(done * 100)
            Next
            Return True
        Finally
            Client.Dispose()
            Client = Nothing
        End Try
    End Function

    Public Sub Cancel()
        If Client IsNot Nothing Then Client.CancelAsync()
    End Sub

    Private Sub ShowProgress(ByVal hundredths As Integer)
        If ProgressBar IsNot Nothing Then ProgressBar.Value = hundredths \ DownloadURLitems.Count
    End Sub
End Class

' The item type that a DownloadComplete handler names.
Public Class http_downloaderItem
End Class

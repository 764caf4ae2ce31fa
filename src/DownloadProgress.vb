Public Class DownloadProgress
    Public FN As String
    Public localFocusPath As String
    Dim WithEvents Client As New Net.WebClient

    Private Sub DownloadProgress_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Label1.Text = FN
        Client.DownloadFileAsync(New Uri(Configuration.ConfigurationManager.AppSettings("FTPServer") & FN), localFocusPath & FN)
    End Sub

    Private Sub Client_DownloadProgressChanged(sender As Object, e As Net.DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub Client_DownloadFileCompleted(sender As Object, e As ComponentModel.AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        Me.Close()
    End Sub
End Class

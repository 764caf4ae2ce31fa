''' <summary>
''' When shown, the form puts FN in its label and starts a background worker that downloads the
''' FTPServer setting followed by FN into localFocusPath followed by FN, replacing any file there.
''' Percentages reach the progress bar through ProgressChanged, and the completed handler closes the
''' form whether the download succeeded or threw, so callers set both fields before showing it.
''' </summary>
Public Class DownloadProgress
    Public FN As String
    Public localFocusPath As String
    Dim WithEvents Worker As New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}

    Private Sub DownloadProgress_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Label1.Text = FN
        Worker.RunWorkerAsync()
    End Sub

    'Downloads with blocking calls on the worker thread: Mono's asynchronous FTP download now and then ends with an empty file and no error.
    Private Sub Worker_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        Using response = Net.WebRequest.Create(Configuration.ConfigurationManager.AppSettings("FTPServer") & FN).GetResponse(),
              download = response.GetResponseStream(), file = IO.File.Create(localFocusPath & FN)
            ' VB array bounds are inclusive, so this buffer holds 65536 bytes.
            Dim buffer(65535) As Byte
            Dim count = download.Read(buffer, 0, buffer.Length)
            Do While count > 0
                file.Write(buffer, 0, count)
                ' Percent written so far of the server's length, e.g. 32768 of 131072 bytes gives
                ' 25; with no known length (zero or -1) nothing is reported and the bar stays put.
                If response.ContentLength > 0 Then Worker.ReportProgress(file.Length * 100 \ response.ContentLength)
                count = download.Read(buffer, 0, buffer.Length)
            Loop
        End Using
    End Sub

    Private Sub Worker_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub Worker_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        Me.Close()
    End Sub
End Class

''' <summary>
''' Each test instance creates its own temporary folder, and Fetch shows a DownloadProgress modally
''' into it, returning once the form has closed itself. FTP_SERVED must name the folder the FTP
''' server serves, so a download can be compared byte for byte with its source.
''' </summary>
Public Class DownloadProgressTests
    ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()) & IO.Path.DirectorySeparatorChar

    Sub New()
        IO.Directory.CreateDirectory(Folder)
    End Sub

    Function Fetch(FN As String) As DownloadProgress
        Dim nd As New DownloadProgress
        nd.FN = FN
        nd.localFocusPath = Folder
        nd.ShowDialog()
        Return nd
    End Function

    <Fact>
    Sub FetchesAServedZipByteForByteOverTheFileThere()
        IO.File.WriteAllText(Folder & "default.zip", "old")
        Fetch("default.zip")
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(Environment.GetEnvironmentVariable("FTP_SERVED"), "default.zip")), IO.File.ReadAllBytes(Folder & "default.zip"))
    End Sub

    <Fact>
    Sub ClosesWhenTheServerLacksTheFile()
        Assert.False(Fetch("missing.zip").Visible)
    End Sub
End Class

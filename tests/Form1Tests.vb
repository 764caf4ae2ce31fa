Public Class Form1Tests
    <Fact>
    Sub FirstStartAnsweredNoClosesWithoutInstalling()
        Dim job As New FormJob(DialogResult.No)
        Dim form = job.Show()
        Assert.Equal({"Would you like to install the Focus Demo?"}, job.Asked)
        Assert.True(form.IsDisposed)
        Assert.Empty(IO.Directory.GetDirectories(job.Folder))
    End Sub
End Class

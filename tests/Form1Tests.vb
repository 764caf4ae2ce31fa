Public Class Form1Tests
    <Fact>
    Sub FirstStartAnsweredNoClosesWithoutInstalling()
        ' The single queued answer goes to the install question; any later box would get Cancel.
        Dim job As New FormJob(DialogResult.No)
        Dim form = job.Show()
        Assert.Equal({"Would you like to install the Focus Demo?"}, job.Asked)
        Assert.True(form.IsDisposed)
        Assert.Empty(IO.Directory.GetFileSystemEntries(job.Folder)) ' no demo folder, and the log is deleted
    End Sub

    <Fact>
    Sub FirstStartAnsweredYesInstallsTheDemo()
        ' Yes installs, and OK dismisses the confirmation that follows.
        Dim job As New FormJob(DialogResult.Yes, DialogResult.OK)
        Dim form = job.Show()
        Assert.Equal({"Would you like to install the Focus Demo?", "Focus Demo has been installed.  Please select a brand to start the demo."}, job.Asked)
        Assert.True(IO.File.Exists(job.Demo & "Focus.exe"))
        Assert.Equal({"default.txt"}, job.Files("config"))
        Assert.Equal({"demo.txt"}, job.Files("images"))
        Assert.True(IO.Directory.Exists(job.Demo & "check"))
        ' The install runs Focus once with the create flags while only the default config is
        ' there.
        Assert.Equal({"-b -create -ch -tc | config: default.txt"}, job.FocusLog())
        form.Close()
    End Sub

    <Theory, InlineData("default.zip"), InlineData("demoimages.zip")>
    Sub FirstStartWhoseDownloadFailsSaysTheDemoIsNotInstalled(missing As String)
        ' Moving a served zip aside makes its download fail; the Finally puts it back so later
        ' tests still find it, which holds only because tests don't run in parallel.
        IO.File.Move(FormJob.Served(missing), FormJob.Served(missing) & ".away")
        Try
            Dim job As New FormJob(DialogResult.Yes, DialogResult.OK)
            job.Show().Close()
            Assert.Equal({"Would you like to install the Focus Demo?", "Focus Demo could not be installed.  Please delete the Focus Demo and run the installer again."}, job.Asked)
        Finally
            IO.File.Move(FormJob.Served(missing) & ".away", FormJob.Served(missing))
        End Try
    End Sub

    <Fact>
    Sub PickingABrandLeavesOnlyItsConfigAndRunsFocus()
        ' No answers are queued, so any box that appears gets Cancel; the demo folder is made
        ' first so this is not a first start.
        Dim job As New FormJob()
        IO.Directory.CreateDirectory(job.Demo)
        job.Pick("Blimpie")
        Assert.Equal({"BLI_Config.txt"}, job.Files("config"))
        Dim form = job.Pick("Thai Express")
        Assert.Equal({"TE_Config.txt"}, job.Files("config"))
        ' Each pick runs Focus twice, first with the create flags and then with -b alone, and both
        ' runs see only the picked brand's config.
        Assert.Equal({"-b -create -ch -tc | config: BLI_Config.txt", "-b | config: BLI_Config.txt",
                      "-b -create -ch -tc | config: TE_Config.txt", "-b | config: TE_Config.txt"}, job.FocusLog())
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub PickingABrandWhoseZipIsThereAsksToUpdateIt()
        ' One answer per pick: No keeps the local zip, Yes fetches the served one.
        Dim job As New FormJob(DialogResult.No, DialogResult.Yes)
        IO.Directory.CreateDirectory(job.Demo)
        ' The TE zip under the Baja Fresh name makes the kept zip tell apart from the served one.
        IO.File.Copy(FormJob.Served("TE_Config.zip"), job.Demo & "BF_Config.zip")
        job.Pick("Baja Fresh")
        Assert.Equal({"TE_Config.txt"}, job.Files("config")) ' No: the zip that is there
        job.Pick("Baja Fresh")
        Assert.Equal({"BF_Config.txt"}, job.Files("config")) ' Yes: the served one
        Assert.Equal(Enumerable.Repeat("Would you like to download the lastest Baja Fresh configuration?", 2), job.Asked)
    End Sub

    <Fact>
    Sub DownloadLatestFocusReplacesFocusExe()
        Dim job As New FormJob(DialogResult.OK)
        IO.Directory.CreateDirectory(job.Demo)
        IO.File.WriteAllText(job.Demo & "Focus.exe", "old")
        Dim form = job.Click("BtnUpdateFocus")
        Assert.Contains("Cannot create ActiveX component.", IO.File.ReadAllText("KBFocusDemo.log")) ' KillProc finds no WMI here, logs it and goes on
        form.Close()
        Assert.Equal({"Lastest version of Focus.exe has been downloaded.  Please select a brand to launch the Focus Demo."}, job.Asked)
        Assert.NotEqual("old", IO.File.ReadAllText(job.Demo & "Focus.exe"))
    End Sub

    <Fact>
    Sub DownloadImagesReplacesTheImagesFolder()
        Dim job As New FormJob(DialogResult.OK)
        IO.Directory.CreateDirectory(job.Demo & "images")
        ' This file must be gone afterwards, showing the folder is replaced rather than merged.
        IO.File.WriteAllText(job.Demo & "images/old.txt", "")
        job.Click("BtnUpdateImages").Close()
        Assert.Equal({"Full image set has been downloaded.  Please select a brand to launch the Focus demo."}, job.Asked)
        Assert.Equal({"full1.txt", "full2.txt"}, job.Files("images"))
    End Sub

    <Fact>
    Sub DeleteFocusDemoRemovesTheFolderAndCloses()
        Dim job As New FormJob(DialogResult.OK)
        IO.Directory.CreateDirectory(job.Demo & "config")
        Dim form = job.Click("BtnDeleteFocus")
        Assert.False(IO.Directory.Exists(job.Demo))
        Assert.True(form.IsDisposed)
    End Sub
End Class

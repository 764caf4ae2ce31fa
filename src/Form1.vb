Imports System.IO.Compression

Public Class Form1
    ''' <summary>
    ''' Each of these three paths comes back from GetFullPath with a trailing separator (for example
    ''' "c:\focus\"), so the code can append file and folder names directly, as in localFocusPath
    ''' &amp; "check" giving "c:\focus\check".
    ''' </summary>
    Dim FTPFocusPath = "Focus.exe"
    Dim localFocusPath As String = IO.Path.GetFullPath("c:/focus/")
    Dim localConfigPath As String = IO.Path.GetFullPath("c:/focus/config/")
    Dim localImagesPath As String = IO.Path.GetFullPath("c:/focus/images/")


    ''' <summary>
    ''' Deleting the log before the first WriteLog means the file holds only this run's entries. The
    ''' install prompt appears only when the base folder is missing; otherwise the form stays open
    ''' so a brand can be picked.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If My.Computer.FileSystem.FileExists("KBFocusDemo.log") = True Then
                My.Computer.FileSystem.DeleteFile("KBFocusDemo.log")
            End If
            WriteLog("Starting program")

            If My.Computer.FileSystem.DirectoryExists(localFocusPath) = False Then
                WriteLog("Would you like to install the Focus Demo?")
                Dim ynInstall = MsgBox("Would you like to install the Focus Demo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Install Focus Demo")

                If ynInstall = vbYes Then
                    WriteLog("Yes")
                    InstallFocus()
                End If

                ' Choosing No closes the form without installing, so the next start asks again
                ' because the folder still does not exist.
                If ynInstall = vbNo Then
                    WriteLog("No")
                    Me.Close()
                End If

            End If

        Catch ex As Exception
            ' An exception is logged with its full ToString text, but no message is shown at
            ' startup.
            WriteLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The parameter is untyped, so both plain strings and exceptions can be passed; each call
    ''' appends one timestamped line to the log in the current working directory.
    ''' </summary>
    Sub WriteLog(Text)
        Try
            ' Any write failure is swallowed, so logging can never interrupt the install or launch
            ' steps that call it.
            My.Computer.FileSystem.WriteAllText("KBFocusDemo.log", Now & " - " & Text.ToString() & vbNewLine, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: create the folders, fetch and unpack the program archive,
    ''' unpack the default config, start the executable's setup run, then fetch the demo images. Any
    ''' failure, including ones that dlconfig and dlimages rethrow, ends in the single error message
    ''' below.
    ''' </summary>
    Private Sub InstallFocus()
        Try

            WriteLog("Creating c:\focus directory")
            My.Computer.FileSystem.CreateDirectory(localFocusPath) 'create focus folder if it doesnt exist
            WriteLog("Creating c:\focus\config directory")
            My.Computer.FileSystem.CreateDirectory(localConfigPath) 'create local config folder 
            WriteLog("Creating c:\focus\check directory")
            My.Computer.FileSystem.CreateDirectory(localFocusPath & "check") 'check folder in Focus directory

            Dim dlfocus = "Focus.zip"
            ' dlfile blocks until its dialog closes, so the archive is expected at localFocusPath
            ' & "Focus.zip" by the time the next line extracts it.
            dlfile(dlfocus)

            'unzips focus from focus.zip
            ZipFile.ExtractToDirectory(localFocusPath & dlfocus, localFocusPath)

            dlconfig("default") ''download default config

            WriteLog("Completing Focus folder build")
            'Runs Focus.exe to complete the install.
            Process.Start(localFocusPath & "Focus.exe", " -pc:\focus -b -create -ch -tc")
            WriteLog("Completing Focus folder build complete")

            dlimages() 'download demo images list/setup

            MsgBox("Focus Demo has been installed.  Please select a brand to start the demo.")
        Catch ex As Exception
            WriteLog(ex)
            MsgBox("Focus Demo could not be installed.  Please delete the Focus Demo and run the installer again.")
        End Try
    End Sub

    ''' <summary>
    ''' The file name and target folder are handed to the DownloadProgress dialog, and ShowDialog
    ''' keeps the caller waiting until that dialog closes.
    ''' </summary>
    Private Sub dlfile(FN)
        Dim nd As New DownloadProgress
        nd.FN = FN
        nd.localFocusPath = localFocusPath
        nd.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses a WMI query instead of the Process class. Backslashes and single quotes are escaped for
    ''' the WQL string literal, so a name like a'b.exe is matched as 'a\'b.exe'.
    ''' </summary>
    Private Sub KillProc(ByVal app_exe As String) 'terminates every running instance of the given program
        Try
            Dim myProcess
            ' The query can return zero rows, in which case nothing happens; every matching
            ' process is terminated one after another.
            For Each myProcess In GetObject("winmgmts:").ExecQuery("Select Name from Win32_Process Where Name = '" & Replace(Replace(app_exe, "\", "\\"), "'", "\'") & "'")
                myProcess.Terminate()
            Next
        Catch ex As Exception
            WriteLog(ex)
        End Try
    End Sub
    Private Sub BtnDeleteFocus_Click(sender As Object, e As EventArgs) Handles BtnDeleteFocus.Click
        Try
            ' The running program is stopped first so that its files are not held open when the
            ' whole folder is deleted below.
            KillProc("Focus.exe")

            If My.Computer.FileSystem.DirectoryExists(localFocusPath) Then
                My.Computer.FileSystem.DeleteDirectory(localFocusPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            MsgBox("Focus Demo have been removed.  Please run the installer again to re-install the Focus Demo")
            Me.Close()
        Catch ex As Exception
            WriteLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Maps a brand name to a config archive name, makes sure the archive is present locally, and
    ''' unpacks it into the base folder. The values "images" and "default" pass through unchanged. A
    ''' brand that matches no branch leaves selected_config empty, so the archive looked for is just
    ''' ".zip".
    ''' </summary>
    Private Sub dlconfig(brand)
        Dim selected_config = ""

        Try

            If brand = "America's Taco Shop" Then
                selected_config = "ATS_Config"

            ElseIf brand = "Baja Fresh" Then
                selected_config = "BF_Config"

            ElseIf brand = "Blimpie" Then
                selected_config = "BLI_Config"

            ElseIf brand = "Cold Stone Creamery" Then
                selected_config = "CSC_Config"

            ElseIf brand = "Extreme Pita" Then
                selected_config = "EP_Config"

            ElseIf brand = "Frullati Cafe" Then
                selected_config = "FRU_Config"

            ElseIf brand = "Great Steak" Then
                selected_config = "GS_Config"

            ElseIf brand = "Jalrevan Coffee Traders" Then
                selected_config = "KCT_Config"

            ElseIf brand = "La Diperie" Then
                selected_config = "LD_Config"

            ElseIf brand = "NrGize Lifestyle Cafe" Then
                selected_config = "NRG_Config"

            ElseIf brand = "Planet Smoothie" Then
                selected_config = "PLS_Config"

            ElseIf brand = "Samurai Sam's Teriyaki Grill" Then
                selected_config = "SS_Config"

            ElseIf brand = "Surf City Squeeze" Then
                selected_config = "SCS_Config"

            ElseIf brand = "Taco Time" Then
                selected_config = "TT_Config"

            ElseIf brand = "Thai Express" Then
                selected_config = "TE_Config"

            ElseIf brand = "images" Then
                selected_config = brand

            ElseIf brand = "default" Then
                selected_config = brand
            End If

            'Try killing Focus.
            KillProc("Focus.exe")

            'This connects to the server ftp server and begins config download.
            'This checks to see if the brand zip has been downloaded.  If it hasn't it will download it.
            If My.Computer.FileSystem.FileExists(localFocusPath & selected_config & ".zip") = False Then
                ' A missing archive is downloaded without asking; an archive that already exists
                ' is downloaded again only if the user agrees below.
                dlfile(selected_config & ".zip")
                WriteLog("Downloading " & selected_config & ".zip complete")

                'There is a copy of this config that will be downloaded and will 
                'ask the user if they want to download the latest version of their selected brand.
                'if the brand config already exists.   this will allow them to see new promos.
            ElseIf My.Computer.FileSystem.FileExists(localFocusPath & selected_config & ".zip") = True Then
                WriteLog(selected_config & ".zip already exists.")
                Dim ynUpdate = MsgBox("Would you like to download the lastest " & brand & " configuration?",
                                  MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                  "Update " & brand)
                If ynUpdate = vbYes Then
                    WriteLog("Yes")
                    dlfile(selected_config & ".zip") 'Downloads the lastest config.
                End If

                ' Answering No keeps the existing archive, and that archive is still extracted
                ' below.
                If ynUpdate = vbNo Then
                    WriteLog("No")
                End If
            End If

            WriteLog("Extracting " & selected_config & ".zip")
            'Extracts the zip file, that should now be in the config directory, 
            'into the Focus config folder.
            ZipFile.ExtractToDirectory(localFocusPath & selected_config & ".zip", localFocusPath)
            WriteLog("Extracting " & selected_config & ".zip complete")

        Catch ex As Exception
            WriteLog(ex)
            ' Rethrowing lets InstallFocus and BrandList_SelectedIndexChanged show their own
            ' failure messages.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The archive name "demoimages.zip" is used for both the download and the extraction, and it
    ''' is unpacked into the base folder rather than into the images folder.
    ''' </summary>
    Private Sub dlimages()
        Try
            'Downloads latest images.zip, extracts the info into the images folder

            WriteLog("Downloading demoimages.zip")
            dlfile("demoimages.zip") ' Downloads latest Demo Images zip file
            WriteLog("Downloading demoimages.zip complete")

            WriteLog("Extracting demoimages.zip")
            'Extracts the zip file, that should now be in the images directory, 
            'into the Focus image folder.
            ZipFile.ExtractToDirectory(localFocusPath & "demoimages.zip", localFocusPath)
            WriteLog("Downloading demoimages.zip complete")
        Catch ex As Exception
            WriteLog(ex)
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' The window is minimized while the work runs and is restored only on failure. On success the
    ''' form closes after the launched program exits.
    ''' </summary>
    Private Sub BrandList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BrandList.SelectedIndexChanged
        Try
            Me.WindowState = FormWindowState.Minimized


            ' 'Clears config dir
            If My.Computer.FileSystem.DirectoryExists(localConfigPath) = True Then
                ' Deleting and then recreating the config folder leaves it empty before the brand
                ' archive is unpacked.
                My.Computer.FileSystem.DeleteDirectory(localConfigPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            ' 'Creates Focus configuration folder 
            If My.Computer.FileSystem.DirectoryExists(localConfigPath) = False Then
                My.Computer.FileSystem.CreateDirectory(localConfigPath)
            End If

            'DOWNLOAD THE BRAND SELECTED FROM THE LIST ON THE MAIN FORM
            'Download the brand config from the FTP server

            dlconfig(BrandList.SelectedItem)

            ' The program archive is fetched again only when the executable itself is missing.
            If My.Computer.FileSystem.FileExists(localFocusPath & "Focus.exe") = False Then
                Dim dlfocus = "Focus.zip"
                dlfile(dlfocus)

                'unzips focus from focus.zip
                ZipFile.ExtractToDirectory(localFocusPath & dlfocus, localFocusPath)
            End If

            'Runs Focus.exe to complete the install.
            Dim FocusSetup = Process.Start(localFocusPath & "Focus.exe", " -pc:\focus -b -create -ch -tc")
            ' Both runs of the executable are waited on in turn, so the setup arguments finish
            ' before the plain launch starts, and this handler blocks the UI until the program
            ' quits.
            FocusSetup.WaitForExit()

            'Runs Focus
            Dim Focus = Process.Start(localFocusPath & "Focus.exe", " -pc:\focus -b")
            Focus.WaitForExit()

            Me.Close()
        Catch ex As Exception
            WriteLog(ex)
            Me.WindowState = FormWindowState.Normal
            MsgBox("Focus Demo could not be started.")
        End Try
    End Sub

    ''' <summary>
    ''' Removing the log on close means it survives only while the form is open.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        If My.Computer.FileSystem.FileExists("KBFocusDemo.log") = True Then
            My.Computer.FileSystem.DeleteFile("KBFocusDemo.log")
        End If
    End Sub

    Private Sub BtnUpdateFocus_Click(sender As Object, e As EventArgs) Handles BtnUpdateFocus.Click
        Try
            KillProc("Focus.exe")

            If My.Computer.FileSystem.FileExists(localFocusPath & "Focus.exe") = True Then
                ' Removing the old executable first keeps ExtractToDirectory from failing on that
                ' entry, since it will not overwrite an existing file.
                My.Computer.FileSystem.DeleteFile(localFocusPath & "Focus.exe")
            End If

            Dim dlfocus = "Focus.zip"
            dlfile(dlfocus)

            'unzips focus from focus.zip
            ZipFile.ExtractToDirectory(localFocusPath & dlfocus, localFocusPath)
            MsgBox("Lastest version of Focus.exe has been downloaded.  Please select a brand to launch the Focus Demo.")


        Catch ex As Exception
            WriteLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The new archive is downloaded before the old images folder is deleted. If the download
    ''' throws, the existing images stay in place.
    ''' </summary>
    Private Sub BtnUpdateImages_Click(sender As Object, e As EventArgs) Handles BtnUpdateImages.Click
        Try
            WriteLog("Downloading images.zip")
            dlfile("images.zip") ' Downloads latest images.zip
            WriteLog("Downloading images.zip complete")

            If My.Computer.FileSystem.DirectoryExists(localImagesPath) = True Then
                My.Computer.FileSystem.DeleteDirectory(localImagesPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            WriteLog("Extracting images.zip")

            ' Entries are unpacked relative to the base folder, so the archive's own folder layout
            ' decides where the images end up.
            ZipFile.ExtractToDirectory(localFocusPath & "images.zip", localFocusPath)
            WriteLog("Downloading images.zip complete")

            MsgBox("Full image set has been downloaded.  Please select a brand to launch the Focus demo.")
        Catch ex As Exception
            WriteLog(ex)
        End Try

    End Sub
End Class

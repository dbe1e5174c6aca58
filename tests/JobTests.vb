Imports Nikon_controller

' One test a job of shared/jobs.md, through the forms as the program joins them.
Public Class JobTests

    ''' <summary>
    ''' Names in the camera's DCIM folder, sorted so a test can compare them with a fixed array or
    ''' count them; NewCamera leaves one picture there, so each shot taken shows as one more entry,
    ''' e.g. DSC_0001.JPG then DSC_0002.JPG.
    ''' </summary>
    Private Shared Function Card(ByVal camera As String) As String()
        Return Directory.GetFiles(Path.Combine(camera, "DCIM")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' The first form checks what Load reads from the camera; the second half deletes the Focus
    ''' Mode line from camera.txt and expects Load to report it in one message box instead of
    ''' failing.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheCameraAndItsSettings()
        Dim camera As String = NewCamera()
        Using f As Form1 = ShowForm1()
            Assert.Equal("Folder Camera Works", f.lblMfg.Text)
            Assert.Equal("FC-1 stand-in camera", f.lblName.Text)
            Assert.Equal({"1/250", "5.6", "200", "Auto"}, {f.DomainUpDown1.Text, f.DomainUpDown2.Text, f.DomainUpDown3.Text, f.DomainUpDown4.Text})
            Assert.Equal({"1/1000", "1/500", "1/250", "1/125", "1/60", "1/30", "1/10", "1s"}, f.DomainUpDown1.Items.Cast(Of Object).Select(Function(o) o.ToString()))
            Assert.Equal({"3.5", "4", "5.6", "8", "11"}, f.DomainUpDown2.Items.Cast(Of Object).Select(Function(o) o.ToString()))
            Assert.Equal({"Auto", "Direct Sunlight", "Fluorescent", "Incandescent", "Flash", "Cloudy"}, f.DomainUpDown4.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        End Using
        Dim settings As String = Path.Combine(camera, "camera.txt")
        ' Rewriting camera.txt without the Focus Mode line affects only the next Form1, since the
        ' first one is already disposed.
        File.WriteAllLines(settings, File.ReadAllLines(settings).Where(Function(l) Not l.StartsWith("Focus Mode=")))
        Dim f2 As Form1 = Nothing
        ' ShowForm1 runs inside Answering so the timer can close the message box that Load opens;
        ' the form comes back through the captured f2, since a Using cannot span the lambda, and
        ' is disposed by hand below.
        Dim messages As List(Of String) = Answering(Sub() f2 = ShowForm1())
        f2.Dispose()
        Assert.Equal({"Unable to read the camera's settings. The camera has no property Focus Mode"}, messages)
    End Sub

    <Fact>
    Public Sub ShotIsSavedShownAndItsExifFillsTheGrid()
        Dim camera As String = NewCamera()
        Dim pictures As String = NewFolder()
        SetPaths(pictures, "IMG", NewFolder())
        ' Occupying IMG0.jpg makes the program skip to the next free number, so the shot must land
        ' as IMG1.jpg.
        File.WriteAllText(Path.Combine(pictures, "IMG0.jpg"), "in use")
        Using f As Form1 = ShowForm1()
            f.btnGrab.PerformClick()
            Assert.Equal({"DSC_0001.JPG", "DSC_0002.JPG"}, Card(camera))
            ' The saved file is byte for byte the camera's scene.jpg, so the picture is written
            ' unchanged.
            Assert.Equal(File.ReadAllBytes(Path.Combine(camera, "scene.jpg")), File.ReadAllBytes(Path.Combine(pictures, "IMG1.jpg")))
            Assert.Equal("IMG1.jpg", f.lblImageName.Text)
            Assert.NotNull(f.picCap.Image)
            Assert.True(f.btnGrab.Enabled)
            ' Column 1 of the first 13 rows read as text; Convert.ToString turns an empty cell
            ' into an empty string instead of throwing.
            Dim grid As String() = Enumerable.Range(0, 13).Select(Function(i) Convert.ToString(f.DataGridView1.Rows(i).Cells(1).Value)).ToArray()
            ' Values in row order; Full_screen_form shows the same values three rows lower, e.g.
            ' 5.6 at row 7 here and at row 10 there.
            Assert.Equal({"300 x 300", "2", "1", "Folder Camera Works", "FC-1", "2", "5", "5.6", "18.5", "200", "1/250", "Flash did not fired", "Daylight"}, grid)

            ' A save folder that does not exist makes the next shot fail to save; the test expects
            ' one warning and the button back on.
            SetPaths(Path.Combine(pictures, "missing"), "IMG", NewFolder())
            Assert.StartsWith("Warning! The picture could not be saved or shown.", Answering(Sub() f.btnGrab.PerformClick()).Single())
            Assert.True(f.btnGrab.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayOnlyShowsThePictureAndWritesNoFile()
        Dim camera As String = NewCamera()
        Dim pictures As String = NewFolder()
        SetPaths(pictures, "IMG", NewFolder())
        Using f As Form1 = ShowForm1()
            ' RadioButton3 selects the mode that only shows the shot: the card still gains a
            ' picture, but the pictures folder stays empty and the EXIF grid is hidden.
            f.RadioButton3.Checked = True
            f.btnGrab.PerformClick()
            Assert.Equal(2, Card(camera).Length)
            Assert.Equal(New Size(320, 213), f.picCap.Image.Size)
            Assert.False(f.DataGridView1.Visible)
            Assert.Empty(Directory.GetFiles(pictures))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndUploadSendsThePictureByFtp()
        NewCamera()
        Dim pictures As String = NewFolder()
        Dim ftpRoot As String = NewFolder()
        SetPaths(pictures, "IMG", NewFolder())
        ' pyftpdlib serves ftpRoot on port 2121 with write access (-w) for one user; StartServer
        ' returns once the port accepts connections, and since disposing a Process does not stop
        ' it, the Finally kills it.
        Using server As Process = StartServer("-m pyftpdlib -i 127.0.0.1 -p 2121 -w -u camera -P secret -d " & ftpRoot, 2121),
              f As Form1 = ShowForm1()
            Try
                f.RadioButton2.Checked = True
                f.txtftp.Text = "127.0.0.1:2121"
                f.txtuser.Text = "camera"
                f.txtpass.Text = "secret"
                Dim messages As List(Of String) = Answering(Sub() f.btnGrab.PerformClick())
                ' No IMG0.jpg exists yet, so the first upload must be IMG0.jpg, identical to the
                ' local copy.
                Assert.Equal({"Upload complete!"}, messages)
                Assert.Equal(File.ReadAllBytes(Path.Combine(pictures, "IMG0.jpg")), File.ReadAllBytes(Path.Combine(ftpRoot, "IMG0.jpg")))

                ' With a wrong password the upload fails, yet the local save still happens:
                ' IMG0.jpg is taken, so IMG1.jpg is written and only the FTP copy is missing.
                f.txtpass.Text = "wrong"
                messages = Answering(Sub() f.btnGrab.PerformClick())
                Assert.StartsWith("Unable to upload picture to FTP!", messages.Single())
                Assert.True(File.Exists(Path.Combine(pictures, "IMG1.jpg")))
                Assert.False(File.Exists(Path.Combine(ftpRoot, "IMG1.jpg")))

                ' A failed save yields the save warning alone, so no upload message follows it in
                ' this mode.
                SetPaths(Path.Combine(pictures, "missing"), "IMG", NewFolder())
                messages = Answering(Sub() f.btnGrab.PerformClick())
                Assert.StartsWith("Warning! The picture could not be saved or shown.", messages.Single())
            Finally
                server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FullScreenShowsThePictureAndSixteenRows()
        NewCamera()
        SetPaths(NewFolder(), "IMG", NewFolder())
        Using f As Form1 = ShowForm1()
            f.CheckBox2.Checked = True
            f.btnGrab.PerformClick()
            Dim full As Full_screen_form = Nikon_controller.My.MyProject.Forms.Full_screen_form
            Try
                Assert.True(full.Visible)
                Assert.Same(f.picCap.Image, full.PictureBox1.Image)
                ' Row 1 holds a heading in column 0, so the values start lower than in Form1's
                ' grid, reaching row 15.
                Assert.Equal("File info", full.DataGridView1.Rows(1).Cells(0).Value)
                ' 5.6 is compared as a Double, so this cell must hold a number, not the text 5.6.
                Assert.Equal(5.6, full.DataGridView1.Rows(10).Cells(1).Value)
                Assert.Equal("1/250", full.DataGridView1.Rows(13).Cells(1).Value)
                Assert.Equal("Flash did not fired", full.DataGridView1.Rows(14).Cells(1).Value)
                Assert.Equal("Daylight", full.DataGridView1.Rows(15).Cells(1).Value)
            Finally
                ' Closing the default instance in Finally keeps it from staying open into later
                ' tests even when an assertion fails.
                full.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PortableViewShowsEachNewPictureName()
        NewCamera()
        SetPaths(NewFolder(), "IMG", NewFolder())
        Using f As Form1 = ShowForm1()
            f.CheckBox3.Checked = True
            Dim portable As Portable = Nikon_controller.My.MyProject.Forms.Portable
            Assert.True(portable.Visible)
            f.btnGrab.PerformClick()
            ' No file exists in the new save folder, so the first shot is IMG0.jpg, and Portable's
            ' label follows it.
            Assert.Equal("IMG0.jpg", portable.lblImageName.Text)
            f.CheckBox3.Checked = False
            Assert.True(portable.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub TimeLapseLeavesItsPicturesOnTheCamera()
        Dim camera As String = NewCamera()
        Dim pictures As String = NewFolder()
        SetPaths(pictures, "IMG", NewFolder())
        Using f As Form1 = ShowForm1()
            ' One second between shots and two pictures; 3600 ms leaves room for both, taking the
            ' card from 1 to 3 files while the save folder stays empty.
            f.elapse_sec.Text = "1"
            f.NumericUpDown1.Value = 2
            Assert.True(f.Button3.Enabled)
            f.Button3.PerformClick()
            Wait(3600)
            Assert.Equal(3, Card(camera).Length)
            Assert.Empty(Directory.GetFiles(pictures))
            Assert.True(f.Button3.Enabled)

            f.Button3.PerformClick()
            Wait(1500)
            ' Stopping after 1.5 s leaves one shot taken (card 4); the wait after the stop checks
            ' that no further shot arrives, and the fields end at 0, which disables Button3.
            Dim messages As List(Of String) = Answering(Sub() f.Button4.PerformClick())
            Assert.Equal({"Time elapse stopped!"}, messages)
            Wait(1500)
            Assert.Equal(4, Card(camera).Length)
            Assert.Equal("0", f.elapse_sec.Text)
            Assert.Equal(0D, f.NumericUpDown1.Value)
            Assert.False(f.Button3.Enabled)

            ' A series after a stop counts from its start again.
            f.elapse_sec.Text = "1"
            f.NumericUpDown1.Value = 2
            f.Button3.PerformClick()
            Wait(3600)
            ' 4 plus a full series of 2 gives 6: the shot taken before the stop does not count
            ' toward the new series.
            Assert.Equal(6, Card(camera).Length)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadSavesEveryJpegUnderFreeNames()
        Dim camera As String = NewCamera()
        ' The card now holds two JPEGs (DSC_0001.JPG, DSC_0002.JPG) and one .NEF, and Cam0.jpg in
        ' the download folder is already taken.
        File.Copy(Path.Combine(camera, "scene.jpg"), Path.Combine(camera, "DCIM", "DSC_0002.JPG"))
        File.WriteAllText(Path.Combine(camera, "DCIM", "DSC_0003.NEF"), "raw")
        Dim downloads As String = NewFolder()
        File.WriteAllText(Path.Combine(downloads, "Cam0.jpg"), "in use")
        SetPaths(NewFolder(), "Cam", downloads)
        Using f As Form1 = ShowForm1()
            Dim messages As List(Of String) = Answering(Sub() f.DownloadAllPicturesToolStripMenuItem.PerformClick())
            ' Answering says Yes to the confirmation, so the download runs and reports completion.
            Assert.Equal({"Are you sure you want to download pictures?", "Download complete!"}, messages)
            ' Only the two JPEGs are saved, the .NEF is skipped, and numbering starts at the first
            ' free name: DSC_0001.JPG becomes Cam1.jpg and the other JPEG Cam2.jpg.
            Assert.Equal({"Cam0.jpg", "Cam1.jpg", "Cam2.jpg"}, Directory.GetFiles(downloads).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal(File.ReadAllBytes(Path.Combine(camera, "DCIM", "DSC_0001.JPG")), File.ReadAllBytes(Path.Combine(downloads, "Cam1.jpg")))
            Assert.Equal("Cam2.jpg", f.lblImageName.Text)
            Assert.NotNull(f.picCap.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub PathsConfigShowsAndAppliesTheSettings()
        NewCamera()
        ' The paths need not exist: the form only shows them, and saving writes them back
        ' unchanged.
        SetPaths("/pictures", "IMG", "/downloads")
        Using f As Form1 = ShowForm1()
            f.SetToolStripMenuItem.PerformClick()
            Dim paths As Paths_config = Nikon_controller.My.MyProject.Forms.Paths_config
            Assert.Equal({"/pictures", "IMG", "/downloads"}, {paths.lblPath.Text, paths.txtPrefix.Text, paths.lblpath2.Text})
            paths.txtPrefix.Text = "Shot"
            paths.Button1.PerformClick()
            Assert.True(paths.IsDisposed)
            Assert.Equal({"/pictures", "Shot", "/downloads"}, File.ReadAllLines(Path.Combine(ConfigDir, "Set Paths.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub ReportABugMailsTheReportWithItsAttachment()
        NewCamera()
        Dim attachment As String = Path.Combine(NewFolder(), "camera.log")
        File.WriteAllText(attachment, "shutter stuck")
        ' Python's smtpd DebuggingServer prints each mail it receives to standard output; -u keeps
        ' that output unbuffered so nothing is lost when the process is killed.
        Using server As Process = StartServer("-u -m smtpd -n -c DebuggingServer 127.0.0.1:25", 25),
              f As Form1 = ShowForm1()
            Try
                f.ReportABugToolStripMenuItem.PerformClick()
                Dim report As Form2 = Nikon_controller.My.MyProject.Forms.Form2
                ' Button1 is pressed with the form as it opens; whatever box it raises is
                ' dismissed, and the test only requires TextBox4 to be empty afterwards.
                Answering(Sub() report.Button1.PerformClick())
                Assert.Equal("", report.TextBox4.Text)
                Dim messages As List(Of String) = Answering(Sub() report.SendMail("user@example.org", "bugs@example.org", "", "Bug", "It froze", attachment, "127.0.0.1"))
                Assert.Equal({"E-mail sent"}, messages)
                Wait(500)
                ' ReadToEnd returns only at the end of the stream, which comes when the server
                ' exits; the 500 ms wait gives it time to print the mail first.
                server.Kill()
                Dim mail As String = server.StandardOutput.ReadToEnd()
                Assert.Contains("Subject: Bug", mail)
                Assert.Contains("camera.log", mail)
                Assert.Contains("It froze", mail)

                ' A missing attachment makes sending fail, and the error is reported in one
                ' message box rather than thrown.
                messages = Answering(Sub() report.SendMail("user@example.org", "bugs@example.org", "", "Bug", "It froze", attachment & ".missing", "127.0.0.1"))
                Assert.StartsWith("The e-mail could not be sent: ", messages.Single())
                report.Close()
            Finally
                If Not server.HasExited Then server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitleAndVersionAndCloses()
        NewCamera()
        Using f As Form1 = ShowForm1()
            f.AboutNikontrolToolStripMenuItem.PerformClick()
            Dim about As About = Nikon_controller.My.MyProject.Forms.About
            Assert.Contains("Version " & Nikon_controller.My.MyProject.Application.Info.Version.ToString, about.Label1.Text)
            about.Button1.PerformClick()
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub HelpFileShipsAndItsFailureIsReported()
        NewCamera()
        Assert.True(File.Exists(Path.Combine(BuildDir, "help.chm")))
        Using f As Form1 = ShowForm1()
            ' Mono cannot hand a document to the shell (shared/notes.md), so the Catch shows.
            Assert.Equal({"Help file unavailable!"}, Answering(Sub() f.NikontrolHelpToolStripMenuItem.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub GridLinesAreDrawnOverThePicture()
        NewCamera()
        Using f As Form1 = ShowForm1()
            f.CheckBox1.Checked = True
            Assert.Equal("Hide grid lines", f.CheckBox1.Text)
            Using shot As New Bitmap(f.picCap.Width, f.picCap.Height)
                f.picCap.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
                ' A vertical line must pass through a quarter of the width and a horizontal one
                ' through half the height.
                Assert.Equal(Color.Aqua.ToArgb(), shot.GetPixel(CInt(f.picCap.Width / 4), 10).ToArgb())
                Assert.Equal(Color.Aqua.ToArgb(), shot.GetPixel(10, CInt(f.picCap.Height / 2)).ToArgb())
            End Using
            f.CheckBox1.Checked = False
            Assert.Equal("Show grid lines", f.CheckBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WindowSavesOnCloseAndTheNextLoadRestores()
        NewCamera()
        ' Not in a Using, because Button5 closes and disposes the form, as the test asserts.
        Dim f As Form1 = ShowForm1()
        ' Raise calls the protected On methods as the mouse would; a leave after an enter must
        ' still leave a BackgroundImage on btnGrab.
        Raise(f.Button5, "MouseEnter")
        Assert.NotNull(f.Button5.BackgroundImage)
        Raise(f.btnGrab, "MouseEnter")
        Raise(f.btnGrab, "MouseLeave")
        Assert.NotNull(f.btnGrab.BackgroundImage)
        Raise(f.DomainUpDown1, "Enter")
        Assert.Equal(Color.Orange, f.DomainUpDown1.BackColor)
        Raise(f.DomainUpDown1, "Leave")
        Assert.Equal(Color.White, f.DomainUpDown1.BackColor)
        f.RadioButton2.Checked = True
        f.txtftp.Text = "127.0.0.1"
        f.txtuser.Text = "camera"
        f.txtpass.Text = "secret"
        Assert.Equal({"Are you sure you want to exit Nikontrol?"}, Answering(Sub() f.Button5.PerformClick()))
        Assert.True(f.IsDisposed)
        ' Config.txt holds 2 after RadioButton2 was chosen, and the next Load checks RadioButton2
        ' again.
        Assert.Equal({"2"}, File.ReadAllLines(Path.Combine(ConfigDir, "Config.txt")))
        ' begining.txt reads 1 after this first session and 2 after the second close below.
        Assert.Equal({"1"}, File.ReadAllLines(Path.Combine(ConfigDir, "begining.txt")))
        ' The password must not appear as plain text in FTP.txt, yet the next Load restores it.
        Assert.DoesNotContain("secret", File.ReadAllText(Path.Combine(ConfigDir, "FTP.txt")))

        Using again As Form1 = ShowForm1()
            Assert.True(again.RadioButton2.Checked)
            Assert.True(again.txtftp.Enabled)
            Assert.Equal({"127.0.0.1", "camera", "secret"}, {again.txtftp.Text, again.txtuser.Text, again.txtpass.Text})
            again.Close()
        End Using
        Assert.Equal({"2"}, File.ReadAllLines(Path.Combine(ConfigDir, "begining.txt")))
    End Sub

    <Fact>
    Public Sub AllDevicePropertiesShowsOneMessageEachWithItsValues()
        NewCamera()
        Using f As Form1 = ShowForm1()
            ' alldeviceproperties opens one box per camera property: 12 boxes in order, the first
            ' a read-only property and the third listing its valid values.
            Dim messages As List(Of String) = Answering(AddressOf f.alldeviceproperties)
            Assert.Equal(12, messages.Count)
            Assert.Equal("Manufacturer(1) = Folder Camera Works [READ ONLY]", messages(0))
            Assert.Equal("Exposure Index(3) = 200 [ valid values include:100, 200, 400, 800, 1600 ]", messages(2))
        End Using
    End Sub
End Class

Imports Nikon_controller
Imports Nikon_controller.gma.Drawing.ImageInfo

' The rules, branches and error paths that the jobs rest on.
Public Class RuleTests

    <Fact>
    Public Sub RationalTextIsParsedAndMalformedTextGivesNothing()
        NewCamera()
        ' Form1 is created but not shown, so the two parsers are tried without Load running.
        Using f As New Form1()
            ' pt_zecimale divides numerator by denominator, 28/10 giving 2.8, and returns 0 for
            ' text without a slash or with non-numeric parts.
            Assert.Equal(2.8, f.pt_zecimale("28/10"))
            Assert.Equal(0.0, f.pt_zecimale("28"))
            Assert.Equal(0.0, f.pt_zecimale("a/b"))
            ' pt_shutter_speed writes 1 over denominator divided by numerator: 2500/10 = 250 gives
            ' 1/250, 625/10 = 62.5 gives 1/62.5; a decimal numerator or no slash gives Nothing.
            Assert.Equal("1/250", f.pt_shutter_speed("10/2500"))
            Assert.Equal("1/62.5", f.pt_shutter_speed("10/625"))
            Assert.Null(f.pt_shutter_speed("1.5/2"))
            Assert.Null(f.pt_shutter_speed("250"))
        End Using
    End Sub

    <Fact>
    Public Sub FractionPrintsAWholeNumberWithoutItsDenominator()
        ' The fraction is not reduced, so 28/10 stays 28/10, and a denominator of 1 is dropped.
        Assert.Equal("28/10", New Fraction(28UI, 10UI).ToString())
        Assert.Equal("300", New Fraction(300UI, 1UI).ToString())
    End Sub

    <Fact>
    Public Sub AMissingTagThrowsAndTheGridShowsHiBoostForIso()
        Dim picture As String = Path.Combine(BuildDir, "data", "noiso.jpg")
        Dim info As New Info(picture)
        Assert.Equal("Folder Camera Works", info.EquipMake)
        ' A tag absent from the file throws KeyNotFoundException from its property instead of
        ' returning a default.
        Assert.Throws(Of KeyNotFoundException)(Function() info.ISOSpeed)
        NewCamera()
        Using f As Form1 = ShowForm1()
            ' Exif must get past that throw: row 9 falls back to Hi Boost Mode while the rows
            ' after it, at the same indexes as in a normal shot, are still filled.
            f.Exif(picture)
            Assert.Equal("Hi Boost Mode", f.DataGridView1.Rows(9).Cells(1).Value)
            Assert.Equal("1/250", f.DataGridView1.Rows(10).Cells(1).Value)
            Assert.Equal("Daylight", f.DataGridView1.Rows(12).Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutACameraTheJobsSayNoDevice()
        NewCamera()
        SetPaths(NewFolder(), "Cam", NewFolder())
        ' Clearing WIA_CAMERA after NewCamera leaves the settings files in place but no camera to
        ' find.
        Environment.SetEnvironmentVariable("WIA_CAMERA", Nothing)
        Using f As Form1 = ShowForm1()
            Assert.Equal("No WIA Devices Found!", f.lblName.Text)
            Assert.Equal("", f.lblMfg.Text)
            Assert.Equal(0, f.DomainUpDown1.Items.Count)
            ' Only the last message is checked; the confirmation before it is answered Yes, so the
            ' download is attempted.
            Dim messages As List(Of String) = Answering(Sub() f.DownloadAllPicturesToolStripMenuItem.PerformClick())
            Assert.Equal("Warning! Download could not be completed.", messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ACameraErrorOnAShotIsReportedAndTheButtonComesBack()
        Dim camera As String = NewCamera()
        Dim scene As String = Path.Combine(camera, "scene.jpg")
        SetPaths(NewFolder(), "IMG", NewFolder())
        Using f As Form1 = ShowForm1()
            ' Moving scene.jpg away after Load makes only the shot fail, not the reading of the
            ' settings.
            File.Move(scene, scene & ".off")
            Dim messages As List(Of String) = Answering(Sub() f.btnGrab.PerformClick())
            Assert.StartsWith("Problem Taking Picture.", messages.Single())
            Assert.True(f.btnGrab.Enabled)

            ' A series whose shot fails ends, and the next shot is saved again.
            f.elapse_sec.Text = "1"
            f.NumericUpDown1.Value = 2
            f.Button3.PerformClick()
            ' Wait runs inside Answering so the box raised by a timed shot is closed; a single
            ' message means the series ends after its first failure instead of trying the second
            ' picture.
            messages = Answering(Sub() Wait(1500))
            Assert.StartsWith("Problem Taking Picture.", messages.Single())
            File.Move(scene & ".off", scene)
            f.btnGrab.PerformClick()
            ' The failed shots saved nothing, so the next good shot is still IMG0.jpg.
            Assert.Equal("IMG0.jpg", f.lblImageName.Text)
            Assert.True(f.btnGrab.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TimeLapseStartNeedsSecondsAndMoreThanOnePicture()
        NewCamera()
        Using f As Form1 = ShowForm1()
            f.NumericUpDown1.Value = 2
            f.elapse_sec.Text = "0"
            Assert.False(f.Button3.Enabled)
            ' Leading zeros are stripped, 005 becoming 5.
            f.elapse_sec.Text = "005"
            Assert.Equal("5", f.elapse_sec.Text)
            Assert.True(f.Button3.Enabled)
            f.NumericUpDown1.Value = 1
            Assert.False(f.Button3.Enabled)
            f.NumericUpDown1.Value = 3
            ' A non-integer brings one warning, and Button3 remains enabled afterwards with three
            ' pictures set.
            Assert.Equal({"Insert integer numbers!"}, Answering(Sub() f.elapse_sec.Text = "2.5"))
            Assert.True(f.Button3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FtpFieldsWorkOnlyInUploadModeAndDropTheirPlaceholders()
        NewCamera()
        Using f As Form1 = ShowForm1()
            Assert.False(f.txtftp.Enabled Or f.txtuser.Enabled Or f.txtpass.Enabled)
            f.RadioButton2.Checked = True
            Assert.True(f.txtftp.Enabled And f.txtuser.Enabled And f.txtpass.Enabled)
            For Each field As TextBox In {f.txtftp, f.txtuser, f.txtpass}
                ' Each first Click clears the field's starting placeholder text.
                Raise(field, "Click")
                Assert.Equal("", field.Text)
            Next
            f.txtftp.Text = "127.0.0.1"
            ' Text the user typed is kept on a later Click; only the placeholder is cleared.
            Raise(f.txtftp, "Click")
            Assert.Equal("127.0.0.1", f.txtftp.Text)
            f.RadioButton1.Checked = True
            Assert.False(f.txtftp.Enabled)
        End Using
    End Sub
End Class

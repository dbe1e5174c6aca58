' Handles events from a WIA device manager and fetches the newest item from the selected device.
' On a matching event while no time-lapse runs, the checked radio button picks one of three modes.
' It saves the image under the first unused numbered name in a configured folder, or saves it and
' uploads it by FTP, or runs a device command first and shows the image from memory without
' saving. The save folder and name prefix come from the first two lines of a config file, reread
' on every event. Checkboxes then mirror the image and its EXIF details into the full-screen form,
' and the file name into the portable form, using the path the save step set. A second handler
' enables Button3 only when NumericUpDown1 exceeds 1 and elapse_sec holds a positive whole number.
Imports System.Net
Imports System.IO
Imports WIA

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SavePath is public but is overwritten from the config file at the start of every device
    ''' event, so a value set elsewhere lasts only until the next event.
    ''' </summary>
    Public SavePath As String
    ''' <summary>
    ''' Holds the device item count read during the last transfer, which also serves as the 1-based
    ''' index of the item taken.
    ''' </summary>
    Dim nr_poze As Integer
    Dim t As Threading.Thread

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' ProgressBar1 shows fixed steps (20, 60, 80, 100) during the FTP upload rather than bytes
    ''' sent, and it is hidden again whether the upload succeeds or fails.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' The outer Catch is empty, so a failure outside the inner Try blocks, such as a missing
    ''' config file or one with fewer than two lines, ends the handler silently and skips the
    ''' full-screen and portable updates as well.
    ''' </summary>
    Private Sub DeviceManager1_OnEvent(sender As Object, e As AxWIA._IDeviceManagerEvents_OnEventEvent) Handles DeviceManager1.OnEvent
        Try

            ' file stays Nothing unless a save branch sets it; File.Exists(Nothing) returns False,
            ' so the info grid further down is skipped for other events and for the in-memory
            ' branch.
            Dim file As String
            Dim files() As String = IO.File.ReadAllLines(Application.StartupPath & "\Config\Set Paths.txt")
            SavePath = files(0)
            Dim prefix As String = files(1)
            ' Only this event ID is handled, and only while timeLapseRunning is 0. The full-screen
            ' and portable updates further down run for every event.
            If e.eventID = "{4C8F4EF5-E14F-11D2-B326-00C04F68CE61}" And timeLapseRunning = 0 Then

                If RadioButton1.Checked = True Then
                    DataGridView1.Visible = True
                    picCap.BackgroundImage = Nothing


                    Dim wiadialog As WIA.CommonDialog
                    Dim item As WIA.Item
                    Dim imagefile As WIA.ImageFile
                    Dim formatID As String

                    Try
                        wiadialog = New WIA.CommonDialogClass
                        nr_poze = SelectedDevice.Items.Count
                        ' WIA item collections are 1-based, so index Count is the last item, taken
                        ' as the newest shot. With no items this throws and the Catch below says
                        ' so.
                        item = SelectedDevice.Items(nr_poze)
                        imagefile = wiadialog.ShowTransfer(item)
                        formatID = imagefile.FormatID

                        ' The RAW notice only informs; the code still saves the data under a .jpg
                        ' name and tries to load it, and a load failure lands in the Catch below.
                        If formatID <> WIA.FormatID.wiaFormatJPEG Then
                            MsgBox("Your picture is RAW so the Nikontrol can't display it", MsgBoxStyle.Information, "Nikontrol 3k")
                        End If
                        Dim nr_poze_same_name As Integer = 0
                        Dim searching As Boolean = True

                        ' Tries prefix0.jpg, prefix1.jpg and so on until a name is free, so
                        ' existing files are never overwritten. Example: with prefix "IMG" and
                        ' IMG0.jpg and IMG1.jpg present, the image is saved as IMG2.jpg.
                        Do While searching
                            file = IO.Path.Combine(SavePath, prefix & nr_poze_same_name.ToString & ".jpg")
                            If Not System.IO.File.Exists(file) Then
                                SavedFilePath = file
                                imagefile.SaveFile(file)
                                lblImageName.Text = prefix & nr_poze_same_name.ToString & ".jpg"
                                Me.picCap.Image = System.Drawing.Image.FromFile(file)
                                ' nume_fisier is set only in this branch; the FTP branch leaves it
                                ' at its previous value.
                                nume_fisier = file
                                searching = False
                            End If

                            ' The counter also advances after a successful save, but searching is
                            ' already False, so the loop exits.
                            nr_poze_same_name += 1
                        Loop

                        ' If the transfer or save throws, this call is skipped because control
                        ' goes straight to the Catch.
                        Exif(file)

                    Catch ex As Exception
                        MsgBox("Warning! The picture could not be saved or shown. " & ex.Message, MsgBoxStyle.Exclamation, "Nikontrol 3k")
                    End Try
                    ' The button is re-enabled even after a failed save, since the Catch does not
                    ' return.
                    btnGrab.Enabled = True

                End If
                If RadioButton3.Checked = True Then
                    Dim wiadialog As WIA.CommonDialog
                    Dim item As WIA.Item
                    Dim imagefile As WIA.ImageFile
                    Dim formatID As String
                    Dim imageData() As Byte
                    Dim img As Image
                    Dim imageStream As MemoryStream
                    ' The Catch of this branch is empty, so any failure here, including the device
                    ' command, shows no message and leaves picCap blank.
                    Try
                        DataGridView1.Visible = False
                        picCap.Image = Nothing

                        ' The device command runs before the item count is read, so the item taken
                        ' is the last one present once the command returns.
                        SelectedDevice.ExecuteCommand("{9B26B7B2-ACAD-11D2-A093-00C04F72DC3C}")
                        wiadialog = New WIA.CommonDialogClass
                        nr_poze = SelectedDevice.Items.Count
                        item = SelectedDevice.Items(nr_poze)
                        imagefile = wiadialog.ShowTransfer(item)
                        formatID = imagefile.FormatID
                        If formatID <> WIA.FormatID.wiaFormatJPEG Then
                            MsgBox("Your picture is RAW so the Nikontrol can't display it", MsgBoxStyle.Information, "Nikontrol 3k")
                        End If
                        ' The image is decoded from the transferred bytes in memory and never
                        ' written to disk, so file stays unset and this branch makes no EXIF call
                        ' and no name-label update.
                        imageData = imagefile.FileData.BinaryData
                        imageStream = New IO.MemoryStream(imageData)
                        img = System.Drawing.Image.FromStream(imageStream)
                        picCap.Image = img
                    Catch ex As Exception

                    End Try
                    btnGrab.Enabled = True
                End If
                ' Same numbered save as the first branch, followed by an upload of the saved file.
                If RadioButton2.Checked = True Then
                    DataGridView1.Visible = True
                    picCap.BackgroundImage = Nothing

                    Dim wiadialog = New WIA.CommonDialogClass
                    Dim item As WIA.Item
                    Dim imagefile As WIA.ImageFile
                    Dim formatID As String
                    Dim nr_poze_same_name As Integer = 0

                    Try
                        nr_poze = SelectedDevice.Items.Count
                        item = SelectedDevice.Items(nr_poze)
                        imagefile = wiadialog.ShowTransfer(item)
                        formatID = imagefile.FormatID
                        If formatID <> WIA.FormatID.wiaFormatJPEG Then
                            MsgBox("Your picture is RAW so the Nikontrol can't display it", MsgBoxStyle.Information, "Nikontrol 3k")
                        End If
                        Dim searching As Boolean = True

                        Do While searching
                            file = IO.Path.Combine(SavePath, prefix & nr_poze_same_name.ToString & ".jpg")
                            If Not System.IO.File.Exists(file) Then
                                SavedFilePath = file
                                imagefile.SaveFile(file)
                                lblImageName.Text = prefix & nr_poze_same_name.ToString & ".jpg"
                                Me.picCap.Image = System.Drawing.Image.FromFile(file)
                                ' searching is cleared before Exif and the upload run, so an
                                ' upload failure still ends the loop and the local copy stays in
                                ' place.
                                searching = False
                                Exif(file)
                                Try
                                    Me.ProgressBar1.Visible = True
                                    Me.ProgressBar1.Value = 20
                                    Dim requestStream As Stream
                                    ' The remote name matches the local one and is placed directly
                                    ' under the host or path typed in txtftp, with credentials
                                    ' taken from txtuser and txtpass.
                                    Dim ftpClient As FtpWebRequest = DirectCast(FtpWebRequest.Create("ftp://" & txtftp.Text & "/" & prefix & nr_poze_same_name.ToString & ".jpg"), FtpWebRequest)
                                    ftpClient.Credentials = New System.Net.NetworkCredential(txtuser.Text, txtpass.Text)
                                    ftpClient.Method = System.Net.WebRequestMethods.Ftp.UploadFile

                                    Me.ProgressBar1.Value = 60
                                    ' The whole file is read into memory and written in one call.
                                    Dim buffer As Byte() = IO.File.ReadAllBytes(file)
                                    requestStream = ftpClient.GetRequestStream()
                                    requestStream.Write(buffer, 0, buffer.Length)
                                    Me.ProgressBar1.Value = 80
                                    requestStream.Close()

                                    requestStream.Dispose()
                                    Me.ProgressBar1.Value = 100
                                    MsgBox("Upload complete!", MsgBoxStyle.Information, "Nikontrol 3k")
                                    Me.ProgressBar1.Visible = False
                                Catch ex As Exception
                                    ' Upload errors are caught here and not rethrown, so the outer
                                    ' save-failure warning is not shown for them.
                                    MsgBox("Unable to upload picture to FTP! Please check if your FTP data is correct.", MsgBoxStyle.Critical, "Nikontrol 3k")
                                    Me.ProgressBar1.Visible = False
                                End Try
                            End If

                            nr_poze_same_name += 1
                        Loop

                    Catch ex As Exception
                        MsgBox("Warning! The picture could not be saved or shown. " & ex.Message, MsgBoxStyle.Exclamation, "Nikontrol 3k")
                    End Try
                End If
                ' Runs for each matching event, whichever branch, if any, was taken.
                btnGrab.Enabled = True
            End If
            ' picCap holds whatever the last capture left in it, so for other events the
            ' full-screen form is refreshed with the previous image.
            If CheckBox2.Checked = True Then
                Full_screen_form.Show()

                Full_screen_form.PictureBox1.Image = picCap.Image
                ' The in-memory branch has no saved file to read, so only the image is mirrored.
                If RadioButton3.Checked = False Then
                    Try
                        If IO.File.Exists(file) Then
                            Dim inf As New gma.Drawing.ImageInfo.Info(file)
                            ' Fixed row indexes 1 and 3 to 15 are written, so the full-screen grid
                            ' needs at least 16 rows; if it has fewer, the inner Catch stops at
                            ' the first missing row and leaves the earlier rows filled.
                            Full_screen_form.DataGridView1.Rows.Item(1).Cells(0).Value = "File info"
                            Full_screen_form.DataGridView1.Rows.Item(3).Cells(0).Value = "X & Y Resolution "
                            Full_screen_form.DataGridView1.Rows.Item(3).Cells(1).Value = Convert.ToString(inf.XResolution) & " x " & Convert.ToString(inf.YResolution)
                            Full_screen_form.DataGridView1.Rows.Item(4).Cells(0).Value = "Resolution Unit"
                            Full_screen_form.DataGridView1.Rows.Item(4).Cells(1).Value = inf.ResolutionUnit
                            Full_screen_form.DataGridView1.Rows.Item(5).Cells(0).Value = "Orientation"
                            Full_screen_form.DataGridView1.Rows.Item(5).Cells(1).Value = inf.Orientation
                            Full_screen_form.DataGridView1.Rows.Item(6).Cells(0).Value = "Manufacturer"
                            Full_screen_form.DataGridView1.Rows.Item(6).Cells(1).Value = inf.EquipMake
                            Full_screen_form.DataGridView1.Rows.Item(7).Cells(0).Value = "Model"
                            Full_screen_form.DataGridView1.Rows.Item(7).Cells(1).Value = inf.EquipModel
                            Full_screen_form.DataGridView1.Rows.Item(8).Cells(0).Value = "Exposure program"
                            Full_screen_form.DataGridView1.Rows.Item(8).Cells(1).Value = inf.ExposureProg
                            Full_screen_form.DataGridView1.Rows.Item(9).Cells(0).Value = "Metering Mode"
                            Full_screen_form.DataGridView1.Rows.Item(9).Cells(1).Value = inf.MeteringMode
                            Full_screen_form.DataGridView1.Rows.Item(10).Cells(0).Value = "F Number"
                            ' FNumber and FocalLength pass through pt_zecimale as text, and
                            ' exposure time passes through pt_shutter_speed, before they are
                            ' shown.
                            Full_screen_form.DataGridView1.Rows.Item(10).Cells(1).Value = pt_zecimale(inf.FNumber.ToString)
                            Full_screen_form.DataGridView1.Rows.Item(11).Cells(0).Value = "Focal length"
                            Full_screen_form.DataGridView1.Rows.Item(11).Cells(1).Value = pt_zecimale(inf.FocalLength.ToString)
                            Try
                                Full_screen_form.DataGridView1.Rows.Item(12).Cells(0).Value = "ISO sensitivity"
                                ' If reading ISOSpeed throws, the cell shows "Hi Boost Mode"
                                ' instead and the remaining rows are still filled.
                                Full_screen_form.DataGridView1.Rows.Item(12).Cells(1).Value = inf.ISOSpeed
                            Catch ex As Exception
                                Full_screen_form.DataGridView1.Rows.Item(12).Cells(1).Value = "Hi Boost Mode"
                            End Try
                            Full_screen_form.DataGridView1.Rows.Item(13).Cells(0).Value = "Exposure time"
                            Full_screen_form.DataGridView1.Rows.Item(13).Cells(1).Value = pt_shutter_speed(inf.ExposureTime.ToString)
                            Full_screen_form.DataGridView1.Rows.Item(14).Cells(0).Value = "Flash"
                            ' Bit 0 of the flash value tells whether it fired.
                            Select Case inf.FlashModes And 1
                                Case 0
                                    Full_screen_form.DataGridView1.Rows.Item(14).Cells(1).Value = "Flash did not fired"
                                Case Else
                                    Full_screen_form.DataGridView1.Rows.Item(14).Cells(1).Value = "Flash fired"


                            End Select
                            Full_screen_form.DataGridView1.Rows.Item(15).Cells(0).Value = "Light source"

                            ' The light source is compared as text against numeric cases. A value
                            ' not listed is shown as its number.
                            Select Case Convert.ToString(inf.LightSource)
                                Case 0
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Unknown"
                                Case 1
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Daylight"
                                Case 2
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Fluorescent"
                                Case 3
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Tungsten"
                                Case 10
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Flash"
                                Case 17
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "StandardLightA"
                                Case 18
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "StandardLightB"
                                Case 19
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "StandardLightC"
                                Case 20
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "D55"
                                Case 21
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "D65"
                                Case 22
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "D75"
                                Case 255
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = "Other"
                                ' For example, a light source of 21 shows "D65", while 4 matches
                                ' no case and the cell shows 4.
                                Case Else
                                    Full_screen_form.DataGridView1.Rows.Item(15).Cells(1).Value = inf.LightSource
                            End Select
                        End If
                    Catch ex As Exception

                    End Try
                End If

            End If

            If CheckBox3.Checked = True Then

                ' Copies the current label, so after the in-memory branch the portable form
                ' receives the previous capture's name.
                Portable.lblImageName.Text = lblImageName.Text
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Example: 5 with elapse_sec "10" enables Button3, and 1 with "10" disables it. Non-numeric
    ''' text makes Convert.ToInt32 throw, and the empty Catch leaves Button3 as it was.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Try
            ' And does not short-circuit, so the text is parsed even when the count is 1 or less;
            ' if parsing throws, the button is not disabled.
            If NumericUpDown1.Value > 1 And Convert.ToInt32(elapse_sec.Text) > 0 Then
                Button3.Enabled = True
            Else
                Button3.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' nume_fisier is declared without a type, so it holds an Object; only the first save branch
    ''' writes it.
    ''' </summary>
    Dim nume_fisier
End Class

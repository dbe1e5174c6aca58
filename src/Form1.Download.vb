' Event handlers of the main form: focus and hover feedback on several controls, opening the paths
' dialog and a context menu, toggling a companion window, and a bulk download of JPEG pictures
' from the selected WIA device. The download reads a prefix and a folder from the paths config
' file and walks the device's items. It saves each JPEG under the first free numbered name and
' shows it in picCap. A running counter shared across items keeps the numbering moving forward, so
' files already in the folder are never overwritten.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.IO
Imports WIA
Imports Nikon_controller.gma.Drawing.ImageInfo


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button whose only handlers here switch the cursor to a hand while the mouse is over it.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Colours the elapse_sec box orange while it has focus; the Leave handler restores white, and
    ''' any error is ignored.
    ''' </summary>
    Private Sub elapse_sec_Enter(sender As Object, e As System.EventArgs) Handles elapse_sec.Enter
        Try
            elapse_sec.BackColor = Color.Orange
        Catch ex As Exception
        End Try
    End Sub

    Private Sub elapse_sec_Leave(sender As Object, e As System.EventArgs) Handles elapse_sec.Leave
        Try
            elapse_sec.BackColor = Color.White
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SetToolStripMenuItem.Click
        Paths_config.Show()
    End Sub

    ''' <summary>
    ''' Shows ContextMenuStrip3 at the mouse's screen position, so the menu opens where the label
    ''' was clicked.
    ''' </summary>
    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        ContextMenuStrip3.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then copies every JPEG the device offers into the configured folder;
    ''' answering No does nothing.
    ''' </summary>
    Private Sub DownloadAllPicturesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllPicturesToolStripMenuItem.Click
        If MessageBox.Show("Are you sure you want to download pictures?", "Nikontrol 3k", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Try
                'Read file with paths
                Dim lines As String() = System.IO.File.ReadAllLines(Application.StartupPath & "\Config\Set Paths.txt")
                ' The prefix is the second line and the folder the third; a missing file, or one
                ' with fewer than three lines, lands in the outer Catch with the set-the-paths
                ' warning.
                Dim prefix As String = lines(1)
                Dim set_path As String = lines(2)

                ' Shared by all items, so each search for a free name resumes after the last
                ' number tried.
                Dim image_number As Integer = 0

                Try
                    Dim itemCount As Integer = 0

                    itemCount = SelectedDevice.Items.Count
                    ' A device with no items ends silently, without the completion message.
                    If itemCount > 0 Then
                        ' WIA item collections are indexed from 1, hence 1 To itemCount.
                        For i As Integer = 1 To itemCount
                            Dim item1 As WIA.Item = SelectedDevice.Items(i)

                            For Each imageFormat As String In item1.Formats
                                If imageFormat = WIA.FormatID.wiaFormatJPEG Then
                                    ' The picture is transferred once; the loop below only
                                    ' searches for a file name to save it under.
                                    Dim imageFile As WIA.ImageFile = item1.Transfer(imageFormat)
                                    Dim DoTransfer As Boolean = True

                                    ' Tries prefix0.jpg, prefix1.jpg and so on; with prefix IMG
                                    ' and IMG0.jpg and IMG1.jpg already present, the picture is
                                    ' saved as IMG2.jpg and the counter moves on to 3.
                                    Do While DoTransfer

                                        'If file not exists than save it to the path specified
                                        Dim full_path As String
                                        full_path = IO.Path.Combine(set_path, prefix & image_number.ToString & ".jpg")

                                        If File.Exists(full_path) = False Then

                                            ' Set before the save, so SavedFilePath holds the
                                            ' latest file written.
                                            SavedFilePath = full_path
                                            imageFile.SaveFile(full_path)

                                            lblImageName.Text = prefix & image_number.ToString & ".jpg"

                                            Try
                                                ' Image.FromFile keeps the file open while the image
                                                ' is displayed, so the previous one is released.
                                                Dim shown As Image = picCap.BackgroundImage
                                                picCap.BackgroundImage = Image.FromFile(full_path)
                                                If shown IsNot Nothing Then shown.Dispose()
                                            Catch ex As Exception
                                            End Try

                                            DoTransfer = False
                                        End If
                                        ' Runs for taken and new names alike, so the next picture
                                        ' starts at the following number.
                                        image_number = image_number + 1
                                    Loop
                                End If
                            Next
                        Next
                        MsgBox("Download complete!", MsgBoxStyle.Information, "Nikontrol 3k")
                    End If
                Catch Ex As Exception
                    ' Any transfer or save failure stops the whole download, so items after the
                    ' failing one are not copied.
                    MsgBox("Warning! Download could not be completed.", MsgBoxStyle.Exclamation, "Nikontrol 3k")
                End Try
            Catch ex As Exception
                MsgBox("Warning! Download could not be completed. Please set the paths first.", MsgBoxStyle.Exclamation, "Nikontrol 3k")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Swaps the grab button's artwork to its highlighted version from the poze folder under the
    ''' startup path; MouseLeave loads the plain one back.
    ''' </summary>
    Private Sub btnGrab_MouseEnter(sender As Object, e As System.EventArgs) Handles btnGrab.MouseEnter
        btnGrab.BackgroundImage = Bitmap.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "Take_picture_on.png"))
    End Sub

    Private Sub btnGrab_MouseLeave(sender As Object, e As System.EventArgs) Handles btnGrab.MouseLeave
        btnGrab.BackgroundImage = Bitmap.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "Take_picture_off.png"))
    End Sub

    Private Sub Button6_MouseEnter(sender As Object, e As System.EventArgs) Handles Button6.MouseEnter
        Button6.Cursor = Cursors.Hand
    End Sub

    Private Sub Button6_MouseLeave(sender As Object, e As System.EventArgs) Handles Button6.MouseLeave
        Button6.Cursor = Cursors.Arrow
    End Sub

    Private Sub Label1_MouseEnter(sender As Object, e As System.EventArgs) Handles Label1.MouseEnter
        Label1.Cursor = Cursors.Hand
    End Sub

    Private Sub Label1_MouseLeave(sender As Object, e As System.EventArgs) Handles Label1.MouseLeave
        Label1.Cursor = Cursors.Arrow
    End Sub

    Private Sub Label2_MouseEnter(sender As Object, e As System.EventArgs) Handles Label2.MouseEnter
        Label2.Cursor = Cursors.Hand
    End Sub

    Private Sub Label2_MouseLeave(sender As Object, e As System.EventArgs) Handles Label2.MouseLeave
        Label2.Cursor = Cursors.Arrow
    End Sub

    Private Sub Label6_MouseEnter(sender As Object, e As System.EventArgs) Handles Label6.MouseEnter
        Label6.Cursor = Cursors.Hand
    End Sub

    Private Sub Label6_MouseLeave(sender As Object, e As System.EventArgs) Handles Label6.MouseLeave
        Label6.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Checking minimizes this form and shows Portable, unchecking closes Portable; errors from
    ''' either are ignored.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Try
            If CheckBox3.Checked = True Then
                Me.WindowState = FormWindowState.Minimized
                Portable.Show()
            Else
                Portable.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class

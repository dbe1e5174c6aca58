''' <summary>
''' A settings form that keeps a save folder, a filename prefix and a download folder, reading them
''' from and writing them back to a three-line text file in the application's Config folder. On load
''' the file fills SavePath, the prefix box and downpath, and each label mirrors its path. The
''' folder buttons change a field and its label together. Saving writes the labels in the same order
''' the loader reads them, so both orders must match.
''' </summary>
Public Class Paths_config

    Public SavePath As String
    Dim rejected_path As String
    Dim downpath As String
    Dim begin As Integer

    Private Sub Paths_config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing icon or image file is ignored, so the form still opens.
        Try
            Dim appic As Icon = New Icon(Application.StartupPath & "\poze\favicon.ico")
            Me.Icon = appic
            Button1.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "Take_picture_off.png"))
        Catch ex As Exception
        End Try
        Try
            ' Lines are read as 0 save folder, 1 prefix, 2 download folder; a two-line file fills
            ' the first two and then throws silently, leaving downpath and its label unset.
            Dim line As String() = System.IO.File.ReadAllLines(Application.StartupPath & "\Config\Set Paths.txt")
            SavePath = line(0)
            lblPath.Text = SavePath
            txtPrefix.Text = line(1)
            downpath = line(2)
            lblpath2.Text = downpath
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Dim fd As New FolderBrowserDialog
        fd.Description = "Choose the folder you wish to save the images to."


        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            SavePath = fd.SelectedPath
            lblPath.Text = SavePath

        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim fd As New FolderBrowserDialog
        fd.Description = "Choose the folder you wish to save the image to."

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            downpath = fd.SelectedPath
            lblpath2.Text = downpath

        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fd As New FolderBrowserDialog
        fd.Description = "Choose the folder you wish to save the image to."

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            rejected_path = fd.SelectedPath

        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim sw As New System.IO.StreamWriter(Application.StartupPath & "\Config\Set Paths.txt")
            ' Writing the labels rather than the fields works because every assignment to SavePath
            ' or downpath also sets its label.
            sw.WriteLine(lblPath.Text)
            sw.WriteLine(txtPrefix.Text)
            sw.WriteLine(lblpath2.Text)

            sw.Close()
        Catch ex As Exception
            MsgBox("Warning! The paths could not be saved. " & ex.Message, MsgBoxStyle.Exclamation, "Nikontrol 3k")
        End Try
        ' The window closes even when writing failed, after saying so.
        Me.Close()

    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        ' Hovering swaps to the "on" image and leaving restores "off", reloading the file from
        ' disk each time.
        Button1.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "Take_picture_on.png"))

    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        Button1.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "Take_picture_off.png"))
    End Sub
End Class

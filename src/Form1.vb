' Drives a camera through WIA from a borderless window: it picks the device, fires single shots or
' a timed series of shots, and can draw a grid over the preview. Form1_Load restores the capture
' option, FTP address, user, password and a picture counter from text files under Config, and
' Form1_FormClosing writes them back in the same line order. A timed series runs through shared
' state: Button3_Click starts Timer1, each Timer1_Tick fires one shot and advances tick, and the
' series ends when tick reaches NumericUpDown1. Most steps sit in their own Try blocks, so a
' missing file or absent device leaves the control at its default and the rest of the step still
' runs.
Imports Microsoft.Win32
Imports WIA
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Web.HttpUtility


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtftp As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblMfg As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnGrab As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents elapse_sec As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents txtuser As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents picCap As System.Windows.Forms.PictureBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DownloadAllPicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Device As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblImageName As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Holds the camera chosen in GetDevice; it stays Nothing when no device was picked, so every
    ''' ExecuteCommand on it throws and lands in that handler's Catch.
    ''' </summary>
    Private SelectedDevice As WIA.Device
    ''' <summary>
    ''' Win32 values used by AddSysMenu (window style index and system-menu style bit) and by
    ''' WndProc (hit-test and non-client double-click messages).
    ''' </summary>
    Const GWL_STYLE As Integer = (-16)
    Const WS_SYSMENU As Integer = &H80000
    Const WM_NCHITTEST As Integer = &H84
    Const WM_NCLBUTTONDBLCLK As Integer = &HA3
    ''' <summary>
    ''' Set to 1 when a series starts and back to 0 when it ends or is stopped.
    ''' </summary>
    Dim timeLapseRunning As Integer
    ''' <summary>
    ''' Number of shots already fired in the current series; it is reset to 0 on every way a series
    ''' ends, so the next series counts from zero.
    ''' </summary>
    Dim tick As Integer
    ''' <summary>
    ''' Picture counter loaded from begining.txt; closing stores it plus one, so a file holding 7
    ''' gives 7 now and 8 on the next run.
    ''' </summary>
    Dim begin As Integer

    ''' <summary>
    ''' Sends the capture command, identified by its GUID, to the selected device.
    ''' </summary>
    Private Sub btnGrab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrab.Click
        Try
            ' The button is disabled before the command; in this handler only the failure path
            ' turns it back on.
            btnGrab.Enabled = False
            SelectedDevice.ExecuteCommand("{AF933CAC-ACAD-11D2-A093-00C04F72DC3C}")
        Catch ex As Exception
            MessageBox.Show("Problem Taking Picture. Please make sure that the camera is plugged in and is not in use by another application. " & vbCrLf & "Extra Info:" & ex.Message, "Problem Grabbing Picture", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            btnGrab.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the style change needs the window handle, the lookup tables are filled
    ''' before fnExposureISOChange runs, and GetDevice has to pick a device before the event
    ''' registration and the settings code that follows.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AddSysMenu()
        Catch ex As Exception

        End Try
        Try
            dicShutterTable = CreateObject("Scripting.Dictionary")
            dicWBTable = CreateObject("Scripting.Dictionary")
            Shutter_Values()
            WB_Values()
        Catch ex As Exception

        End Try
        GetDevice()
        Try
            ' Registers with DeviceManager1 for the event with this ID, where "*" asks for it from
            ' every device rather than one device ID.
            DeviceManager1.RegisterEvent("{4C8F4EF5-E14F-11D2-B326-00C04F68CE61}", "*")
        Catch ex As Exception

        End Try
        fnExposureISOChange()
        'reads back what Form1_FormClosing saved
        Try
            ' A missing file or an unknown first line leaves every radio button as the designer
            ' set it.
            Dim sr As New StreamReader(Application.StartupPath + "\Config\Config.txt")
            Select Case sr.ReadLine()
                Case "1"
                    RadioButton1.Checked = True
                Case "2"
                    RadioButton2.Checked = True
                Case "3"
                    RadioButton3.Checked = True
            End Select
            sr.Close()
        Catch ex As Exception

        End Try
        Try
            Dim sr4 As New StreamReader(Application.StartupPath + "\Config\FTP.txt")
            txtftp.Text = sr4.ReadLine()
            txtuser.Text = sr4.ReadLine()
            ' Reverses the Base64 and DPAPI step of Form1_FormClosing; decryption only works for
            ' the same Windows user, and any failure is swallowed with address and user already
            ' filled in and the password left as it was.
            txtpass.Text = System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(sr4.ReadLine()), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            sr4.Close()
        Catch ex As Exception

        End Try
        Try
            Dim sr5 As New StreamReader(Application.StartupPath + "\Config\begining.txt")
            ' An empty or non-numeric line throws, which leaves begin at 0.
            begin = Convert.ToInt32(sr5.ReadLine())
            sr5.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'when closing the form the program saves the capture option, user, password, ftp adress
        'and the numbers of the picture in variable begin

        Try
            ' The file gets no line when none of the three buttons is checked, and Form1_Load then
            ' keeps the designer default.
            Dim sw As New StreamWriter(Application.StartupPath + "\Config\Config.txt")
            If RadioButton1.Checked = True Then
                sw.WriteLine("1")
            ElseIf RadioButton2.Checked = True Then
                sw.WriteLine("2")
            ElseIf RadioButton3.Checked = True Then
                sw.WriteLine("3")
            End If
            sw.Close()
        Catch ex As Exception


        End Try
        Try
            ' The line order is address, user, password; the password is encrypted for the
            ' current user (DPAPI) and written as Base64.
            Dim sw4 As New StreamWriter(Application.StartupPath + "\Config\FTP.txt")
            sw4.WriteLine(txtftp.Text)
            sw4.WriteLine(txtuser.Text)
            sw4.WriteLine(Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(txtpass.Text), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
            sw4.Close()
        Catch ex As Exception

        End Try
        Try
            Dim sw5 As New StreamWriter(Application.StartupPath + "\Config\begining.txt")
            sw5.WriteLine(begin + 1)
            sw5.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the WIA device picker; with the second argument False a single present device is taken
    ''' without a dialog, and with the third True a cancel raises an error instead of returning
    ''' Nothing, so both cases end in the same "No WIA Devices Found!" labels.
    ''' </summary>
    Private Sub GetDevice()
        Dim wiaCommonDialog As New CommonDialogClass
        Try
            Dim Device As WIA.Device = wiaCommonDialog.ShowSelectDevice(WiaDeviceType.UnspecifiedDeviceType, False, True)
            If Device IsNot Nothing Then
                ' Reads only the Manufacturer and Name properties into the labels; the others are
                ' skipped.
                For Each property1 As WIA.Property In Device.Properties
                    Select Case property1.Name
                        Case "Manufacturer"
                            lblMfg.Text = property1.Value.ToString
                        Case "Name"
                            lblName.Text = property1.Value.ToString
                    End Select
                Next

                'Save the selected camera in the saved form level variable.
                SelectedDevice = Device
            Else
                'User chose cancel, and did not pick a camera
                lblName.Text = "No WIA Devices Found!"
                lblMfg.Text = Nothing
            End If
        Catch ex As Exception
            lblName.Text = "No WIA Devices Found!"
            lblMfg.Text = Nothing
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        timeLapseRunning = 1
        'the loop will begin and the timer will be started with the value given in
        'the textbox
        Button3.Enabled = False
        Try
            ' An interval of 0 starts nothing and leaves Button3 disabled; non-numeric text throws
            ' here and goes to the Catch.
            If Not Convert.ToInt32(elapse_sec.Text) = 0 Then
                Timer1.Enabled = True
                ' Seconds become milliseconds, so "5" gives a 5000 ms tick; the first shot comes
                ' one full interval after the start, not at once.
                Timer1.Interval = Convert.ToInt32(elapse_sec.Text) * 1000
                Timer1.Start()
            End If
        Catch ex As Exception
            Timer1.Stop()

            ' After the reset to 0 the condition that follows cannot hold, so Button3 stays
            ' disabled until the text is changed again.
            elapse_sec.Text = 0
            If Not elapse_sec.TabIndex = 0 Then
                If NumericUpDown1.Value > 1 And Convert.ToInt32(elapse_sec.Text) > 0 Then
                    Button3.Enabled = True
                End If
            End If
        End Try

    End Sub

    Private Sub elapse_sec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles elapse_sec.TextChanged
        'enables button3 if the repeat times are biger than 1
        Try
            ' Rewrites the text in canonical integer form, so "007" becomes "7"; empty text
            ' compares equal to Nothing in VB and skips this step.
            If Not elapse_sec.Text = Nothing Then
                elapse_sec.Text = Convert.ToInt32(elapse_sec.Text).ToString
            End If
        Catch ex As Exception
            MsgBox("Insert integer numbers!", MsgBoxStyle.Critical, "Nikontrol 3k")

        End Try
        Try
            ' Button3 is offered only for a positive interval with more than one repeat; with
            ' empty or non-numeric text the conversion throws and the button keeps its previous
            ' state.
            If Convert.ToInt32(elapse_sec.Text) > 0 And NumericUpDown1.Value > 1 Then
                Button3.Enabled = True
            Else
                Button3.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'if the tick value is lower than the value of repeat times will start the picture taking procedure and when 
        'the target value of lines is reached it stops
        Try
            ' With NumericUpDown1 at 3, ticks one to three shoot while tick goes 0 to 2, and the
            ' fourth tick only stops the timer, so the series ends one interval after its last
            ' shot.
            If tick < NumericUpDown1.Value Then
                SelectedDevice.ExecuteCommand("{AF933CAC-ACAD-11D2-A093-00C04F72DC3C}")
                tick = tick + 1
            Else
                Timer1.Stop()
                timeLapseRunning = 0
                tick = 0
                ' Same rule as elapse_sec_TextChanged for offering the start button again.
                If Not elapse_sec.TabIndex = 0 Then
                    If NumericUpDown1.Value > 1 And Convert.ToInt32(elapse_sec.Text) > 0 Then
                        Button3.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' The series ends before the message, whose wait would let further ticks run.
            Timer1.Stop()
            timeLapseRunning = 0
            tick = 0
            MessageBox.Show("Problem Taking Picture. Please make sure that the camera is plugged in and is not in use by another application. " & vbCrLf & "Extra Info:" & ex.Message, "Problem Grabbing Picture", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, "Nikontrol 3k")

            If Not elapse_sec.TabIndex = 0 Then
                If NumericUpDown1.Value > 1 And Convert.ToInt32(elapse_sec.Text) > 0 Then
                    Button3.Enabled = True
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The FTP fields are editable only while the second capture option is chosen; their values are
    ''' still saved on close either way.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        'used the enable the option to capture to an ftp server
        If RadioButton2.Checked = True Then
            txtftp.Enabled = True
            txtuser.Enabled = True
            txtpass.Enabled = True
        Else
            txtftp.Enabled = False
            txtuser.Enabled = False
            txtpass.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the count, the interval and the series state; Button3 is enabled again only through
    ''' elapse_sec_TextChanged once a new interval is typed.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'stop button
        Try
            timeLapseRunning = 0
            Timer1.Stop()
            tick = 0
            NumericUpDown1.Value = 0
            elapse_sec.Text = 0
            If Not elapse_sec.TabIndex = 0 Then
                If NumericUpDown1.Value > 1 And Convert.ToInt32(elapse_sec.Text) > 0 Then
                    Button3.Enabled = True
                End If
            End If
            MsgBox("Time elapse stopped!", MsgBoxStyle.Exclamation, "Nikontrol 3k")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'opens the About form
        Try
            About.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If MessageBox.Show("Are you sure you want to exit Nikontrol?", "Nikontrol 3k", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Me.WindowState = FormWindowState.Minimized
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The hover images are loaded from the "poze" folder next to the executable; if a file is
    ''' missing the error is ignored and the previous image stays.
    ''' </summary>
    Private Sub Button5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.MouseEnter
        Try
            Button5.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "close-over.png"))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.MouseLeave
        Try
            Button5.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "close.png"))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.MouseEnter
        Try
            Button7.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "minimize-over.png"))
        Catch ex As Exception

        End Try

    End Sub


    Private Sub Button7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.MouseLeave
        Try
            Button7.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "poze", "minimize.png"))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the current window style, sets the system-menu bit and writes it back, which gives the
    ''' borderless window a system menu, so it can be minimized and restored from the taskbar.
    ''' </summary>
    Private Sub AddSysMenu()


        Dim lwndStyle As Integer
        lwndStyle = GetWindowLong(Me.Handle, GWL_STYLE)
        lwndStyle = lwndStyle Or WS_SYSMENU
        SetWindowLong(Handle, GWL_STYLE, lwndStyle)

    End Sub

    ''' <summary>
    ''' Makes the whole client area drag the window: when the default hit test answers client area
    ''' (1), the result becomes caption (2).
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            If m.Msg = WM_NCLBUTTONDBLCLK Then
                MyBase.WndProc(m)
            End If
            Select Case m.Msg
                Case WM_NCHITTEST
                    MyBase.WndProc(m)
                    ' Only the client result is changed; edges and other hit codes pass through
                    ' unchanged.
                    If m.Result = CType(1, IntPtr) Then
                        m.Result = CType(2, IntPtr)
                    End If
                Case Else
                    MyBase.WndProc(m)
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Repainting runs picCap_Paint, which reads CheckBox1, so the grid appears or goes away at
        ' once.
        picCap.Refresh()


        If CheckBox1.Checked = False Then
            CheckBox1.Text = "Show grid lines"

        Else
            CheckBox1.Text = "Hide grid lines"
        End If

    End Sub


    ''' <summary>
    ''' Draws a four-by-four grid over the picture box; for a width of 400 the vertical lines fall
    ''' at 100, 200, 300 and 400, the last one at the right edge.
    ''' </summary>
    Private Sub picCap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCap.Paint
        If CheckBox1.Checked = True Then
            Try


                Dim g As Graphics = e.Graphics
                Dim i As Integer = 1
                Dim c As Integer = 1

                Dim w As Integer = picCap.Width
                Dim h As Integer = picCap.Height
                Dim pen1 As New Pen(Color.Aqua, 1.0)

                pen1.DashStyle = Drawing2D.DashStyle.Solid

                While (i) <> 5

                    ' w / 4 is floating-point division and CInt rounds, so widths not divisible by
                    ' 4 still spread the lines evenly, e.g. 402 gives 101 (100.5 rounds to even
                    ' 100), 201, 302 (301.5 rounds to even 302) and 402.
                    Dim x As Integer = CInt(i * (w / 4))

                    g.DrawLine(pen1, x, 0, x, h)
                    i = i + 1
                End While

                While (c) <> 5
                    Dim qy As Integer = CInt(c * (h / 4))
                    g.DrawLine(pen1, 0, qy, w, qy)
                    c = c + 1
                End While
                ' The pen is disposed after both loops; an exception inside them skips this
                ' disposal.
                pen1.Dispose()
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class

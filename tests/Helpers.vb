Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: a camera folder made for each test (a copy of stubs/camera), the
' program's folder beside the test host, and message boxes closed and recorded as they open.
Public Module Helpers

    ' Application.StartupPath, where the program keeps Config/ and poze/; under the test host it
    ' is the host's folder, so the program's files are copied there and Config/ is emptied.
    Public ReadOnly ProgramDir As String = Application.StartupPath
    Public ReadOnly ConfigDir As String = Path.Combine(ProgramDir, "Config")
    Public ReadOnly BuildDir As String = AppDomain.CurrentDomain.BaseDirectory

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nc-" & Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' A fresh camera with one picture on its card, and the program's folder without settings.
    Public Function NewCamera() As String
        Dim camera As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(camera, "DCIM"))
        For Each f As String In Directory.GetFiles(Path.Combine(BuildDir, "camera"), "*", SearchOption.AllDirectories)
            File.Copy(f, camera & f.Substring(Path.Combine(BuildDir, "camera").Length))
        Next
        Environment.SetEnvironmentVariable("WIA_CAMERA", camera)
        If Directory.Exists(ConfigDir) Then Directory.Delete(ConfigDir, True)
        Directory.CreateDirectory(ConfigDir)
        Directory.CreateDirectory(Path.Combine(ProgramDir, "poze"))
        For Each f As String In Directory.GetFiles(Path.Combine(BuildDir, "poze"))
            File.Copy(f, Path.Combine(ProgramDir, "poze", Path.GetFileName(f)), True)
        Next
        Return camera
    End Function

    ' Set Paths.txt as Paths_config writes it: save folder, prefix, download folder.
    Public Sub SetPaths(ByVal saveFolder As String, ByVal prefix As String, ByVal downloadFolder As String)
        File.WriteAllLines(Path.Combine(ConfigDir, "Set Paths.txt"), {saveFolder, prefix, downloadFolder})
    End Sub

    ' A Form1 shown, so that its Load has run.
    Public Function ShowForm1() As Nikon_controller.Form1
        Dim f As New Nikon_controller.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Runs action while a timer answers each message box that opens (Yes to a question), cancels
    ' any other dialog, and returns the message boxes' texts.
    Public Function Answering(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
                        box.DialogResult = DialogResult.Yes
                    ElseIf box.Modal Then
                        box.DialogResult = DialogResult.Cancel
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    ' Lets the form's timers and events run for a while.
    Public Sub Wait(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Raises a control's Click, MouseEnter, MouseLeave, Enter or Leave, as the mouse or focus would.
    Public Sub Raise(ByVal control As Control, ByVal eventName As String)
        GetType(Control).GetMethod("On" & eventName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    ' Starts a loopback server from Debian's Python; the caller kills it.
    Public Function StartServer(ByVal arguments As String, ByVal port As Integer) As Process
        Dim info As New ProcessStartInfo("/usr/bin/python3", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim server As Process = Process.Start(info)
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return server
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("The server did not start: " & arguments)
    End Function
End Module

' Fills lookup tables that map numeric camera-setting codes to the labels shown to the user, and
' handles small form events: focus highlighting, context menus, help and secondary windows. The
' table fields have no declared type, so each fill method calls Add late-bound on whatever object
' its field holds, and that field must hold a collection before the method runs. Each fill method
' adds fixed key-label pairs, and nothing in this file reads the tables back. The event handlers
' share no state beyond the form's own controls.
Imports System.Convert
Imports System.Threading.Thread

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared with Dim and no type, these are Object fields that start as Nothing. Calling a fill
    ''' method before a collection is assigned to its field therefore throws a
    ''' NullReferenceException at run time.
    ''' </summary>
    Dim dicQualityTable
    Dim dicMetering
    Dim dicFlashMode
    Dim dicExposureMode

    ''' <summary>
    ''' Shown at the mouse position by the Label2 and Label6 click handlers below.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Keys rise with exposure time. In the slower range each key is the time in units of 1/10000
    ''' s: 125 maps to 1/80 because 125/10000 = 0.0125. The fastest entries are rounded, so key 1
    ''' labels 1/6400 and key 2 labels 1/4000.
    ''' </summary>
    Public Sub Shutter_Values()
        dicShutterTable.add(1, "1/6400")
        dicShutterTable.add(2, "1/4000")
        dicShutterTable.add(3, "1/3200")
        dicShutterTable.add(4, "1/2500")
        dicShutterTable.add(5, "1/2000")
        dicShutterTable.add(6, "1/1600")
        dicShutterTable.add(8, "1/1250")
        dicShutterTable.add(10, "1/1000")
        dicShutterTable.add(12, "1/800")
        dicShutterTable.add(15, "1/640")
        dicShutterTable.add(20, "1/500")
        dicShutterTable.add(25, "1/400")
        dicShutterTable.add(31, "1/320")
        dicShutterTable.add(40, "1/250")
        dicShutterTable.add(50, "1/200")
        dicShutterTable.add(62, "1/160")
        dicShutterTable.add(80, "1/125")
        dicShutterTable.add(100, "1/100")
        dicShutterTable.add(125, "1/80")
        dicShutterTable.add(166, "1/60")
        dicShutterTable.add(200, "1/50")
        dicShutterTable.add(250, "1/40")
        dicShutterTable.add(333, "1/30")
        dicShutterTable.add(400, "1/25")
        dicShutterTable.add(500, "1/20")
        dicShutterTable.add(666, "1/15")
        dicShutterTable.add(769, "1/13")
        dicShutterTable.add(1000, "1/10")
        dicShutterTable.add(1250, "1/8")
        dicShutterTable.add(1666, "1/6")
        dicShutterTable.add(2000, "1/5")
        dicShutterTable.add(2500, "1/4")
        dicShutterTable.add(3333, "1/3")
        dicShutterTable.add(4000, "1/2.5")
        dicShutterTable.add(5000, "1/2")
        dicShutterTable.add(6250, "1/1.6")
        dicShutterTable.add(7692, "1/1.3")
        ' From here on the labels are whole or decimal seconds: 10000 is one second and 300000 is
        ' thirty.
        dicShutterTable.add(10000, "1s")
        dicShutterTable.add(13000, "1.3s")
        dicShutterTable.add(16000, "1.6s")
        dicShutterTable.add(20000, "2s")
        dicShutterTable.add(25000, "2.5s")
        dicShutterTable.add(30000, "3s")
        dicShutterTable.add(40000, "4s")
        dicShutterTable.add(50000, "5s")
        dicShutterTable.add(60000, "6s")
        dicShutterTable.add(80000, "8s")
        dicShutterTable.add(100000, "10s")
        dicShutterTable.add(130000, "13s")
        dicShutterTable.add(150000, "15s")
        dicShutterTable.add(200000, "20s")
        dicShutterTable.add(250000, "25s")
        dicShutterTable.add(300000, "30s")
    End Sub

    ''' <summary>
    ''' Keys 32784 and above have bit &amp;H8000 set (32784 = &amp;H8010), which keeps them apart
    ''' from the low codes 2 to 7.
    ''' </summary>
    Public Sub WB_Values()
        dicWBTable.Add(2, "Auto")
        dicWBTable.Add(4, "Direct Sunlight")
        dicWBTable.Add(5, "Fluorescent")
        dicWBTable.Add(6, "Incandescent")
        dicWBTable.Add(7, "Flash")
        dicWBTable.Add(32784, "Cloudy")
        dicWBTable.Add(32785, "Shade")
        dicWBTable.Add(32786, "Kelvin")
        dicWBTable.Add(32787, "PRE")
    End Sub

    ''' <summary>
    ''' Code 3 has no entry, so looking up 3 finds no label.
    ''' </summary>
    Public Sub Quality_Values()
        dicQualityTable.Add(0, "BASIC")
        dicQualityTable.Add(1, "NORM")
        dicQualityTable.Add(2, "FINE")
        dicQualityTable.Add(4, "RAW")
        dicQualityTable.Add(5, "RAW+B")
    End Sub

    ''' <summary>
    ''' The keys are added out of numeric order, which does not affect lookups by key.
    ''' </summary>
    Public Sub Metering_mode()
        dicMetering.Add(3, "Matrix")
        dicMetering.Add(2, "Centered")
        dicMetering.Add(4, "Spot")
    End Sub

    ''' <summary>
    ''' The codes 32784 and 32786 also appear in the white balance and exposure tables with other
    ''' meanings. A code is therefore only meaningful together with the table it belongs to.
    ''' </summary>
    Public Sub Flash_mode()
        dicFlashMode.Add(4, "Red Eye")
        dicFlashMode.Add(32784, "Normal")
        dicFlashMode.Add(32786, "Rear")
    End Sub

    ''' <summary>
    ''' Codes 1 to 4 are the letter modes. The scene modes use 32784 to 32791 with &amp;H8000 set,
    ''' and each value in that range has exactly one entry.
    ''' </summary>
    Public Sub ExposureMode()
        dicExposureMode.Add(1, "M")
        dicExposureMode.Add(2, "P")
        dicExposureMode.Add(3, "A")
        dicExposureMode.Add(4, "S")
        dicExposureMode.Add(32784, "Auto")
        dicExposureMode.Add(32790, "Auto (Flash off)")
        dicExposureMode.Add(32785, "Portrait")
        dicExposureMode.Add(32786, "Landscape")
        dicExposureMode.Add(32791, "Child")
        dicExposureMode.Add(32788, "Sport")
        dicExposureMode.Add(32787, "Macro")
        dicExposureMode.Add(32789, "Night Portrait")
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Delegates entirely to alldeviceproperties and does no work of its own.
        alldeviceproperties()
    End Sub

    ''' <summary>
    ''' Paints the control orange while it has focus, and the matching Leave handler restores white.
    ''' Any exception from the colour change is caught and ignored, so a focus change never raises
    ''' an error from here.
    ''' </summary>
    Private Sub DomainUpDown1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown1.Enter
        Try
            DomainUpDown1.BackColor = Color.Orange
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown1.Leave
        Try
            DomainUpDown1.BackColor = Color.White
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same orange-on-enter, white-on-leave pattern as DomainUpDown1, and DomainUpDown3
    ''' and DomainUpDown4 below follow it too.
    ''' </summary>
    Private Sub DomainUpDown2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown2.Enter
        Try
            DomainUpDown2.BackColor = Color.Orange
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown2.Leave
        Try
            DomainUpDown2.BackColor = Color.White
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown3.Enter
        Try
            DomainUpDown3.BackColor = Color.Orange
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown3.Leave
        Try
            DomainUpDown3.BackColor = Color.White
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown4.Enter
        Try
            DomainUpDown4.BackColor = Color.Orange
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DomainUpDown4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown4.Leave
        Try
            DomainUpDown4.BackColor = Color.White
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Control.MousePosition is in screen coordinates, which is what
        ' ContextMenuStrip.Show(Point) expects, so the menu opens where the label was clicked.
        ContextMenuStrip1.Show(Control.MousePosition)
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        ContextMenuStrip2.Show(Control.MousePosition)
    End Sub

    Private Sub NikontrolHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NikontrolHelpToolStripMenuItem.Click
        Try
            ' The help file is looked up next to the executable. If Process.Start throws, for
            ' example because the file is missing, the user gets a message instead of an unhandled
            ' exception.
            Process.Start(Application.StartupPath & "\help.chm")
        Catch ex As Exception
            MsgBox("Help file unavailable!")
        End Try
    End Sub

    Private Sub AboutNikontrolToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutNikontrolToolStripMenuItem.Click
        ' About and Form2 are Visual Basic default form instances, so repeated clicks reuse the
        ' same instance while it stays open.
        About.Show()
    End Sub

    Private Sub ReportABugToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportABugToolStripMenuItem.Click
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Mirrors the DomainUpDown handlers: white when focus leaves and orange when it enters, with
    ''' any exception swallowed.
    ''' </summary>
    Private Sub NumericUpDown1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Leave
        Try
            NumericUpDown1.BackColor = Color.White
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NumericUpDown1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Enter
        Try
            NumericUpDown1.BackColor = Color.Orange
        Catch ex As Exception

        End Try
    End Sub
End Class

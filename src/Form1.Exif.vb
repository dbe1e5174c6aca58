' Reads camera and image settings and shows them to the user. It lists every WIA property of
' SelectedDevice in message boxes and fills fixed rows of DataGridView1 with metadata that Info
' reads from an image file. Rational text such as "a/b" is turned into display values along the
' way. Small click handlers clear placeholder text in the FTP fields, open the saved file, or open
' a web address. Most methods catch and discard their own errors, so failures leave the form
' partly updated without any message.
Imports WIA

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Nikon_controller.gma.Drawing.ImageInfo

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exif writes straight to rows 0 through 12, so the grid must already hold at least 13 rows
    ''' before Exif runs.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

#Region "vars"
    ''' <summary>
    ''' Path opened by picCap_Click; while it is Nothing or names no openable file, Process.Start
    ''' throws and the click does nothing.
    ''' </summary>
    Dim SavedFilePath As String

#End Region
    ''' <summary>
    ''' Builds one text per property: its name and ID, then its value or a vector marker, any
    ''' differing default, and then a read-only marker or the values it may take. Each text is shown
    ''' in its own modal box, so the user dismisses one box per property. Errors are not caught here
    ''' and reach the caller.
    ''' </summary>
    Public Sub alldeviceproperties()
        For Each property_local In SelectedDevice.Properties
            ' desc is an Object, so the later concatenations depend on late binding.
            Dim desc As Object = property_local.Name & "(" & property_local.PropertyID & ") = "
            If property_local.IsVector Then
                desc &= "[vector of data]"
            Else
                desc = desc & property_local.Value
                ' The default is appended only when the value differs from it, so unchanged
                ' properties stay short.
                If property_local.SubType <> WiaDeviceType.UnspecifiedDeviceType Then
                    If property_local.Value <> property_local.SubTypeDefault Then
                        desc &= "(Default = " & property_local.SubTypeDefault & ")"
                    End If
                End If
            End If


            If property_local.IsReadOnly Then
                desc &= " [READ ONLY]"
            Else
                Select Case property_local.SubType
                    Case WiaSubType.FlagSubType
                        desc &= " [ valid flags include:"
                        Dim i As Object
                        ' SubTypeValues is indexed from 1. For example, values 2, 4 and 8 produce
                        ' " [ valid flags include:2, 4, 8 ]", with no space after the colon.
                        For i = 1 To property_local.SubTypeValues.Count
                            desc &= property_local.SubTypeValues(i)
                            If i <> property_local.SubTypeValues.Count Then
                                desc &= ", "
                            End If
                        Next
                        desc &= " ]"
                    Case WiaSubType.ListSubType
                        desc &= " [ valid values include:"
                        Dim i As Object
                        For i = 1 To property_local.SubTypeValues.Count
                            desc &= property_local.SubTypeValues(i)
                            If i <> property_local.SubTypeValues.Count Then
                                desc &= ", "
                            End If
                        Next
                        desc &= " ]"
                    Case WiaSubType.RangeSubType
                        ' For example, a minimum of 100, a maximum of 6400 and a step of 100 give
                        ' "[ valid values in the range from 100 to 6400 in increments of 100 ]".
                        desc &= " [ valid values in the range from " & _
                            property_local.SubTypeMin & " to " & _
                            property_local.SubTypeMax & " in increments of " & _
                            property_local.SubTypeStep & " ]"
                    ' Other subtypes add nothing to the text.
                    Case Else
                End Select
            End If

            MsgBox(desc)
        Next
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            ' Opens a fixed web address with the shell's default handler and ignores any failure.
            System.Diagnostics.Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=dev%2eowner%40mail%2eexample&lc=RO&item_name=Nikontrol%203K&currency_code=EUR&bn=PP%2dDonationsBF%3abtn_donate_SM%2egif%3aNonHosted")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtftp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtftp.Click
        ' The text is cleared only while it still equals the placeholder, so anything the user
        ' typed survives later clicks.
        If txtftp.Text = "Ftp address" Then
            txtftp.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder rule as the FTP field.
    ''' </summary>
    Private Sub txtuser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtuser.Click
        If txtuser.Text = "Username" Then
            txtuser.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder rule as the FTP field.
    ''' </summary>
    Private Sub txtpass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpass.Click
        If txtpass.Text = "Password" Then
            txtpass.Text = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When the file is missing, the grid is left untouched. Rows are filled in order, so an
    ''' exception stops filling at that row. Earlier rows then show the new file, and later rows
    ''' keep the previous file's values.
    ''' </summary>
    Public Sub Exif(ByVal Filename As String)
        Try
            If System.IO.File.Exists(Filename) Then
                Dim Info As New Info(Filename)
                DataGridView1.Rows(0).Cells(0).Value = "X & Y Resolution "
                DataGridView1.Rows(0).Cells(1).Value = Info.XResolution.ToString & " x " & Info.YResolution.ToString
                DataGridView1.Rows(1).Cells(0).Value = "Resolution Unit"
                DataGridView1.Rows(1).Cells(1).Value = Info.ResolutionUnit
                DataGridView1.Rows(2).Cells(0).Value = "Orientation"
                DataGridView1.Rows(2).Cells(1).Value = Info.Orientation
                DataGridView1.Rows(3).Cells(0).Value = "Manufacturer"
                DataGridView1.Rows(3).Cells(1).Value = Info.EquipMake
                DataGridView1.Rows(4).Cells(0).Value = "Model"
                DataGridView1.Rows(4).Cells(1).Value = Info.EquipModel
                DataGridView1.Rows(5).Cells(0).Value = "Exposure program"
                DataGridView1.Rows(5).Cells(1).Value = Info.ExposureProg
                DataGridView1.Rows(6).Cells(0).Value = "Metering Mode"
                DataGridView1.Rows(6).Cells(1).Value = Info.MeteringMode
                DataGridView1.Rows(7).Cells(0).Value = "F Number"
                ' For example, an FNumber of "56/10" becomes 5.6. If the conversion fails,
                ' pt_zecimale returns 0 and the cell shows 0.
                DataGridView1.Rows(7).Cells(1).Value = pt_zecimale(Info.FNumber.ToString)
                DataGridView1.Rows(8).Cells(0).Value = "Focal length"
                DataGridView1.Rows(8).Cells(1).Value = pt_zecimale(Info.FocalLength.ToString)
                ' This inner Try lets a failure while reading ISOSpeed show "Hi Boost Mode"
                ' instead of ending the method.
                Try
                    DataGridView1.Rows(9).Cells(0).Value = "ISO sensitivity"
                    DataGridView1.Rows(9).Cells(1).Value = Info.ISOSpeed
                Catch ex As Exception
                    DataGridView1.Rows(9).Cells(1).Value = "Hi Boost Mode"
                End Try
                DataGridView1.Rows(10).Cells(0).Value = "Exposure time"
                ' For example, "10/2500" becomes "1/250". If the conversion fails, the function
                ' returns Nothing and the cell is left empty.
                DataGridView1.Rows(10).Cells(1).Value = pt_shutter_speed(Info.ExposureTime.ToString)
                DataGridView1.Rows(11).Cells(0).Value = "Flash"
                ' Bit 0 of the flash value tells whether it fired; the other bits hold its mode.
                If (Info.FlashModes And 1) <> 0 Then
                    DataGridView1.Rows(11).Cells(1).Value = "Flash fired"
                Else
                    DataGridView1.Rows(11).Cells(1).Value = "Flash did not fired"
                End If
                DataGridView1.Rows(12).Cells(0).Value = "Light source"


                ' The text is converted to a number for each comparison. Text that is not numeric
                ' throws, and the outer Catch ends the method. Codes not listed here are shown as
                ' their number.
                If Info.LightSource.ToString = 0 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Unknown"
                ElseIf Info.LightSource.ToString = 1 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Daylight"
                ElseIf Info.LightSource.ToString = 2 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Fluorescent"
                ElseIf Info.LightSource.ToString = 3 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Tungsten"
                ElseIf Info.LightSource.ToString = 10 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Flash"
                ElseIf Info.LightSource.ToString = 17 Then
                    DataGridView1.Rows(12).Cells(1).Value = "StandardLightA"
                ElseIf Info.LightSource.ToString = 18 Then
                    DataGridView1.Rows(12).Cells(1).Value = "StandardLightB"
                ElseIf Info.LightSource.ToString = 19 Then
                    DataGridView1.Rows(12).Cells(1).Value = "StandardLightC"
                ElseIf Info.LightSource.ToString = 20 Then
                    DataGridView1.Rows(12).Cells(1).Value = "D55"
                ElseIf Info.LightSource.ToString = 21 Then
                    DataGridView1.Rows(12).Cells(1).Value = "D65"
                ElseIf Info.LightSource.ToString = 22 Then
                    DataGridView1.Rows(12).Cells(1).Value = "D75"
                ElseIf Info.LightSource.ToString = 255 Then
                    DataGridView1.Rows(12).Cells(1).Value = "Other"
                Else
                    DataGridView1.Rows(12).Cells(1).Value = Info.LightSource
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the saved file with its default application. Errors are ignored.
    ''' </summary>
    Private Sub picCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCap.Click
        Try
            System.Diagnostics.Process.Start(SavedFilePath)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Splits the text at its first slash and divides the left part by the right part. Without a
    ''' slash, IndexOf returns -1 and Substring throws, so the function returns the Double default
    ''' of 0. A zero divisor gives Infinity or NaN instead of an exception. Number parsing follows
    ''' the current culture.
    ''' </summary>
    Public Function pt_zecimale(ByVal String_val As String) As Double
        Try
            Dim slash As Integer = String_val.IndexOf("/")
            Dim sub1 As String = String_val.Substring(0, slash)
            Dim sub2 As String = String_val.Substring(slash + 1, String_val.Length - (slash + 1))
            Return Convert.ToDouble(sub1) / Convert.ToDouble(sub2)

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Each side of the slash must parse as an integer and is divided by 10. For example, "10/1250"
    ''' gives "1/125", while "15/10" gives "1.5/1". Any failure returns Nothing, and the output uses
    ''' the current culture's decimal format.
    ''' </summary>
    Public Function pt_shutter_speed(ByVal String_val As String) As String
        Try
            'expo speed
            Dim slash As Integer = String_val.IndexOf("/")
            Dim sub1 As String = String_val.Substring(0, slash)
            Dim sub2 As String = String_val.Substring(slash + 1, String_val.Length - (slash + 1))
            Dim first As Double = Convert.ToInt32(sub1) / 10
            Dim second As Double = Convert.ToInt32(sub2) / 10
            Return (first & "/" & second)
        Catch ex As Exception
        End Try
    End Function


End Class

' Reads the selected WIA camera's exposure settings and loads four up-down controls with each
' setting's allowed values and its current value. SelectedDevice supplies the device, and its
' properties are read by name through late binding, so a missing property raises an exception.
' Exposure-time and white-balance codes are turned into labels through the two lookup tables, and
' codes with no matching key are shown raw. F-number values are divided by 100 for display.
Imports System
Imports System.Drawing.Bitmap
Imports System.Drawing.Image
Imports System.Web
Imports System.IO.Ports
Imports WIA
Imports System.Runtime.InteropServices
Imports AxWIA


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' These are declared without a type, so they are Object and bound late. The code uses only Count
  ''' and their Keys and Items, as parallel zero-based sequences of device codes and display labels.
  ''' </summary>
  Dim dicShutterTable, dicWBTable 'as object

    ''' <summary>
    ''' DomainUpDown1 holds exposure times, DomainUpDown2 F-numbers, DomainUpDown3 exposure indexes
    ''' and DomainUpDown4 white balance modes, as filled by fnExposureISOChange.
    ''' </summary>
    Friend WithEvents DomainUpDown1 As System.Windows.Forms.DomainUpDown
    Friend WithEvents DomainUpDown3 As System.Windows.Forms.DomainUpDown
    Friend WithEvents DomainUpDown2 As System.Windows.Forms.DomainUpDown
    Friend WithEvents DomainUpDown4 As System.Windows.Forms.DomainUpDown

    ''' <summary>
    ''' Appends the allowed values to the four controls first, then sets their displayed text to the
    ''' current values. Both lookup tables must be filled before this runs, because the list loops
    ''' use them inside the outer Try.
    ''' </summary>
    Public Sub fnExposureISOChange()
        Dim objDevice As Object
        ' When SelectedDevice is Nothing, the first property read throws and the outer Catch shows
        ' no message.
        objDevice = SelectedDevice
        Dim bRes As Boolean = False
        Try
            Dim ExpIndex, ExpTime, FNumber, ExpCompensation, WhiteBalance, ImgFormat, ExpMeteringMode, FlashMode, ExpMode, FocusMode

            ' All ten reads run before any list is filled, so if one of these properties cannot be
            ' read, the outer Catch reports it and skips the rest of the method.
            ExpIndex = objDevice.Properties("Exposure Index").value
            ExpTime = objDevice.Properties("Exposure Time").value
            ' Divided by 100 for display, so a device value of 560 becomes 5.6.
            FNumber = objDevice.Properties("F Number").value / 100
            ' Scaled by 1000, so a device value of -700 becomes -0.7.
            ExpCompensation = objDevice.Properties("Exposure Compensation").value / 1000
            WhiteBalance = objDevice.Properties("White Balance").value

            ImgFormat = objDevice.Properties("Compression Setting").value
            ExpMeteringMode = objDevice.Properties("Exposure Metering Mode").value
            FlashMode = objDevice.Properties("Flash Mode").value
            ExpMode = objDevice.Properties("Exposure Mode").value 'Shows current mode
            FocusMode = objDevice.Properties("Focus Mode").value

            ' Each loop walks every property and acts only on the one with the given name. Only a
            ' scalar property whose allowed values form a list adds items, so a range-type
            ' property leaves its control empty.
            For Each ExpIndexProp In objDevice.Properties 'Lets build combo list based on possible values
                If (ExpIndexProp.Name = "Exposure Index") Then
                    If Not ExpIndexProp.IsVector Then
                        If ExpIndexProp.SubType = WiaSubType.ListSubType Then
                            ' SubTypeValues is indexed from 1 here, while the table Keys and Items
                            ' are indexed from 0.
                            For i = 1 To ExpIndexProp.SubTypeValues.Count
                                DomainUpDown3.Items.Add(ExpIndexProp.SubTypeValues(i))
                            Next
                        End If
                    End If
                End If
            Next

            For Each ExpTimeProp In objDevice.Properties 'Lets build combo list based on possible values
                If (ExpTimeProp.Name = "Exposure Time") Then
                    If Not ExpTimeProp.IsVector Then
                        If ExpTimeProp.SubType = WiaSubType.ListSubType Then
                            For i = 1 To ExpTimeProp.SubTypeValues.Count
                                Dim codes As Object
                                codes = dicShutterTable.Keys
                                Dim labels As Object
                                labels = dicShutterTable.Items
                                Dim ItemCount As Object
                                ItemCount = dicShutterTable.Count


                                ' Compares the allowed code with every key, and each match adds
                                ' its label. With an empty table, ItemCount - 1 is -1 and the loop
                                ' does not run, so every raw code is added.
                                For j = 0 To ItemCount - 1
                                    If ExpTimeProp.SubTypeValues(i) = codes(j) Then
                                        DomainUpDown1.Items.Add(labels(j))
                                        bRes = True
                                    End If
                                Next
                                If Not bRes Then
                                    DomainUpDown1.Items.Add(ExpTimeProp.SubTypeValues(i))
                                End If
                                ' Reset for each allowed value. Without it, once one code matched,
                                ' every later unmatched code would be dropped instead of being
                                ' shown raw.
                                bRes = False
                            Next
                        End If
                    End If
                End If
            Next

            For Each FNumberProp In objDevice.Properties 'Lets build combo list based on possible values
                If (FNumberProp.Name = "F Number") Then
                    If Not FNumberProp.IsVector Then
                        If FNumberProp.SubType = WiaSubType.ListSubType Then
                            For i = 1 To FNumberProp.SubTypeValues.Count
                                ' Uses the same scaling as FNumber, so the list entries match the
                                ' current value shown later.
                                DomainUpDown2.Items.Add(FNumberProp.SubTypeValues(i) / 100)
                            Next
                        End If
                    End If
                End If
            Next

            ' Mirrors the exposure-time loop, taking its labels from the white-balance table.
            For Each WhiteBalanceProp In objDevice.Properties 'Lets build combo list based on possible values
                If (WhiteBalanceProp.Name = "White Balance") Then
                    If Not WhiteBalanceProp.IsVector Then
                        If WhiteBalanceProp.SubType = WiaSubType.ListSubType Then
                            For i = 1 To WhiteBalanceProp.SubTypeValues.Count
                                Dim codes As Object
                                codes = dicWBTable.Keys
                                Dim labels As Object
                                labels = dicWBTable.Items
                                Dim ItemCount As Object
                                ItemCount = dicWBTable.Count


                                For j = 0 To ItemCount - 1
                                    If WhiteBalanceProp.SubTypeValues(i) = codes(j) Then
                                        DomainUpDown4.Items.Add(labels(j))
                                        bRes = True
                                    End If
                                Next
                                If Not bRes Then
                                    DomainUpDown4.Items.Add(WhiteBalanceProp.SubTypeValues(i))
                                End If
                                bRes = False
                            Next
                        End If
                    End If
                End If
            Next

            ' ExpIndex and FNumber are shown as they are, while white balance and exposure time
            ' are shown through the tables below.
            DomainUpDown3.Text = ExpIndex
            DomainUpDown2.Text = FNumber
            ' Errors while looking up the white-balance label are swallowed here, so the
            ' exposure-time text below is still set.
            Try
                bRes = False
                Dim codes As Object
                codes = dicWBTable.Keys
                Dim labels As Object
                labels = dicWBTable.Items
                Dim ItemCount As Object
                ItemCount = dicWBTable.Count


                For j = 0 To ItemCount - 1
                    If codes(j) = WhiteBalance Then
                        DomainUpDown4.Text = labels(j)
                        bRes = True
                    End If
                Next
                If Not bRes Then
                    DomainUpDown4.Text = WhiteBalance
                End If
                bRes = False
            Catch ex As System.Exception

            End Try
            ' Runs the same lookup for exposure time in its own Try, so a failure here leaves the
            ' texts already set in place.
            Try
                bRes = False
                Dim codes As Object
                codes = dicShutterTable.Keys
                Dim labels As Object
                labels = dicShutterTable.Items
                Dim ItemCount As Object
                ItemCount = dicShutterTable.Count


                For j = 0 To ItemCount - 1
                    If codes(j) = ExpTime Then
                        DomainUpDown1.Text = labels(j)
                        bRes = True
                    End If
                Next
                If Not bRes Then
                    DomainUpDown1.Text = ExpTime
                End If
                bRes = False
            Catch ex As System.Exception

            End Try


        Catch ex As System.Exception
            ' Without a device GetDevice has already said "No WIA Devices Found!".
            If objDevice IsNot Nothing Then MsgBox("Unable to read the camera's settings. " & ex.Message, MsgBoxStyle.Exclamation, "Nikontrol 3k")
        End Try

    End Sub
End Class

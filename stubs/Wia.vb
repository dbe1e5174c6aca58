' Stand-in for the Windows Image Acquisition scripting library (WIA), which drives a camera.
' The camera is a folder named by the environment variable WIA_CAMERA:
'   camera.txt  its properties, one a line: Name=Value, or Name=Value|v1,v2,... for a property
'               that may take one of the listed values (a property without a list is read-only);
'   DCIM\       the memory card, whose files are the items, sorted by name;
'   scene.jpg   what the lens sees, copied to the card by the take-picture command.
Imports System.Collections
Imports System.Collections.Generic
Imports System.IO

Namespace WIA

    Public Enum WiaDeviceType
        UnspecifiedDeviceType = 0
    End Enum

    Public Enum WiaSubType
        UnspecifiedSubType = 0
        RangeSubType = 1
        ListSubType = 2
        FlagSubType = 3
    End Enum

    Public Class FormatID
        Public Const wiaFormatJPEG As String = "{B96B3CAE-0728-11D3-9D7B-0000F81EF32E}"
        ' Any file on the card that is not a JPEG, such as a RAW picture.
        Friend Const wiaFormatUndefined As String = "{B96B3CA9-0728-11D3-9D7B-0000F81EF32E}"
    End Class

    Public Interface CommonDialog
        Function ShowSelectDevice(ByVal DeviceType As WiaDeviceType, ByVal AlwaysSelectDevice As Boolean, ByVal CancelError As Boolean) As Device
        Function ShowTransfer(ByVal Item As Item) As ImageFile
    End Interface

    Public Class CommonDialogClass
        Implements CommonDialog

        ' With one camera there is nothing to choose; with none the call fails, as WIA does.
        Public Function ShowSelectDevice(ByVal DeviceType As WiaDeviceType, ByVal AlwaysSelectDevice As Boolean, ByVal CancelError As Boolean) As Device Implements CommonDialog.ShowSelectDevice
            ' This stub ignores all three arguments and shows no dialog, while WIA can show a
            ' device picker.
            Dim folder As String = Environment.GetEnvironmentVariable("WIA_CAMERA")
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then
                Throw New IOException("No WIA device is connected.")
            End If
            Return New Device(folder)
        End Function

        ''' <summary>
        ''' No transfer progress dialog appears in this stub, unlike WIA's ShowTransfer.
        ''' </summary>
        Public Function ShowTransfer(ByVal Item As Item) As ImageFile Implements CommonDialog.ShowTransfer
            Return Item.Transfer(Item.Formats(1))
        End Function
    End Class

    Public Class Device
        Friend Const TakePicture As String = "{AF933CAC-ACAD-11D2-A093-00C04F72DC3C}"
        Friend Const Synchronize As String = "{9B26B7B2-ACAD-11D2-A093-00C04F72DC3C}"
        Friend Const ItemCreated As String = "{4C8F4EF5-E14F-11D2-B326-00C04F68CE61}"

        Private ReadOnly folder As String
        Public ReadOnly Property Properties As Properties
        Public ReadOnly Property Items As New Items

        Friend Sub New(ByVal folder As String)
            Me.folder = folder
            Properties = New Properties(File.ReadAllLines(Path.Combine(folder, "camera.txt")))
            Items.Read(Card)
        End Sub

        Private ReadOnly Property Card As String
            Get
                Return Path.Combine(folder, "DCIM")
            End Get
        End Property

        ''' <summary>
        ''' This is a Sub in the stub, while WIA's ExecuteCommand returns the Item that a command
        ''' creates, such as the new picture.
        ''' </summary>
        Public Sub ExecuteCommand(ByVal CommandID As String)
            Select Case CommandID
                Case TakePicture
                    Dim number As Integer = 0
                    For Each name As String In Directory.GetFiles(Card, "DSC_*")
                        Dim n As Integer
                        If Integer.TryParse(Path.GetFileNameWithoutExtension(name).Substring(4), n) Then number = Math.Max(number, n)
                    Next
                    Dim shot As String = Path.Combine(Card, String.Format("DSC_{0:0000}.JPG", number + 1))
                    File.Copy(Path.Combine(folder, "scene.jpg"), shot)
                    Items.Add(New Item(shot))
                    AxWIA.AxDeviceManager.Raise(ItemCreated, folder, Path.GetFileName(shot))
                Case Synchronize
                    Items.Read(Card)
                Case Else
                    Throw New ArgumentException("The camera does not know the command " & CommandID)
            End Select
        End Sub
    End Class

    Public Class [Property]
        Public ReadOnly Property Name As String
        ''' <summary>
        ''' Value is read-only in this stub, whereas WIA lets a writable property's Value be set to
        ''' change the camera setting.
        ''' </summary>
        Public ReadOnly Property Value As Object
        Public ReadOnly Property PropertyID As Integer
        Public ReadOnly Property SubTypeValues As Vector

        ' line is Name=Value or Name=Value|v1,v2,...
        Friend Sub New(ByVal line As String, ByVal id As Integer)
            PropertyID = id
            Dim parts As String() = line.Split("|"c)
            Dim pair As String() = parts(0).Split(New Char() {"="c}, 2)
            Name = pair(0)
            Value = Parse(pair(1))
            If parts.Length > 1 Then
                SubTypeValues = New Vector(Array.ConvertAll(parts(1).Split(","c), AddressOf Parse))
            End If
        End Sub

        Private Shared Function Parse(ByVal text As String) As Object
            Dim number As Integer
            If Integer.TryParse(text.Trim(), number) Then Return number
            Return text.Trim()
        End Function

        Public ReadOnly Property IsVector As Boolean
            Get
                ' This is always False in the stub, unlike WIA, which gives True for a property
                ' whose value is a vector.
                Return False
            End Get
        End Property

        Public ReadOnly Property IsReadOnly As Boolean
            Get
                Return SubTypeValues Is Nothing
            End Get
        End Property

        Public ReadOnly Property SubType As WiaSubType
            Get
                ' The stub reports only list or unspecified subtypes, while WIA also reports range
                ' and flag subtypes.
                Return If(IsReadOnly, WiaSubType.UnspecifiedSubType, WiaSubType.ListSubType)
            End Get
        End Property

        ' The value that camera.txt gave when the camera was connected.
        Public ReadOnly Property SubTypeDefault As Object
            Get
                ' The stub gives the current value, whereas WIA gives the property's default,
                ' which can differ from the current one.
                Return Value
            End Get
        End Property

        ' The stand-in's properties are lists or read-only, never ranges; as on a camera, asking a
        ' property that is no range for its bounds is an error.
        Public ReadOnly Property SubTypeMin As Object
            Get
                Throw New InvalidOperationException(Name & " is not a range.")
            End Get
        End Property

        Public ReadOnly Property SubTypeMax As Object
            Get
                Return SubTypeMin
            End Get
        End Property

        Public ReadOnly Property SubTypeStep As Object
            Get
                Return SubTypeMin
            End Get
        End Property
    End Class

    Public Class Properties
        Implements IEnumerable

        Private ReadOnly list As New List(Of [Property])

        Friend Sub New(ByVal lines As String())
            For Each line As String In lines
                ' The ID is the property's 1-based position among the lines that contain "=", not
                ' the fixed property ID that a real WIA device reports.
                If line.Contains("=") Then list.Add(New [Property](line, list.Count + 1))
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As [Property]
            Get
                Dim found As [Property] = list.Find(Function(p) p.Name = CStr(Index))
                If found Is Nothing Then Throw New ArgumentException("The camera has no property " & CStr(Index))
                Return found
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    ' A 1-based list of values: a property's allowed values, an item's formats, a file's bytes.
    Public Class Vector
        Implements IEnumerable

        Private ReadOnly values As IList

        Friend Sub New(ByVal values As IList)
            Me.values = values
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return values(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return values.Count
            End Get
        End Property

        Public ReadOnly Property BinaryData As Byte()
            Get
                Return DirectCast(values, Byte())
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return values.GetEnumerator()
        End Function
    End Class

    Public Class Items
        Private ReadOnly list As New List(Of Item)

        Friend Sub Read(ByVal card As String)
            Dim files As String() = Directory.GetFiles(card)
            Array.Sort(files, StringComparer.Ordinal)
            list.Clear()
            list.AddRange(Array.ConvertAll(files, Function(f) New Item(f)))
        End Sub

        Friend Sub Add(ByVal item As Item)
            list.Add(item)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Item
            Get
                Return list(Index - 1)
            End Get
        End Property
    End Class

    Public Class Item
        Private ReadOnly file As String

        Friend Sub New(ByVal file As String)
            Me.file = file
        End Sub

        Public ReadOnly Property Formats As Vector
            Get
                Dim jpeg As Boolean = Path.GetExtension(file).ToLowerInvariant() Like ".jp*g"
                Return New Vector(New String() {If(jpeg, FormatID.wiaFormatJPEG, FormatID.wiaFormatUndefined)})
            End Get
        End Property

        Public Function Transfer(ByVal FormatID As String) As ImageFile
            Return New ImageFile(IO.File.ReadAllBytes(file), FormatID)
        End Function
    End Class

    Public Class ImageFile
        Public ReadOnly Property FileData As Vector
        Public ReadOnly Property FormatID As String

        Friend Sub New(ByVal data As Byte(), ByVal format As String)
            FileData = New Vector(data)
            FormatID = format
        End Sub

        ' Like WIA, this refuses to replace a file that is there.
        Public Sub SaveFile(ByVal Filename As String)
            Using target As New FileStream(Filename, FileMode.CreateNew)
                target.Write(FileData.BinaryData, 0, FileData.BinaryData.Length)
            End Using
        End Sub
    End Class

End Namespace

Imports System.Collections.Generic
Imports System.Drawing.Imaging

Namespace gma.Drawing.ImageInfo
''' <summary>
''' Reads every property item of an image file into a dictionary once, and each public property then
''' decodes its tag's raw bytes only when it is read.
''' </summary>
Public Class Info

    ''' <summary>
    ''' The picture's EXIF tags by id. A tag that the picture lacks throws KeyNotFoundException
    ''' when its property is read.
    ''' </summary>
    Private ReadOnly tags As New Dictionary(Of Integer, PropertyItem)

    Public Sub New(ByVal fileName As String)
        ' Image.FromFile keeps the file locked until the image is disposed, which the Using block
        ' does as soon as the loop has stored each item.
        Using img As Image = Image.FromFile(fileName)
            For Each item As PropertyItem In img.PropertyItems
                ' Assignment is used rather than Add, so a repeated id keeps the last item instead
                ' of throwing.
                tags(item.Id) = item
            Next
        End Using
    End Sub

    ' A rational is two unsigned 32-bit numbers, numerator then denominator.
    Private Function Rational(ByVal id As Integer) As Fraction
        ' Only the first rational of the tag is read, in the machine's byte order as BitConverter
        ' uses it; on a little-endian machine the bytes 1C 00 00 00 0A 00 00 00 give numerator 28
        ' and denominator 10.
        Dim value As Byte() = tags(id).Value
        Return New Fraction(BitConverter.ToUInt32(value, 0), BitConverter.ToUInt32(value, 4))
    End Function

    ' A SHORT tag's first value.
    Private Function Number(ByVal id As Integer) As Integer
        ' Two bytes are read as unsigned, so the result is 0 to 65535, and a tag holding several
        ' SHORTs yields only the first.
        Return BitConverter.ToUInt16(tags(id).Value, 0)
    End Function

    ' An ASCII tag's text, which ends with a NUL.
    Private Function Text(ByVal id As Integer) As String
        ' The bytes are decoded as ASCII, so any byte above 127 becomes '?', and only trailing
        ' NULs are stripped.
        Return System.Text.Encoding.ASCII.GetString(tags(id).Value).TrimEnd(Chr(0))
    End Function

    Public ReadOnly Property XResolution() As Fraction
        Get
            Return Rational(&H11A)
        End Get
    End Property

    Public ReadOnly Property YResolution() As Fraction
        Get
            Return Rational(&H11B)
        End Get
    End Property

    Public ReadOnly Property FNumber() As Fraction
        Get
            Return Rational(&H829D)
        End Get
    End Property

    Public ReadOnly Property FocalLength() As Fraction
        Get
            Return Rational(&H920A)
        End Get
    End Property

    Public ReadOnly Property ExposureTime() As Fraction
        Get
            Return Rational(&H829A)
        End Get
    End Property

    Public ReadOnly Property EquipMake() As String
        Get
            Return Text(&H10F)
        End Get
    End Property

    Public ReadOnly Property EquipModel() As String
        Get
            Return Text(&H110)
        End Get
    End Property

    ''' <summary>
    ''' Like every Number-based property, this gives the raw code, and callers must map it to text
    ''' themselves.
    ''' </summary>
    Public ReadOnly Property ResolutionUnit() As Integer
        Get
            Return Number(&H128)
        End Get
    End Property

    Public ReadOnly Property Orientation() As Integer
        Get
            Return Number(&H112)
        End Get
    End Property

    Public ReadOnly Property ExposureProg() As Integer
        Get
            Return Number(&H8822)
        End Get
    End Property

    Public ReadOnly Property MeteringMode() As Integer
        Get
            Return Number(&H9207)
        End Get
    End Property

    Public ReadOnly Property ISOSpeed() As Integer
        Get
            Return Number(&H8827)
        End Get
    End Property

    ''' <summary>
    ''' This is the raw flash code with all its bits; a caller that tests firing with And 1 gets 1
    ''' from 25 and 0 from 16.
    ''' </summary>
    Public ReadOnly Property FlashModes() As Integer
        Get
            Return Number(&H9209)
        End Get
    End Property

    Public ReadOnly Property LightSource() As Integer
        Get
            Return Number(&H9208)
        End Get
    End Property

End Class
End Namespace

' Holds a rational number as a 32-bit numerator and denominator, with addition, multiplication and
' conversion to Double. No constructor or operator reduces the result.
Namespace gma.Drawing.ImageInfo
Public Class Fraction

    Private num As Int32 = 0
    Private den As Int32 = 1 

    Public Sub New(ByVal num As Int32, ByVal den As Int32)
        Me.num = num
        Me.den = den
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 throws OverflowException for values above Int32.MaxValue.
    ''' </summary>
    Public Sub New(ByVal num As UInt32, ByVal den As UInt32)
        Me.num = Convert.ToInt32(num)
        Me.den = Convert.ToInt32(den)
    End Sub

    Public Sub New(ByVal num As Int32)
        Me.num = num
    End Sub

    Public Overrides Function ToString() As String
        If (den = 1) Then
            Return String.Format("{0}", num)
        Else
            Return String.Format("{0}/{1}", num, den)
        End If
    End Function


    Public Property Numerator() As Int32
        Get
            Return num
        End Get
        Set(ByVal value As Int32)
            num = value
        End Set
    End Property

    Public Property Denominator() As Int32
        Get
            Return den
        End Get
        Set(ByVal value As Int32)
            den = value
        End Set
    End Property

    ''' <summary>
    ''' Cross-multiplies without reducing: 1/2 + 1/3 gives 5/6, but 1/2 + 1/2 gives 4/4, shown as
    ''' "4/4" because ToString only drops a denominator of exactly 1.
    ''' </summary>
    Public Shared Operator +(ByVal a As Fraction, ByVal b As Fraction) As Fraction
        Return (New Fraction(a.num * b.den + b.num * a.den, a.den * b.den))
    End Operator

    Public Shared Operator *(ByVal a As Fraction, ByVal b As Fraction) As Fraction
        Return (New Fraction(a.num * b.num, a.den * b.den))
    End Operator


    ''' <summary>
    ''' Divides in Double, so 3/4 becomes 0.75 and a zero denominator yields Infinity or NaN rather
    ''' than an exception.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal f As Fraction) As Double
        Return (CDbl(f.num) / CDbl(f.den))
    End Operator


End Class
End Namespace

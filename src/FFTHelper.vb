Public Class FFTHelper
    ''' <summary>
    ''' Entry n holds 2^n for n &gt;= 1, so the position of a length gives the exponent that
    ''' NAudio's FFT expects.
    ''' </summary>
    Shared mPow2s() As Integer = {0, 2, 4, 8, 16, 32, 64, 128, 256, 512, 1024, 2048, 4096, 8192, 16384, 32768, 65536, 131072, 262144, 524288, 1048576, 2097152, 4194304, 8388608, 16777216, 33554432, 67108864, 134217728, 268435456, 536870912, 1073741824}

    Public Shared Function NAudioFFT(ByRef sourceData() As Single) As NAudio.Dsp.Complex()
        'sourceData must be a power of 2!
        Dim fftData(sourceData.Length - 1) As NAudio.Dsp.Complex
        Dim tmp(sourceData.Length - 1) As NAudio.Dsp.Complex
        For i As Integer = 0 To (sourceData.Length - 1)
            fftData(i).X = sourceData(i)
        Next
        ' NAudio takes log2 of the length here, not the length itself.
        NAudio.Dsp.FastFourierTransform.FFT(True, getPow(sourceData.Length), fftData)
        Return fftData
    End Function

    Public Shared Function NAudioIFFT(ByRef fftData() As NAudio.Dsp.Complex, Optional mostSignificant As Integer = 0, Optional scaleTo As Single = 0, Optional Length As Integer = 0) As Single()
        'fftData must be a power of 2!
        '**Outdaded**
        'Only XAxis of complex is used (=> is mirrored)
        'most significant is in most significant bit reversed order, so take these values from begin

        If Length = 0 Then Length = fftData.Length
        Dim tmp(fftData.Length - 1) As NAudio.Dsp.Complex
        Dim invData(Length - 1) As Single
        ' Zero keeps every bin. Bins 0 up to and including mostSignificant are kept and the rest
        ' are zeroed. Example: 5 keeps bins 0 to 5.
        If mostSignificant = 0 Then mostSignificant = fftData.Length
        Dim maxValue As Double
        For i As Integer = 0 To (fftData.Length - 1)
            If i <= mostSignificant Then
                tmp(i).X = fftData(i).X
                tmp(i).Y = fftData(i).Y
            Else
                tmp(i).X = 0
                tmp(i).Y = 0
            End If
        Next

        NAudio.Dsp.FastFourierTransform.FFT(False, getPow(tmp.Length), tmp)

        'Find Max
        maxValue = 0
        ' Length must not exceed fftData.Length. Only the real part of the inverse result is used.
        For i As Integer = 0 To Length - 1
            invData(i) = tmp(i).X
            If Math.Abs(invData(i)) > maxValue Then
                maxValue = Math.Abs(invData(i))
            End If
        Next
        'finally scale
        'Edit 20200409: After thinking about phases, one scaled value would confuse the phases heavy
        'Thats why all values are scaled together
        If scaleTo > 0 And maxValue > 0 Then
            ' One shared factor keeps the ratios between samples and brings the largest magnitude
            ' to scaleTo. Example: a peak of 0.5 with scaleTo 1 gives a factor of 2.
            Dim factor As Single = CSng(scaleTo / maxValue)
            For i As Integer = 0 To (Length - 1)
                invData(i) *= factor
            Next
        End If
        Return invData
    End Function

    ''' <summary>
    ''' Returns the exponent for an exact power of two and 0 for any value not in the table.
    ''' </summary>
    Private Shared Function getPow(value As Integer) As Integer
        For i As Integer = 0 To (mPow2s.Length - 1)
            If mPow2s(i) = value Then Return i
        Next
        Return 0
    End Function
End Class

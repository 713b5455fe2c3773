''' <summary>
''' Each function replaces the whole sample array through SetSource and returns whether it ran.
''' </summary>
Public Class WaveFormFunctions

    ''' <summary>
    ''' Separates the waveform into two parts and swaps them
    ''' </summary>
    ''' <param name="Waveform">Wave to change</param>
    ''' <returns>Success</returns>
    Public Shared Function AdjustStart(ByVal Waveform As WaveSample) As Boolean
        Dim gafNewValue(Waveform.Size - 1) As Single

        Dim iSplitPos As Integer = -1
        ' Rotates the wave so it begins where it crosses from negative to positive. The Mod
        ' wraps to 0 when the last sample is the negative one.
        If Waveform(0) > 0 Then
            For t As Integer = Waveform.Size - 1 To 0 Step -1 ' Search from end for first negative position
                If Waveform(t) < 0 Then
                    iSplitPos = (t + 1) Mod Waveform.Size
                    Exit For
                End If
            Next
        ElseIf Waveform(0) < 0 Then
            For t As Integer = 0 To Waveform.Size - 1 ' Search from start for first positive position
                If Waveform(t) > 0 Then
                    iSplitPos = t
                    Exit For
                End If
            Next
        Else
            ' A first sample of exactly zero returns False and leaves the wave untouched.
            Return False
        End If

        ' Stays -1 when the wave never changes sign; the wave is then left as is while True is
        ' still returned.
        If iSplitPos > -1 Then
            For i As Integer = 0 To Waveform.Size - 1
                gafNewValue(i) = Waveform(i + iSplitPos)
            Next
            Waveform.SetSource(gafNewValue)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Searches for the highest peak and streches the waveform
    ''' </summary>
    ''' <param name="Waveform">Wave to change</param>
    ''' <returns>Success</returns>
    Public Shared Function Normalize(ByVal Waveform As WaveSample) As Boolean
        Dim gfHighestValue As Single = 0 ' nimmt hoechsten Wert auf

        Dim gafNewValue(Waveform.Size - 1) As Single

        For j As Integer = 0 To Waveform.Size - 1
            If Math.Abs(Waveform(j)) > gfHighestValue Then
                gfHighestValue = Math.Abs(Waveform(j))
            End If
        Next
        ' A peak of 1 is already full scale, and a peak of 0 is silence, where dividing would
        ' fail. Both return False.
        If gfHighestValue = 1 Or gfHighestValue = 0 Then
            Return False
        End If
        ' alle Werte mit dem Quotienten aus geforderten und gefundenen Maximum multiplizieren
        For k As Integer = 0 To Waveform.Size - 1
            ' Scales the largest magnitude to 1; for example, a peak of 0.5 doubles every
            ' sample.
            gafNewValue(k) = Waveform(k) / gfHighestValue
        Next
        Waveform.SetSource(gafNewValue)
        Return True
    End Function

    ''' <summary>
    ''' Displays a dialog to reduce the quality of the waveform
    ''' </summary>
    Public Shared Function ReduceQuality(ByVal Waveform As WaveSample) As Boolean
        Dim dlg As New frmReduceQuality
        Dim res As DialogResult = dlg.ShowDialog(Form.ActiveForm)

        If res = Windows.Forms.DialogResult.OK Then
            ' Index 0 gives 32 levels, and each further index doubles them: 2^(index+5).
            Dim iSampleCount As Integer = CInt(2 ^ (dlg.cbMaxSamples.SelectedIndex + 5))

            ' The block width within the 2048 samples the loops assume; for example, 2048 \ 32
            ' = 64 samples per block.
            Dim iFinalSampleCount As Integer = WaveAbstract.DEFAULT_SIZE \ iSampleCount
            Dim afData() As Single = Waveform.Samples
            Dim fAverage As Single

            ' Every block is replaced by its mean, leaving a staircase with iSampleCount
            ' steps.
            For x As Integer = 0 To WaveAbstract.DEFAULT_SIZE - 1 Step iFinalSampleCount
                fAverage = 0
                For i As Integer = 0 To iFinalSampleCount - 1
                    fAverage += afData(x + i)
                Next
                fAverage = fAverage / iFinalSampleCount
                For i As Integer = 0 To iFinalSampleCount - 1
                    afData(x + i) = fAverage
                Next
            Next

            If dlg.cbResolution.SelectedIndex > 0 Then
                ' Index 1 gives 8 bits (256 steps), and each further index halves the steps.
                Dim iBit As Integer = 9 - dlg.cbResolution.SelectedIndex
                Dim iSteps As Integer = CInt(2 ^ iBit)
                Dim iA As Integer
                For w As Integer = 0 To WaveAbstract.DEFAULT_SIZE - 1
                    ' Maps -1..1 onto 0..iSteps, rounds, and maps back. With 256 steps, 0.3
                    ' becomes 166.4, then 166, then 0.296875.
                    iA = CInt((afData(w) + 1) / 2 * iSteps)
                    afData(w) = CSng((iA / iSteps - 0.5) * 2)
                Next
            End If


            Waveform.SetSource(afData)
            Return True
        Else
            Return False
        End If
    End Function

End Class

''' <summary>
''' Lists one shared instance of each creatable wave type and picks a resource bitmap for a wave by
''' its runtime type.
''' </summary>
Public Class WaveInfo
    Private Shared ReadOnly msCreatableWaves As WaveAbstract() = {New WaveNoise, New WaveSample, New WaveTransform, New WaveSum}
    ''' <summary>
    ''' Gets a list of all creatable WaveForms.
    ''' </summary>
    Public Shared ReadOnly Property CreatableWaveFormTypes() As WaveAbstract()
        Get
            Return msCreatableWaves
        End Get
    End Property

    Public Shared ReadOnly Property WaveFormIcon(ByVal WaveForm As WaveAbstract) As Bitmap
        Get
            ' Checks run in order and the first match wins; WaveBasic, absent from the creatable
            ' list, is tested last, and any other type gets Nothing.
            If TypeOf WaveForm Is WaveNoise Then
                Return My.Resources.WaveType_Noise
            ElseIf TypeOf WaveForm Is WaveSample Then
                Return My.Resources.WaveType_Sample
            ElseIf TypeOf WaveForm Is WaveTransform Then
                Return My.Resources.WaveType_Transform
            ElseIf TypeOf WaveForm Is WaveSum Then
                Return My.Resources.WaveType_Sum
            ElseIf TypeOf WaveForm Is WaveBasic Then
                Return My.Resources.WaveType_Basic
            End If

            Return Nothing
        End Get
    End Property
End Class

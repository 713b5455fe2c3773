''' <summary>
''' Names the two icon kinds, Noise and Sample, inside a holder class.
''' </summary>
Public Class IconHelper
    Enum Icon
        Noise
        Sample
    End Enum
End Class

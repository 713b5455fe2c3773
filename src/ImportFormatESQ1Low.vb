''' <summary>
''' Declares the 32768-byte layout that the fixed-offset base importer reads. Each entry is a start
''' offset and a byte length, and the waveforms come out in the order listed. For example, the first
''' entry covers &amp;H3800 through &amp;H3BFF, which is bytes 14336 to 15359. Entries may overlap
''' or repeat: several start at &amp;H7000 or &amp;H7C00, and two start at 0 with lengths &amp;H1600
''' and &amp;H800. The same bytes can therefore produce several named waveforms. The last entries
''' end exactly at &amp;H8000, the file size.
''' </summary>
Public Class ImportFormatESQ1Low : Inherits ImportFormat8BitSpecific
    Public Sub New()
        MyBase.New("Ensoniq ESQ1 Low", 32768)
        SegmentInfos.Add(New SegmentInfo("BELL (1)", &H3800, &H400))
        SegmentInfos.Add(New SegmentInfo("BELL (2)", &H3C00, &H400))
        SegmentInfos.Add(New SegmentInfo("BELL (3)", &H4000, &H400))
        SegmentInfos.Add(New SegmentInfo("BELL (4)", &H4400, &H400))
        SegmentInfos.Add(New SegmentInfo("SINE (1)", &H6800, &H400))
        SegmentInfos.Add(New SegmentInfo("PULSE (1)", &H1000, &H800))
        SegmentInfos.Add(New SegmentInfo("PULSE (2)", &H1800, &H800))
        SegmentInfos.Add(New SegmentInfo("PULSE (3)", &H2000, &H800))
        SegmentInfos.Add(New SegmentInfo("PULSE (4)", &H2800, &H400))
        SegmentInfos.Add(New SegmentInfo("PULSE (5)", &H3000, &H400))
        SegmentInfos.Add(New SegmentInfo("PULSE (6)", &H3400, &H400))
        SegmentInfos.Add(New SegmentInfo("NOISE1 (1)", &H0, &H1600))
        SegmentInfos.Add(New SegmentInfo("NOISE3 (1)", &H0, &H800))
        SegmentInfos.Add(New SegmentInfo("PIANO (7)", &H7400, &H400))
        SegmentInfos.Add(New SegmentInfo("VOICE1 (7)", &H7000, &H400))
        SegmentInfos.Add(New SegmentInfo("VOICE2 (6)", &H7000, &H400))
        SegmentInfos.Add(New SegmentInfo("ORGAN (1)", &H4800, &H400))
        SegmentInfos.Add(New SegmentInfo("ORGAN (2)", &H4C00, &H400))
        SegmentInfos.Add(New SegmentInfo("ORGAN (3)", &H7000, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH1 (1)", &H5000, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH1 (2)", &H5800, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH2 (1)", &H5C00, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH2 (2)", &H6000, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH2 (3)", &H6400, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH2 (4)", &H6800, &H400))
        SegmentInfos.Add(New SegmentInfo("SYNTH3 (3)", &H7C00, &H400))
        SegmentInfos.Add(New SegmentInfo("PULSE2 (1)", &H3000, &H400))
        SegmentInfos.Add(New SegmentInfo("PULSE2 (2)", &H3400, &H400))
        SegmentInfos.Add(New SegmentInfo("4 OCTS (1)", &H4C00, &H400))
        SegmentInfos.Add(New SegmentInfo("PRIME (2)", &H7C00, &H400))
        SegmentInfos.Add(New SegmentInfo("OCTAVE (1)", &H7000, &H400))
        SegmentInfos.Add(New SegmentInfo("OCT+5 (1)", &H7C00, &H400))
    End Sub
End Class

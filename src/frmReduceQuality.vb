''' <summary>
''' Fills the form's two drop-down lists when it loads, offering sample counts from 32 to 2048 and
''' bit resolutions from 8 down to 4.
''' </summary>
Public Class frmReduceQuality


    Private Sub frmReduceQuality_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Entries are stored as text, and each one doubles the one before it.
        cbMaxSamples.Items.Add("32")
        cbMaxSamples.Items.Add("64")
        cbMaxSamples.Items.Add("128")
        cbMaxSamples.Items.Add("256")
        cbMaxSamples.Items.Add("512")
        cbMaxSamples.Items.Add("1024")
        cbMaxSamples.Items.Add("2048")

        ' Index 6 is "2048", the last item, so reordering the list changes the default.
        cbMaxSamples.SelectedIndex = 6

        ' After the first entry, each later index means one bit fewer, so index 1 is 8 bit and
        ' index 5 is 4 bit.
        cbResolution.Items.Add("(Unrestricted)")
        cbResolution.Items.Add("8 Bit")
        cbResolution.Items.Add("7 Bit")
        cbResolution.Items.Add("6 Bit")
        cbResolution.Items.Add("5 Bit")
        cbResolution.Items.Add("4 Bit")

        ' Index 0 preselects "(Unrestricted)".
        cbResolution.SelectedIndex = 0

    End Sub
End Class

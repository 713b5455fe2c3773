''' <summary>
''' Exports a DWGSROM to a chosen folder as binary files plus a PNG cheat sheet, and lets the user
''' set that image's fonts and colours first. The constructor loads the last saved settings into two
''' sample labels and five colour swatches. The click handlers then edit those controls in place,
''' and the swatches' BackColor values serve as the working colour settings. Export writes them back
''' to My.Settings before calling Export and SaveWavePicture. Preview renders the same values
''' through CreateWavePicture without saving them.
''' </summary>
Public Class frmExportROM
    Inherits ToolTipForm

    Private moWaveROM As DWGSROM
    Private msExportName As String

    Public Sub New(ByVal ROM As DWGSROM)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If My.Settings.LastExportPath.Length = 0 Then
            flExportPath.SelectedFolder = Library.ExportPath
        Else
            flExportPath.SelectedFolder = My.Settings.LastExportPath
        End If
        moWaveROM = ROM
        msExportName = moWaveROM.Name
        ' An unnamed ROM takes its format's name, so the base file name keeps a readable part.
        If msExportName.Length = 0 Then msExportName = moWaveROM.Format.Name
        ' Removes characters Windows rejects in file names, so "Pads/Keys?" becomes "PadsKeys";
        ' spaces and other characters are kept.
        msExportName = msExportName.Replace("|", "").Replace("/", "").Replace("?", "").Replace("\", "").Replace("<", "").Replace(">", "").Replace(":", "").Replace("""", "").Replace("*", "")
        lblFiles.Text = ""
        ' Shows one base_suffix.bin name per file entry in the format, then the base PNG name.
        For Each exportfile In moWaveROM.Format.Files
            lblFiles.Text &= msExportName & "_" & exportfile.Suffix & ".bin" & vbNewLine
        Next
        lblFiles.Text &= msExportName & ".png"
        ' The sample labels show the first bank's name and that bank's first wave name, so the ROM
        ' needs at least one bank holding at least one wave.
        lblBankFontInfo.Text = moWaveROM(0).Name
        lblWaveFontInfo.Text = moWaveROM(0)(0).Name
        lblBankFontInfo.Font = My.Settings.CheatSheetBankFont
        lblWaveFontInfo.Font = My.Settings.CheatSheetWaveFont
        lblBankFontInfo.ForeColor = My.Settings.CheatSheetBankTextColor
        lblWaveFontInfo.ForeColor = My.Settings.CheatSheetWaveTextColor
        lblBankFontInfo.BackColor = My.Settings.CheatSheetBackColor
        lblWaveFontInfo.BackColor = My.Settings.CheatSheetBackColor
        ' Each swatch's BackColor is the working value for one cheat sheet colour, and the export,
        ' preview and default handlers all read from or write to these swatches.
        picWaveText.BackColor = My.Settings.CheatSheetWaveTextColor
        picLineColor.BackColor = My.Settings.CheatSheetLineColor
        picTextColor.BackColor = My.Settings.CheatSheetBankTextColor
        picWaveColor.BackColor = My.Settings.CheatSheetWaveColor
        picBackground.BackColor = My.Settings.CheatSheetBackColor
    End Sub

    Private Sub picColor_Click(sender As Object, e As EventArgs) Handles picWaveColor.Click, picWaveText.Click, picTextColor.Click, picLineColor.Click, picBackground.Click
        ' The cast relies on only PictureBox swatches being wired to this shared handler.
        Dim pic As PictureBox = sender
        With cdlSelect
            .Color = pic.BackColor
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            If .ShowDialog(Me) = DialogResult.OK Then
                pic.BackColor = .Color
                ' Only colours shown in the sample labels are mirrored; the line and wave colours
                ' have no label to update.
                If pic Is picTextColor Then
                    lblBankFontInfo.ForeColor = .Color
                ElseIf pic Is picWaveText Then
                    lblWaveFontInfo.ForeColor = .Color
                ElseIf pic Is picBackground Then
                    lblBankFontInfo.BackColor = .Color
                    lblWaveFontInfo.BackColor = .Color
                End If
            End If
        End With
    End Sub

    Private Sub lblFontInfo_Click(sender As Object, e As EventArgs) Handles lblWaveFontInfo.Click, lblBankFontInfo.Click
        Dim lbl As NiceLabel = sender
        With fdlSelect
            .Font = lbl.Font
            .FontMustExist = True
            .AllowSimulations = True
            .AllowVectorFonts = True
            ' ShowColor is False, so this colour is neither shown nor read back; text colour stays
            ' with the swatches.
            .Color = picTextColor.BackColor
            .ShowColor = False
            .ShowEffects = True
            If .ShowDialog(Me) = DialogResult.OK Then
                lbl.Font = .Font
            End If
        End With
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' Settings are saved before the export calls, so the choices persist even if exporting
        ' fails.
        My.Settings.LastExportPath = flExportPath.SelectedFolder
        My.Settings.CheatSheetBackColor = picBackground.BackColor
        My.Settings.CheatSheetBankFont = lblBankFontInfo.Font
        My.Settings.CheatSheetBankTextColor = picTextColor.BackColor
        My.Settings.CheatSheetLineColor = picLineColor.BackColor
        My.Settings.CheatSheetWaveColor = picWaveColor.BackColor
        My.Settings.CheatSheetWaveFont = lblWaveFontInfo.Font
        My.Settings.CheatSheetWaveTextColor = picWaveText.BackColor
        My.Settings.Save()

        ' Both outputs use the sanitised base name listed in lblFiles.
        moWaveROM.Export(flExportPath.SelectedFolder, msExportName)
        moWaveROM.SaveWavePicture(flExportPath.SelectedFolder,
                                  msExportName,
                                  picTextColor.BackColor,
                                  lblBankFontInfo.Font,
                                  picWaveColor.BackColor,
                                  picWaveText.BackColor,
                                  lblWaveFontInfo.Font,
                                  picLineColor.BackColor,
                                  picBackground.BackColor)
        MsgBox("Export Completed.")
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        ' Only the controls are reset; the defaults become the saved settings only when Export is
        ' clicked.
        lblBankFontInfo.Font = My.Settings.DefaultCheatSheetBankFont
        lblWaveFontInfo.Font = My.Settings.DefaultCheatSheetWaveFont
        picWaveText.BackColor = My.Settings.DefaultCheatSheetWaveTextColor
        picLineColor.BackColor = My.Settings.DefaultCheatSheetLineColor
        picTextColor.BackColor = My.Settings.DefaultCheatSheetBankTextColor
        picWaveColor.BackColor = My.Settings.DefaultCheatSheetWaveColor
        picBackground.BackColor = My.Settings.DefaultCheatSheetBackColor
        ' Setting the swatches does not update the labels, so the labels are refreshed from the
        ' swatches here.
        lblBankFontInfo.ForeColor = picTextColor.BackColor
        lblBankFontInfo.BackColor = picBackground.BackColor
        lblWaveFontInfo.ForeColor = picWaveText.BackColor
        lblWaveFontInfo.BackColor = picBackground.BackColor
    End Sub

    Private Sub btnPreviewCheatSheet_Click(sender As Object, e As EventArgs) Handles btnPreviewCheatSheet.Click
        Dim image As Bitmap
        ' Renders from the current, possibly unsaved control values, with 300 passed as the final
        ' argument.
        image = moWaveROM.CreateWavePicture(picTextColor.BackColor,
                                            lblBankFontInfo.Font,
                                            picWaveColor.BackColor,
                                            picWaveText.BackColor,
                                            lblWaveFontInfo.Font,
                                            picLineColor.BackColor,
                                            picBackground.BackColor,
                                            300)
        ' Shown modelessly with this form as owner, so the user can keep adjusting settings and
        ' preview again.
        Dim Preview As frmPreview = New frmPreview(image)
        Preview.Show(Me)
    End Sub

    Private Sub frmExportROM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds the window icon from the export action bitmap's icon handle.
        Icon = Icon.FromHandle(My.Resources.Action_Export_ROM.GetHicon)
    End Sub
End Class

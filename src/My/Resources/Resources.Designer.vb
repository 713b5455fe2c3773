Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  strongly typed resource class for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("JALVANO.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_AddToLibrary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_AddToLibrary", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_AdjustStart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_AdjustStart", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Close", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_CreateROM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_CreateROM", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_CreateWave() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_CreateWave", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Draw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Draw", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Edit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Erase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Erase", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Export_ROM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Export_ROM", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_ImportSound() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_ImportSound", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Normalize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Normalize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Redo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Redo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_ReduceQuality() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_ReduceQuality", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Rename() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Rename", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_RestoreDefaults() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_RestoreDefaults", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_SaveAs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_SaveAs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_SaveAsSample() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_SaveAsSample", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Action_Undo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Action_Undo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property JALVANO_Icon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("JALVANO_Icon", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JALVANO_Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JALVANO_Splash", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_CheckMark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_CheckMark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_Cursor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_Cursor", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_Library() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_Library", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image_Empty() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Empty", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Import_CheckAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_CheckAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Import_UncheckAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_UncheckAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PrintPreview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintPreview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ROMType_DW6K() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROMType_DW6K", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ROMType_DW8K() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROMType_DW8K", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ROMType_DWL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROMType_DWL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ROMType_Generic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROMType_Generic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_btnClose() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_btnClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_btnDefault() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_btnDefault", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_btnExport() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_btnExport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_btnPreviewCheatSheet() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_btnPreviewCheatSheet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_flExportPath() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_flExportPath", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_lblBankFontInfo() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_lblBankFontInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_lblFiles() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_lblFiles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_lblWaveFontInfo() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_lblWaveFontInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_picBackground() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_picBackground", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_picLineColor() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_picLineColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_picTextColor() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_picTextColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_picWaveColor() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_picWaveColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmExportROM_picWaveText() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmExportROM_picWaveText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmMDIMain_pnlBottom_pnoRoll() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmMDIMain_pnlBottom_pnoRoll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmMDIMain_pnlBottom_WaveDisplay() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmMDIMain_pnlBottom_WaveDisplay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmMDIMain_pnlLibrary_glLibrary() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmMDIMain_pnlLibrary_glLibrary", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmPreview_nbZoomIn() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmPreview_nbZoomIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmPreview_nbZoomOut() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmPreview_nbZoomOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmPreview_nbZoomToFit() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmPreview_nbZoomToFit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmPreview_pnlPreview_picPreview() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmPreview_pnlPreview_picPreview", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmReduceQuality_btnCancel() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmReduceQuality_btnCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmReduceQuality_btnOK() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmReduceQuality_btnOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmReduceQuality_lblMaxSamples() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmReduceQuality_lblMaxSamples", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmReduceQuality_lblResolution() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmReduceQuality_lblResolution", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_btnClose() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_btnClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_btnExport() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_btnExport", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_btnSave() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_btnSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_splMain_SplitterPanel_glBanks() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_splMain_SplitterPanel_glBanks", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_splMain_SplitterPanel_glOctaveData() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_splMain_SplitterPanel_glOctaveData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_frmWaveROM_txtWaveROMName() As String
            Get
                Return ResourceManager.GetString("ToolTip_frmWaveROM_txtWaveROMName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveEditButtons_nbClose() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveEditButtons_nbClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveEditButtons_nbSave() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveEditButtons_nbSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveEditButtons_sbSaveAs() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveEditButtons_sbSaveAs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnAdjustStart() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnAdjustStart", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnNormalize() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnNormalize", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnRedo() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnRedo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnReduceQuality() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnReduceQuality", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnUndo() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnUndo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnZoomIn() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnZoomIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_btnZoomOut() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_btnZoomOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_rbArrow() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_rbArrow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_rbDraw() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_rbDraw", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveFormView_pnlEditTools_rbErase() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveFormView_pnlEditTools_rbErase", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveNameEdit_txtName() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveNameEdit_txtName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveNoiseProperties_cbFlavour() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveNoiseProperties_cbFlavour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveNoiseProperties_txtSeed() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveNoiseProperties_txtSeed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveSumEdit_glParts() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveSumEdit_glParts", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveSumEdit_nbParts() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveSumEdit_nbParts", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveSumEdit_nbProperties() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveSumEdit_nbProperties", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nbRepeat() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nbRepeat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nbSymmetric() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nbSymmetric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsAmplification() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsAmplification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsCenter() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsCenter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsDCOffset() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsDCOffset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsLength() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsLength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsPhase() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsPhase", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_nsRepetitions() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_nsRepetitions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ToolTip_WaveTransformEdit_wlSource() As String
            Get
                Return ResourceManager.GetString("ToolTip_WaveTransformEdit_wlSource", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Wave_AddTo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wave_AddTo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WaveType_Basic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WaveType_Basic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WaveType_Noise() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WaveType_Noise", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WaveType_Sample() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WaveType_Sample", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WaveType_Sum() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WaveType_Sum", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property WaveType_Transform() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WaveType_Transform", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Windows_ArrangeIcons() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Windows_ArrangeIcons", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Windows_Cascade() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Windows_Cascade", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Windows_TileHorizontally() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Windows_TileHorizontally", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Windows_TileVertically() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Windows_TileVertically", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomIn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomOut", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomToFit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomToFit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

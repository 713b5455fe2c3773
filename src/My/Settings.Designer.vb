Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.9.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("210, 97, 53")>  _
        Public ReadOnly Property DefaultCheatSheetBankTextColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCheatSheetBankTextColor"),Global.System.Drawing.Color)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("111, 93, 153")>  _
        Public ReadOnly Property DefaultCheatSheetLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCheatSheetLineColor"),Global.System.Drawing.Color)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("89, 171, 63")>  _
        Public ReadOnly Property DefaultCheatSheetWaveColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCheatSheetWaveColor"),Global.System.Drawing.Color)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("48, 48, 45")>  _
        Public ReadOnly Property DefaultCheatSheetBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCheatSheetBackColor"),Global.System.Drawing.Color)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("213, 213, 162")>  _
        Public ReadOnly Property DefaultCheatSheetWaveTextColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCheatSheetWaveTextColor"),Global.System.Drawing.Color)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 15.75pt, style=Bold")>  _
        Public ReadOnly Property DefaultCheatSheetBankFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("DefaultCheatSheetBankFont"),Global.System.Drawing.Font)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 12pt")>  _
        Public ReadOnly Property DefaultCheatSheetWaveFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("DefaultCheatSheetWaveFont"),Global.System.Drawing.Font)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("210, 97, 53")>  _
        Public Property CheatSheetBankTextColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("CheatSheetBankTextColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("CheatSheetBankTextColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("111, 93, 153")>  _
        Public Property CheatSheetLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("CheatSheetLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("CheatSheetLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("89, 171, 63")>  _
        Public Property CheatSheetWaveColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("CheatSheetWaveColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("CheatSheetWaveColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("213, 213, 162")>  _
        Public Property CheatSheetWaveTextColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("CheatSheetWaveTextColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("CheatSheetWaveTextColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("48, 48, 45")>  _
        Public Property CheatSheetBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("CheatSheetBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("CheatSheetBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastExportPath() As String
            Get
                Return CType(Me("LastExportPath"),String)
            End Get
            Set
                Me("LastExportPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 15.75pt, style=Bold")>  _
        Public Property CheatSheetBankFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("CheatSheetBankFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("CheatSheetBankFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 12pt")>  _
        Public Property CheatSheetWaveFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("CheatSheetWaveFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("CheatSheetWaveFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30, 30, 60")>  _
        Public Property WaveSelectionBackDark() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveSelectionBackDark"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveSelectionBackDark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("90, 90, 180")>  _
        Public Property WaveSelectionBackLight() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveSelectionBackLight"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveSelectionBackLight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120, 150, 120")>  _
        Public Property WaveSelectionForeDark() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveSelectionForeDark"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveSelectionForeDark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("180, 240, 180")>  _
        Public Property WaveSelectionForeLight() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveSelectionForeLight"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveSelectionForeLight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15, 15, 30")>  _
        Public Property WaveEditBackDark() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditBackDark"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditBackDark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("45, 45, 90")>  _
        Public Property WaveEditBackLight() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditBackLight"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditBackLight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80, 100, 80")>  _
        Public Property WaveEditWave1Dark() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditWave1Dark"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditWave1Dark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("160, 200, 160")>  _
        Public Property WaveEditWave1Light() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditWave1Light"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditWave1Light") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100, 80, 80")>  _
        Public Property WaveEditWave2Dark() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditWave2Dark"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditWave2Dark") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200, 160, 160")>  _
        Public Property WaveEditWave2Light() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveEditWave2Light"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveEditWave2Light") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192")>  _
        Public Property WaveEditWave2Alpha() As Byte
            Get
                Return CType(Me("WaveEditWave2Alpha"),Byte)
            End Get
            Set
                Me("WaveEditWave2Alpha") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("70, 70, 255")>  _
        Public Property WaveCenterLine() As Global.System.Drawing.Color
            Get
                Return CType(Me("WaveCenterLine"),Global.System.Drawing.Color)
            End Get
            Set
                Me("WaveCenterLine") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlDark")>  _
        Public Property Draw_Button_Background() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Button_Background"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Button_Background") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Highlight")>  _
        Public Property Draw_Button_Background_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Button_Background_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Button_Background_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")>  _
        Public Property Draw_Button_Foreground() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Button_Foreground"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Button_Foreground") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HighlightText")>  _
        Public Property Draw_Button_Foreground_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Button_Foreground_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Button_Foreground_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Aqua")>  _
        Public Property Draw_Edit_Background() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Edit_Background"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Edit_Background") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")>  _
        Public Property Draw_Edit_Foreground() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Edit_Foreground"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Edit_Foreground") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DodgerBlue")>  _
        Public Property Draw_Item_Background() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Background"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Background") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Highlight")>  _
        Public Property Draw_Item_Background_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Background_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Background_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")>  _
        Public Property Draw_Item_Foreground() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Foreground"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Foreground") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HighlightText")>  _
        Public Property Draw_Item_Foreground_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Foreground_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Foreground_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("131, 174, 243")>  _
        Public Property Draw_Item_Foreground2() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Foreground2"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Foreground2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SteelBlue")>  _
        Public Property Draw_Item_Foreground2_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Item_Foreground2_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Item_Foreground2_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Desktop")>  _
        Public Property Draw_Workspace_Background() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Workspace_Background"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Workspace_Background") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Control")>  _
        Public Property Draw_Control_Background() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Control_Background"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Control_Background") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")>  _
        Public Property Draw_Control_Foreground() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Control_Foreground"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Control_Foreground") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Highlight")>  _
        Public Property Draw_Edit_Background_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Edit_Background_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Edit_Background_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HighlightText")>  _
        Public Property Draw_Edit_Foreground_Selected() As Global.System.Drawing.Color
            Get
                Return CType(Me("Draw_Edit_Foreground_Selected"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Draw_Edit_Foreground_Selected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LastImportFilterIndex() As Integer
            Get
                Return CType(Me("LastImportFilterIndex"),Integer)
            End Get
            Set
                Me("LastImportFilterIndex") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

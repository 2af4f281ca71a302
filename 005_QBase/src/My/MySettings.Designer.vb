Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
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

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AppAutoLoadLastDb() As Boolean
            Get
                Return CType(Me("AppAutoLoadLastDb"),Boolean)
            End Get
            Set
                Me("AppAutoLoadLastDb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AppBlackListed() As Boolean
            Get
                Return CType(Me("AppBlackListed"),Boolean)
            End Get
            Set
                Me("AppBlackListed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppDebugDataDirectory() As String
            Get
                Return CType(Me("AppDebugDataDirectory"),String)
            End Get
            Set
                Me("AppDebugDataDirectory") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppLastDbFullPath() As String
            Get
                Return CType(Me("AppLastDbFullPath"),String)
            End Get
            Set
                Me("AppLastDbFullPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1900-01-01")>  _
        Public Property AppLastUsedDate() As Date
            Get
                Return CType(Me("AppLastUsedDate"),Date)
            End Get
            Set
                Me("AppLastUsedDate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AppLeftPanelOnOff() As Boolean
            Get
                Return CType(Me("AppLeftPanelOnOff"),Boolean)
            End Get
            Set
                Me("AppLeftPanelOnOff") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppLicHolder() As String
            Get
                Return CType(Me("AppLicHolder"),String)
            End Get
            Set
                Me("AppLicHolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppLicKey() As String
            Get
                Return CType(Me("AppLicKey"),String)
            End Get
            Set
                Me("AppLicKey") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AppPowerMode() As Boolean
            Get
                Return CType(Me("AppPowerMode"),Boolean)
            End Get
            Set
                Me("AppPowerMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AppTermsAccepted() As Boolean
            Get
                Return CType(Me("AppTermsAccepted"),Boolean)
            End Get
            Set
                Me("AppTermsAccepted") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppVersion() As String
            Get
                Return CType(Me("AppVersion"),String)
            End Get
            Set
                Me("AppVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HotKey1KeyCode() As String
            Get
                Return CType(Me("HotKey1KeyCode"),String)
            End Get
            Set
                Me("HotKey1KeyCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HotKey1Modifiers() As String
            Get
                Return CType(Me("HotKey1Modifiers"),String)
            End Get
            Set
                Me("HotKey1Modifiers") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HotKey2KeyCode() As String
            Get
                Return CType(Me("HotKey2KeyCode"),String)
            End Get
            Set
                Me("HotKey2KeyCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HotKey2Modifiers() As String
            Get
                Return CType(Me("HotKey2Modifiers"),String)
            End Get
            Set
                Me("HotKey2Modifiers") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property LeftPanelSplitterDistance() As Integer
            Get
                Return CType(Me("LeftPanelSplitterDistance"),Integer)
            End Get
            Set
                Me("LeftPanelSplitterDistance") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ObjectTreeCollapsed() As Boolean
            Get
                Return CType(Me("ObjectTreeCollapsed"),Boolean)
            End Get
            Set
                Me("ObjectTreeCollapsed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ObjectTreePanelHeight() As Integer
            Get
                Return CType(Me("ObjectTreePanelHeight"),Integer)
            End Get
            Set
                Me("ObjectTreePanelHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property OptionsUILang() As String
            Get
                Return CType(Me("OptionsUILang"),String)
            End Get
            Set
                Me("OptionsUILang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Segoe UI, 9.75pt")>  _
        Public Property ThemeFontLarge() As Global.System.Drawing.Font
            Get
                Return CType(Me("ThemeFontLarge"),Global.System.Drawing.Font)
            End Get
            Set
                Me("ThemeFontLarge") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Segoe UI, 8.25pt")>  _
        Public Property ThemeFontSmall() As Global.System.Drawing.Font
            Get
                Return CType(Me("ThemeFontSmall"),Global.System.Drawing.Font)
            End Get
            Set
                Me("ThemeFontSmall") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DimGray")>  _
        Public Property ThemeOutlineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ThemeOutlineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ThemeOutlineColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 192, 128")>  _
        Public Property ThemeSelHighlightColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ThemeSelHighlightColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ThemeSelHighlightColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SteelBlue")>  _
        Public Property ThemeWndActiveColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ThemeWndActiveColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ThemeWndActiveColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("WhiteSmoke")>  _
        Public Property ThemeWndColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ThemeWndColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ThemeWndColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Silver")>  _
        Public Property ThemeWndInactiveColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ThemeWndInactiveColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ThemeWndInactiveColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WWWInstalled() As String
            Get
                Return CType(Me("WWWInstalled"),String)
            End Get
            Set
                Me("WWWInstalled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WWWRegistered() As String
            Get
                Return CType(Me("WWWRegistered"),String)
            End Get
            Set
                Me("WWWRegistered") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WwwInstallSuccess() As String
            Get
                Return CType(Me("WwwInstallSuccess"),String)
            End Get
            Set
                Me("WwwInstallSuccess") = value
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
        Friend ReadOnly Property Settings() As Global.QBase.My.MySettings
            Get
                Return Global.QBase.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

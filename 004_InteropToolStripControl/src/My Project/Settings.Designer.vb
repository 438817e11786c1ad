Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The toolbar item names in their order, as SaveLayout stores them.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ToolbarItems() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("ToolbarItems"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("ToolbarItems") = value
            End Set
        End Property

        ''' <summary>Where CheckForUpdates reads the latest version (minor version, then revision, one a line).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.vendor.example/downloads/app6/version.txt")>  _
        Public ReadOnly Property UpdateVersionUrl() As String
            Get
                Return CType(Me("UpdateVersionUrl"),String)
            End Get
        End Property

        ''' <summary>Where GetWebChangesFile reads the change log.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.updates.example/downloads/app6/changes.txt")>  _
        Public ReadOnly Property UpdateChangesUrl() As String
            Get
                Return CType(Me("UpdateChangesUrl"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.InteropToolStripControl.My.MySettings
            Get
                Return Global.InteropToolStripControl.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

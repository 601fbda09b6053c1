Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.2.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0087F000")> _
        Public Property Control0() As String
            Get
                Return CType(Me("Control0"), String)
            End Get
            Set(ByVal value As String)
                Me("Control0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0087F000")> _
        Public Property Control1() As String
            Get
                Return CType(Me("Control1"), String)
            End Get
            Set(ByVal value As String)
                Me("Control1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0087F000")> _
        Public Property Control2() As String
            Get
                Return CType(Me("Control2"), String)
            End Get
            Set(ByVal value As String)
                Me("Control2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0087F000")> _
        Public Property Control3() As String
            Get
                Return CType(Me("Control3"), String)
            End Get
            Set(ByVal value As String)
                Me("Control3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("499")> _
        Public Property Preset0() As String
            Get
                Return CType(Me("Preset0"), String)
            End Get
            Set(ByVal value As String)
                Me("Preset0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("499")> _
        Public Property Preset1() As String
            Get
                Return CType(Me("Preset1"), String)
            End Get
            Set(ByVal value As String)
                Me("Preset1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("499")> _
        Public Property Preset2() As String
            Get
                Return CType(Me("Preset2"), String)
            End Get
            Set(ByVal value As String)
                Me("Preset2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("499")> _
        Public Property Preset3() As String
            Get
                Return CType(Me("Preset3"), String)
            End Get
            Set(ByVal value As String)
                Me("Preset3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LogFileName() As String
            Get
                Return CType(Me("LogFileName"), String)
            End Get
            Set(ByVal value As String)
                Me("LogFileName") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.USB4HelloWorldDemoVB.My.MySettings
            Get
                Return Global.USB4HelloWorldDemoVB.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

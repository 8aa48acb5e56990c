' The framework's own user settings (My.Settings), used by the
' auto-updater, proxy, theme manager and Wasabi licence.
Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property AutoUpdateServiceEnabled() As Boolean
            Get
                Return CType(Me("AutoUpdateServiceEnabled"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AutoUpdateServiceEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UseDefaultWindowsProxy() As Boolean
            Get
                Return CType(Me("UseDefaultWindowsProxy"), Boolean)
            End Get
            Set(value As Boolean)
                Me("UseDefaultWindowsProxy") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property ProxyAddress() As Global.System.Uri
            Get
                Return CType(Me("ProxyAddress"), Global.System.Uri)
            End Get
            Set(value As Global.System.Uri)
                Me("ProxyAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property ProxyNeedCredentials() As Boolean
            Get
                Return CType(Me("ProxyNeedCredentials"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ProxyNeedCredentials") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property ProxyUseDefaultCredentials() As Boolean
            Get
                Return CType(Me("ProxyUseDefaultCredentials"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ProxyUseDefaultCredentials") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProxyUserName() As String
            Get
                Return CType(Me("ProxyUserName"), String)
            End Get
            Set(value As String)
                Me("ProxyUserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProxyPassword() As String
            Get
                Return CType(Me("ProxyPassword"), String)
            End Get
            Set(value As String)
                Me("ProxyPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ThemeSelected() As String
            Get
                Return CType(Me("ThemeSelected"), String)
            End Get
            Set(value As String)
                Me("ThemeSelected") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UpdatePatchFile() As String
            Get
                Return CType(Me("UpdatePatchFile"), String)
            End Get
            Set(value As String)
                Me("UpdatePatchFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UpdatePatchCP() As String
            Get
                Return CType(Me("UpdatePatchCP"), String)
            End Get
            Set(value As String)
                Me("UpdatePatchCP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("2000-01-01")>
        Public Property UpdatePatchRilascio() As Date
            Get
                Return CType(Me("UpdatePatchRilascio"), Date)
            End Get
            Set(value As Date)
                Me("UpdatePatchRilascio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0001-01-01")>
        Public Property UpdateLastCheck() As Date
            Get
                Return CType(Me("UpdateLastCheck"), Date)
            End Get
            Set(value As Date)
                Me("UpdateLastCheck") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("2010-01-01")>
        Public Property WasabiDataAvviso() As Date
            Get
                Return CType(Me("WasabiDataAvviso"), Date)
            End Get
            Set(value As Date)
                Me("WasabiDataAvviso") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace

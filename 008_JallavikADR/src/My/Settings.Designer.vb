' ADR's user settings (My.Settings), used by ADRApp and mdiMain: the bars shown, the home window, the
' working company, the database label, the saved internal revision.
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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ADRInternal() As String
            Get
                Return CType(Me("ADRInternal"), String)
            End Get
            Set(value As String)
                Me("ADRInternal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property AziendaCorrenteCI() As String
            Get
                Return CType(Me("AziendaCorrenteCI"), String)
            End Get
            Set(value As String)
                Me("AziendaCorrenteCI") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("00000000-0000-0000-0000-000000000000")>
        Public Property AziendaCorrenteGUID() As Global.System.Guid
            Get
                Return CType(Me("AziendaCorrenteGUID"), Global.System.Guid)
            End Get
            Set(value As Global.System.Guid)
                Me("AziendaCorrenteGUID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DatabaseDS() As String
            Get
                Return CType(Me("DatabaseDS"), String)
            End Get
            Set(value As String)
                Me("DatabaseDS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property MostraBarMain() As Boolean
            Get
                Return CType(Me("MostraBarMain"), Boolean)
            End Get
            Set(value As Boolean)
                Me("MostraBarMain") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property MostraBarStatus() As Boolean
            Get
                Return CType(Me("MostraBarStatus"), Boolean)
            End Get
            Set(value As Boolean)
                Me("MostraBarStatus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property MostraFrmHome() As Boolean
            Get
                Return CType(Me("MostraFrmHome"), Boolean)
            End Get
            Set(value As Boolean)
                Me("MostraFrmHome") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Jallavik.ADR.My.MySettings
            Get
                Return Global.Jallavik.ADR.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace

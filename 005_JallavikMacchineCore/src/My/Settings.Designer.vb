Option Strict On
Option Explicit On

' The program's own settings (My.Settings), user scoped, that the program reads and
' writes: the last user (UtenteDS, UtenteGUID), the directive and database shown in the status bar
' (DirettivaDS, DatabaseDS), the login grid's grouping column and the search window's refresh timer.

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

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UtenteDS() As String
            Get
                Return CType(Me("UtenteDS"), String)
            End Get
            Set(value As String)
                Me("UtenteDS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("00000000-0000-0000-0000-000000000000")>
        Public Property UtenteGUID() As Global.System.Guid
            Get
                Return CType(Me("UtenteGUID"), Global.System.Guid)
            End Get
            Set(value As Global.System.Guid)
                Me("UtenteGUID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DirettivaDS() As String
            Get
                Return CType(Me("DirettivaDS"), String)
            End Get
            Set(value As String)
                Me("DirettivaDS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DatabaseDS() As String
            Get
                Return CType(Me("DatabaseDS"), String)
            End Get
            Set(value As String)
                Me("DatabaseDS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("2")>
        Public Property LocalDefaultColumnGroupIndex() As Integer
            Get
                Return CType(Me("LocalDefaultColumnGroupIndex"), Integer)
            End Get
            Set(value As Integer)
                Me("LocalDefaultColumnGroupIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SearchTimerRefresh() As Boolean
            Get
                Return CType(Me("SearchTimerRefresh"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SearchTimerRefresh") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Jallavik.Macchine.Core.My.MySettings
            Get
                Return Global.Jallavik.Macchine.Core.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

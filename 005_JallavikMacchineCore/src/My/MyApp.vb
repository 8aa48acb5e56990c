' The program's start (Program, CEMApp) and main window (mdiMain) stand in namespace
' Jallavik.Macchine.App, outside the root namespace Jallavik.Macchine.Core, so their My.Application,
' My.Computer and My.Settings would find the framework's global My namespace (017 has an empty root
' namespace) instead of this program's. These forwarders give them the program's own.

Namespace Global.Jallavik.Macchine.App.My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MyProgramForwarders

        Friend ReadOnly Property Application() As Global.Jallavik.Macchine.Core.My.MyApplication
            Get
                Return Global.Jallavik.Macchine.Core.My.MyProject.Application
            End Get
        End Property

        Friend ReadOnly Property Computer() As Global.Jallavik.Macchine.Core.My.MyComputer
            Get
                Return Global.Jallavik.Macchine.Core.My.MyProject.Computer
            End Get
        End Property

        Friend ReadOnly Property Settings() As Global.Jallavik.Macchine.Core.My.MySettings
            Get
                Return Global.Jallavik.Macchine.Core.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace

' StartUpdate, which absAutoUpdater asks of every auto-updater, for the older clAutoUpdaterWS; it
' works as in the Alfred and Legacy ones.
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.AutoUpdater

    Partial Public Class clAutoUpdaterWS

        Public Overrides Function StartUpdate() As Boolean
            If Me.proLauncherLaunch() Then
                If BaseApp.Current.MustClose() Then Me.UpdatesAutostart = True
            Else
                BaseApp.Current.EventMan.Display()
            End If
            Return Me.UpdatesAutostart
        End Function

    End Class

End Namespace

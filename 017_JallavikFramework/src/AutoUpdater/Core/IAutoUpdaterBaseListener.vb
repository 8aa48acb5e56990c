' Called from this part and implemented by its listeners
' (the main windows of 005 and 008, frmUpdateProgress).
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' A form or object that follows an auto-updater (absAutoUpdater.Subscribe): it is told when
    ''' updates become available and when the download state changes.
    ''' </summary>
    Public Interface IAutoUpdaterBaseListener
        ''' <summary>Sets the two delegates below (the programs' main windows call it when they start following the updater).</summary>
        Sub InitializeAutoUpdate()
        ReadOnly Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean))
        ReadOnly Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState))
    End Interface

End Namespace

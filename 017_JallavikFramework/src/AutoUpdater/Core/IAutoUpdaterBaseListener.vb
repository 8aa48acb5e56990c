' Missing type of the first commit, written from its callers in this part.
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' A form or object that follows an auto-updater (absAutoUpdater.Subscribe): it is told when
    ''' updates become available and when the download state changes.
    ''' </summary>
    Public Interface IAutoUpdaterBaseListener
        ReadOnly Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean))
        ReadOnly Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState))
    End Interface

End Namespace

Namespace Jallavik.Framework.AutoUpdater.Core.Events

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate definition for UpdatesAvailableChanged event
    ''' </summary>
    ''' <param name="sender">The DownloaderManager raising the event</param>
    ''' <param name="e">Event params</param>
    Public Delegate Sub UpdatesAvailableChangedEventHandler(Of TEventArgs As EventArgs(Of Boolean))(ByVal sender As absAutoUpdater, ByVal e As TEventArgs)

#End Region

End Namespace

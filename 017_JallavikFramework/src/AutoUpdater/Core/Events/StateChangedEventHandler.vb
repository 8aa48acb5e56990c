Imports Jallavik.Framework.AutoUpdater.Core.Enums


Namespace Jallavik.Framework.AutoUpdater.Core.Events

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate definition for StateChanged event
    ''' </summary>
    ''' <param name="sender">The DownloaderManager raising the event</param>
    ''' <param name="e">Event params</param>
    Public Delegate Sub StateChangedEventHandler(Of TEventArgs As EventArgs(Of enDownloaderState))(ByVal sender As absAutoUpdater, ByVal e As TEventArgs)

#End Region

End Namespace

Namespace Jallavik.Framework.Core.Log

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate for new ProgressBarLogEventTriggered event callback
    ''' </summary>
    Public Delegate Sub ProgressBarLogEventTriggeredEventHandler(Of TEventArgs As ProgressBarLogEventArgs)(ByVal sender As Object, ByVal e As TEventArgs)

#End Region

End Namespace

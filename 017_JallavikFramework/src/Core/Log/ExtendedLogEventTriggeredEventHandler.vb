Namespace Jallavik.Framework.Core.Log

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate for new extended log event callback
    ''' </summary>
    Public Delegate Sub ExtendedLogEventTriggeredEventHandler(Of TEventArgs As ExtendedLogEventArgs)(ByVal sender As Object, ByVal e As TEventArgs)

#End Region

End Namespace

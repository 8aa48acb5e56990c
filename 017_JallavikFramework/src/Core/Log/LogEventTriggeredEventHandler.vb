Namespace Jallavik.Framework.Core.Log

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate for new log event callback
    ''' </summary>
    Public Delegate Sub LogEventTriggeredEventHandler(Of TEventArgs As EventArgs(Of String))(ByVal sender As Object, ByVal e As TEventArgs)

#End Region

End Namespace

Namespace Jallavik.Framework.Core.Log

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate for exception append details event callback
    ''' </summary>
    Public Delegate Sub ExceptionAppendDetailsEventHandler(Of TEventArgs As ExceptionAppendDetailsEventArgs)(ByVal sender As Object, ByVal e As TEventArgs)

#End Region

End Namespace

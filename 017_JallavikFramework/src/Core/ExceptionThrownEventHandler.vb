Namespace Jallavik.Framework.Core

    ''' <summary>
    ''' Delegate for exception thrown event callback
    ''' </summary>
    Public Delegate Sub ExceptionThrownEventHandler(Of TEventArgs As ExceptionThrownEventArgs)(ByVal sender As Object, ByVal e As TEventArgs)

End Namespace

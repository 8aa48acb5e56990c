' Handler shape for exception events, with the sender typed as DataObjectCommand.
Namespace Events

    Public Delegate Sub ExceptionThrownEventHandler(Of TEventArgs As EventArgs)(sender As DataObjectCommand, e As TEventArgs)

End Namespace

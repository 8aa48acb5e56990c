' Defines a handler signature with a DataObjectCommandHelper sender and cancelable event
' arguments.
Imports System.ComponentModel

Namespace Events

    ''' <summary>
    ''' Constraining TCancelEventArgs to CancelEventArgs gives every handler a settable Cancel
    ''' property.
    ''' </summary>
    Public Delegate Sub DataObjectCommandHelperFilterEventHandler(Of TCancelEventArgs As CancelEventArgs)(sender As DataObjectCommandHelper, e As TCancelEventArgs)

End Namespace

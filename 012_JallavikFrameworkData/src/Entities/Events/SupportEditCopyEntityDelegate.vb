' Declares the handler signature for edit-copy events: a sender and
' SupportEditCopyEntityEventArgs.
Namespace Entities.Events
	Public Delegate Sub SupportEditCopyEntityDelegate(ByVal sender As Object, ByVal args As SupportEditCopyEntityEventArgs)
End Namespace

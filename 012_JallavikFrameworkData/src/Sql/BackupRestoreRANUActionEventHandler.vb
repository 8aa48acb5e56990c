' Declares a generic event-handler signature whose argument type must derive from EventArgs.
Namespace Sql
	Public Delegate Sub BackupRestoreRANUActionEventHandler(Of TEventArgs As EventArgs)(ByVal sender As Object, ByVal e As TEventArgs)
End Namespace

Namespace Sql
	Public Interface IBackupRestoreProgress
		Sub SetResources(sArea As String)
		''' <summary>
		''' Returns the chosen next step, such as retry, ask, or abort.
		''' </summary>
		Function Action() As enRANUActionStatus
	End Interface
End Namespace

Namespace Sql
	Public Interface IBackupRestoreProgress
		Sub SetResources(sArea As String)
		''' <summary>
		''' Returns the chosen next step, such as retry, ask, or abort.
		''' </summary>
		Function Action() As enRANUActionStatus
		''' <summary>
		''' The step Action runs, which sets its result in the event arguments; the caller sets it (Nothing ends the loop).
		''' </summary>
		WriteOnly Property ActionDelegate As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs)
		''' <summary>
		''' The result of the last step run.
		''' </summary>
		ReadOnly Property LastStatus As enRANUActionStatus
	End Interface
End Namespace

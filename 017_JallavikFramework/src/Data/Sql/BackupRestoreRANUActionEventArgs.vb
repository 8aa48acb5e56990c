' Carries an action step's status back to the caller, starting as Unknown.
Namespace Jallavik.Framework.Data.Sql
	Public Class BackupRestoreRANUActionEventArgs
		Inherits EventArgs

		Public Property Status As enRANUActionStatus = enRANUActionStatus.Unknown

	End Class
End Namespace

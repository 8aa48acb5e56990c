' Byte-backed step status, with the retry codes placed between OK and the failure codes.
Namespace Sql
	Public Enum enRANUActionStatus As Byte
		Unknown = 0
		OK = 1
		ReTry = 11
		AskUserAndRetry = 12
		Aborted = 254
		Failed = 255
	End Enum
End Namespace

' Declares a single callback that receives an auto-fixer and returns an Integer.
Namespace Common.Interfaces
	Public Interface IAutoFixerProgress

		Function Action(cAutoFixer As AutoFixer.absAutoFixer) As Integer

	End Interface
End Namespace

' Declares a plain tree node type with only a parameterless constructor and no behaviour of its
' own.
Namespace UI.Tree.Nodes

	Public Class NodeDocFTVRSchedaAR
		Inherits BaseNode

		Public Sub New()
		End Sub

	End Class

End Namespace

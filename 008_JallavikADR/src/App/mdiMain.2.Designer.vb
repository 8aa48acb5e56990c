Namespace App

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
	Inherits System.Windows.Forms.Form
End Class

End Namespace

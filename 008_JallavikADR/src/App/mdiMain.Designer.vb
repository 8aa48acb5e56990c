Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents labClipboard As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace

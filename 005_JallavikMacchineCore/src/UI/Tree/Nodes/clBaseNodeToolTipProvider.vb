' Supplies tree node tooltips; GetToolTip ignores both the node and the control and returns the
' same fixed text for every node.
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls

Namespace UI.Tree.Nodes
Public Class clBaseNodeToolTipProvider
    Implements IToolTipProvider

    Public Function GetToolTip(ByVal node As TreeNodeAdv, ByVal nodeControl As NodeControl) As String Implements IToolTipProvider.GetToolTip
        Return "Tooltip di prova"
    End Function

End Class
End Namespace

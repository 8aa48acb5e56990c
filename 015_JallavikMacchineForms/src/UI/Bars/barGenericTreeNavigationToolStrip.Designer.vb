Namespace UI.Bars

    Partial Class barGenericTreeNavigationToolStrip
        Inherits ToolStrip

        Friend buNavPrevious As ToolStripButton
        Friend buNodeStatus As ToolStripDropDownButton
        Friend buElemento As ucCodiceTitoloToolStripItem
        Friend buNavNext As ToolStripButton

    End Class

End Namespace

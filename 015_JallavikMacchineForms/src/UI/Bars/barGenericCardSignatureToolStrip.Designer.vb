Namespace UI.Bars

    Partial Class barGenericCardSignatureToolStrip
        Inherits ToolStrip

        Friend buNodeStatus As ToolStripDropDownButton
        Friend uCardSign As ucTecnicoMansioneToolStripItem
        Friend buCardSign As ToolStripDropDownButton
        Friend calCardDate As ucMonthCalendarToolStripItem
        Friend buCardDate As ToolStripDropDownButton

    End Class

End Namespace

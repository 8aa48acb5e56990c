Namespace List.Renderer

    ''' <summary>
    ''' The check box states that EnableDisableCheckboxCellRenderer draws, each bound to a cell
    ''' value. The renderer tries them in this order, MixedDisabled first and MixedNormal last.
    ''' </summary>
    Public Enum enEnableDisableCheckState
        MixedDisabled = 0
        UncheckedDisabled = 1
        CheckedDisabled = 2
        UncheckedNormal = 3
        CheckedNormal = 4
        MixedNormal = 5
    End Enum

End Namespace

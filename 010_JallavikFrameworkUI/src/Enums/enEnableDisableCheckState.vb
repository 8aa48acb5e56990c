' The check states of the trees' check boxes: 008's BaseTreeModelDataCheckStateCancelEventArgs reads a
' state of zero or above as set by the user and a state below zero as locked, given by the parent node;
' 005's NodeEnableDisableCheckBox draws checked, unchecked and indeterminate, each enabled or disabled.
Namespace Enums

    ''' <summary>The check state of a node of a tree: set by the user (0 and above) or locked (below 0).</summary>
    Public Enum enEnableDisableCheckState As Integer
        UncheckedExplicit = 0
        CheckedExplicit = 1
        UncheckedExplicitNoSelectable = 2
        LockedUncheckedImplicit = -1
        LockedCheckedImplicit = -2
        LockedUncheckedImplicitNoSelectable = -3
        ' The third state of 005's check boxes, enabled or disabled
        Indeterminate = 3
        IndeterminateDisabled = -4
        ' A hazard of a requirement (NodeOrderedRequisito): not yet read from the data, or changed and to be saved
        EmptyNull = 4
        EmptyToSave = 5
        ' The answer of a marking step (NodeProcessoMarcatura), beside checked, unchecked and indeterminate
        YesWithPermission = 6
        YesWithWarning = 7
        YesWithError = 8
    End Enum

End Namespace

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
        ' The names of 005's trees: the three states of a check box, enabled or disabled
        Unchecked = UncheckedExplicit
        Checked = CheckedExplicit
        Indeterminate = 3
        UncheckedDisabled = LockedUncheckedImplicit
        ChechedDisabled = LockedCheckedImplicit
        IndeterminateDisabled = -4
        EnableUnchecked = Unchecked
        EnableChecked = Checked
        EnableIndeterminate = Indeterminate
        DisableUnchecked = UncheckedDisabled
        DisableChecked = ChechedDisabled
        DisableIndeterminate = IndeterminateDisabled
        ' A hazard of a requirement (NodeOrderedRequisito): applies, does not apply, not yet read from
        ' the data, or changed and to be saved
        Enabled = Checked
        Disabled = Unchecked
        EmptyNull = 4
        EmptyToSave = 5
        ' The answer of a marking step (NodeProcessoMarcatura)
        Yes = Checked
        No = Unchecked
        Undefined = Indeterminate
        YesWithPermission = 6
        YesWithWarning = 7
        YesWithError = 8
        ' The names of 015's requirement fields: checked, unchecked, or no check box to set (no row to link)
        Check = Checked
        UnCheck = Unchecked
        NotAvailable = LockedUncheckedImplicitNoSelectable
        None = LockedUncheckedImplicitNoSelectable
    End Enum

End Namespace

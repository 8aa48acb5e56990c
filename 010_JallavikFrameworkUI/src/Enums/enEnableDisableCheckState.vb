' Missing type of the first commit, written from its callers (the check boxes of 008's trees, whose
' BaseTreeModelDataCheckStateCancelEventArgs reads a state of zero or above as set by the user and a
' state below zero as locked, given by the parent node).
Namespace Enums

    ''' <summary>The check state of a node of a tree: set by the user (0 and above) or locked (below 0).</summary>
    Public Enum enEnableDisableCheckState As Integer
        UncheckedExplicit = 0
        CheckedExplicit = 1
        UncheckedExplicitNoSelectable = 2
        LockedUncheckedImplicit = -1
        LockedCheckedImplicit = -2
        LockedUncheckedImplicitNoSelectable = -3
    End Enum

End Namespace

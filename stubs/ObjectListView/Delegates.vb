' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' Delegates and enumerations that the list, its columns and its renderers share.

Namespace BrightIdeasSoftware

    Public Delegate Function AspectGetterDelegate(ByVal rowObject As Object) As Object
    Public Delegate Function AspectToStringConverterDelegate(ByVal value As Object) As String
    Public Delegate Function ImageGetterDelegate(ByVal rowObject As Object) As Object
    Public Delegate Function CheckStateGetterDelegate(ByVal rowObject As Object) As CheckState
    Public Delegate Function CheckStatePutterDelegate(ByVal rowObject As Object, ByVal newValue As CheckState) As CheckState
    Public Delegate Sub RowFormatterDelegate(ByVal olvItem As OLVListItem)
    Public Delegate Function GroupKeyGetterDelegate(ByVal rowObject As Object) As Object
    Public Delegate Function GroupKeyToTitleConverterDelegate(ByVal groupKey As Object) As String

    ''' <summary>What part of a row a point falls on.</summary>
    Public Enum HitTestLocation
        [Nothing] = 0
        Text = 1
        Button = 5
        InCell = 6
    End Enum

    ''' <summary>State bits of a group.</summary>
    <Flags()>
    Public Enum GroupState
        LVGS_NORMAL = 0
        LVGS_COLLAPSED = 1
        LVGS_HIDDEN = 2
    End Enum

End Namespace

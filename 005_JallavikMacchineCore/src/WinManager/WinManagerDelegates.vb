' Delegate types for window-manager events and tree commands. Their signatures match
' IWinManagerHelper's ReloadTree and its four-argument EnsureVisibleInTree.
Namespace WinManager

    Public Delegate Sub OpenFormEventHandler(Of TEventsArgs As EventArgs)(ByVal sender As Object, ByVal e As TEventsArgs)
    Public Delegate Function ReloadTreeCommandHandler(ByVal sOggetto As String, ByVal gGUID As Guid) As Boolean
    Public Delegate Function EnsureVisibleInTreeCommandHandler(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean

End Namespace

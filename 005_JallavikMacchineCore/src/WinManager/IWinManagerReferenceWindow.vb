' Declares the window-manager contracts. A reference window returns event handlers by command
' name. A tool window attaches to and detaches from a reference form, holds keyed extra parameters
' and tracks a selected tab. A helper reloads or reveals objects in a tree, either by object name
' and GUID or by the object itself.
Imports System.Windows.Forms

Namespace WinManager

    Public Interface IWinManagerReferenceWindow
        Default ReadOnly Property CommandDelegate(ByVal sCommand As String) As EventHandler(Of EventArgs)

    End Interface

    Public Interface IWinManagerToolWindow

        Default Property ExtraParameters(ByVal sKey As String) As Object
        ReadOnly Property ReferenceForm As Form
        Function AddHandlerToReferenceForm(ByVal frmNewReferenceForm As Form) As Boolean
        Function RemoveHandlerFromReferenceForm() As Boolean
        Property SelectedTab As Integer

    End Interface

    Public Interface IWinManagerHelper


        Function ReloadTree(ByVal sOggetto As String, ByVal gGUID As Guid) As Boolean
        Function EnsureVisibleInTree(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean
        Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean
    End Interface

End Namespace

' Declares contracts with no implementation. A parser takes a Source string, exposes per-item
' integer values and null/completed state, and renders itself as formatted text or as an image of
' a given size and background. Window-manager helpers locate an object in the tree by name and
' GUID, by object or by typed DataRow. Others track a selected row with a change event, look up
' command handlers by name, and bind tool windows to a master docking content.
Imports Jallavik.Framework
Imports System.Data

Namespace UI.Interfaces

    Public Interface IStimaParser

#Region " Properties "

        Property Source() As String
        ''' <summary>
        ''' Indexed by item number; each item holds its own integer value.
        ''' </summary>
        Property ValueForItem(ByVal iItem As Integer) As Integer
        ReadOnly Property IsNull() As Boolean
        ReadOnly Property IsCompleted() As Boolean

#End Region

#Region " Methods "

        ''' <summary>
        ''' Clears the parsed state, after which IsNull should report True.
        ''' </summary>
        Sub SetNull()
        Function ToFormattedString(ByVal sFormat As String) As String
        Function ToImage(ByVal szSize As Size, ByVal colBackGround As Color) As Image

#End Region

    End Interface

End Namespace

Namespace WinManager.Interfaces

#Region " Interfaces "

    Public Interface IWinManagerHelper

#Region " Methods "

        ''' <summary>
        ''' The first overload identifies the target by object name plus GUID; the Boolean flags
        ''' control whether events are raised and whether the tree expands.
        ''' </summary>
        Function EnsureVisibleInTree(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean
        Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean

#End Region

    End Interface

    Public Interface IWinManagerHelper(Of TDataRow As DataRow)

#Region " Methods "

        Function EnsureVisibleInTree(ByVal rowDestination As TDataRow, ByVal boRaiseEvents As Boolean) As Boolean

#End Region

    End Interface

    Public Interface IWinManagerReferenceSelection(Of TDataRow As DataRow)

#Region " Properties "

        Property SelectedRow() As TDataRow


#End Region

#Region " Events "

        Event SelectedRowChanged As EventHandler(Of EventArgs(Of TDataRow))

#End Region

    End Interface

    Public Interface IWinManagerReferenceWindow

#Region " Properties "

        ''' <summary>
        ''' Default indexer, so window("name") returns the EventHandler registered for that command
        ''' string.
        ''' </summary>
        Default ReadOnly Property CommandDelegate(ByVal sCommand As String) As EventHandler(Of System.EventArgs)

#End Region

    End Interface

    Public Interface IWinManagerToolWindow

#Region " Properties "

        Default Property ExtraParameters(ByVal sKey As String) As Object

        ReadOnly Property CurrentMasterContent() As Framework.UI.DockingSuite.Docking.DockContent

#End Region

#Region " Methods "

        ''' <summary>
        ''' Add takes the new master content, while Remove takes no argument, matching the single
        ''' CurrentMasterContent the window exposes.
        ''' </summary>
        Function AddHandlerToMasterContent(ByVal frmNewMasterContent As Framework.UI.DockingSuite.Docking.DockContent) As Boolean

        Function RemoveHandlerFromMasterContent() As Boolean

        Function ShowItem(ByVal objItem As Object) As Boolean

        Shadows Sub Close(ByVal boForce As Boolean)

#End Region

    End Interface

#End Region

End Namespace

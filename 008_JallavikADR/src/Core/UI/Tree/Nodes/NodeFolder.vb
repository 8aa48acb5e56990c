' Provides a generic grouping node that wraps a FolderEntity built from a group name, a text and a
' parent GUID. Most overrides delegate to the wrapped entity and fall back to the base class when
' there is none, so the group name, parent GUID, icon, leaf state and Tag live on the entity. The
' constructors chain down to that three-value form, and FolderEntity also keeps one tooltip per
' verbosity level.
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.Menu

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node di raggruppamento/smistamento per tutte le tipologie di Tree nodes
''' </summary>
<BaseNodeInfo(NodeFolder.FOLDER, NodeFolder.FOLDER)>
<BaseNodeInfo(NodeFolder.FOLDER, "Azienda")>
Public Class NodeFolder : Inherits BaseNode(Of NodeFolder.FolderEntity)
    ''' <summary>
    ''' Serves as the default group name, the table name of FolderEntity, and the key in the
    ''' BaseNodeInfo attributes above.
    ''' </summary>
    Public Const FOLDER As String = "Folder"

    ''' <summary>
    ''' Initial icon index of every new FolderEntity.
    ''' </summary>
    Public Const ICON_FOLDER As Int32 = 77

    Public Overrides ReadOnly Property GUIDParent As Guid
        Get
            Return If(Me.Current Is Nothing, MyBase.GUIDParent, Me.Current.GUIDParent)
        End Get
    End Property

    Public Overrides ReadOnly Property GroupName As String
        Get
            ' A missing entity or an empty entity group name falls back to FOLDER.
            Return If(Me.Current IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.Current.GroupName), Me.Current.GroupName, FOLDER)
        End Get
    End Property

    Public Overrides ReadOnly Property IconIndex As Integer
        Get
            Return If(Me.Current Is Nothing, MyBase.IconIndex, Me.Current.IconIndex)
        End Get
    End Property

    Public Overrides ReadOnly Property IsLeaf As Boolean
        Get
            ' Each new FolderEntity starts with IsLeaf True, so a folder reports itself as a leaf
            ' until its entity's IsLeaf is set to False.
            Return If(Me.Current Is Nothing, True, Me.Current.IsLeaf)
        End Get
    End Property

    Public Overrides Property Tag As Object
        Get
            Return If(Me.Current Is Nothing, MyBase.Tag, Me.Current.Tag)
        End Get
        Set(value As Object)
            ' When there is an entity, Tag is stored on it, so the value travels with the
            ' FolderEntity; only without an entity does the base class hold it.
            If Me.Current IsNot Nothing Then
                Me.Current.Tag = value
            Else
                MyBase.Tag = value
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
        Get
            Return enEditMenuState.CanAddFraBLOB
        End Get
    End Property

    Public Overrides Function Sync(entry As FolderEntity) As Boolean
        If MyBase.Sync(entry) Then
            Me.Text = entry.Text
            Me.UltimaModifica = Nothing
            Return True
        End If

        Return False
    End Function

    Public Sub New(sGroupNameNEW As String)
        ' With one argument the group name is also used as the text and the parent GUID is empty;
        ' e.g. New NodeFolder("Azienda") has group and text "Azienda".
        Me.New(sGroupNameNEW, sGroupNameNEW, Guid.Empty)
    End Sub

    Public Sub New(sGroupNameNEW As String, sTextNEW As String)
        Me.New(sGroupNameNEW, sTextNEW, Guid.Empty)
    End Sub

    Public Sub New(sGroupNameNEW As String, sTextNEW As String, gGUIDNEW As Guid)
        Me.New(New FolderEntity(sGroupNameNEW, sTextNEW, gGUIDNEW))
    End Sub

    Public Sub New(cCurrentNEW As EntityBase)
        ' CType throws InvalidCastException when the entity is not a FolderEntity, and Nothing
        ' passes through as Nothing.
        MyBase.New(CType(cCurrentNEW, FolderEntity))
    End Sub

    ''' <summary> Entry per NodeFolder </summary>
    <Table(FOLDER)>
    Public Class FolderEntity : Inherits EntityBase
        ''' <summary>
        ''' The parent GUID, group name and text are set only by the constructor; IsLeaf, Tag and
        ''' IconIndex also have public setters.
        ''' </summary>
        Private gGUIDParent As Guid
        Private sGroupName As String
        Private sText As String
        Private boIsLeaf As Boolean
        Private objTag As Object
        Private iIconIndex As Int32

        ''' <summary>
        ''' Holds one tooltip per verbosity level. Nothing means there are no tips at all, which the
        ''' getter treats the same as a missing key.
        ''' </summary>
        Private dicToolTip As Dictionary(Of enTipVerbosity, String)

        Public ReadOnly Property GUIDParent() As Guid
            Get
                Return gGUIDParent
            End Get
        End Property

        Public ReadOnly Property GroupName() As String
            Get
                Return sGroupName
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return sText
            End Get
        End Property

        Public Property IsLeaf() As Boolean
            Get
                Return boIsLeaf
            End Get
            Set(ByVal value As Boolean)
                boIsLeaf = value
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return objTag
            End Get
            Set(ByVal value As Object)
                objTag = value
            End Set
        End Property

        Public Property IconIndex() As Int32
            Get
                Return iIconIndex
            End Get
            Set(ByVal value As Int32)
                iIconIndex = value
            End Set
        End Property

        Default Public Overridable Property ToolTip(byVerbosity As enTipVerbosity) As String
            Get
                ' Verbosity None, a missing dictionary or a missing key all give String.Empty.
                Dim sToolTip As String = String.Empty
                ' On a miss, TryGetValue writes Nothing into sToolTip, so the empty string is
                ' restored before returning.
                If byVerbosity <> enTipVerbosity.None AndAlso dicToolTip IsNot Nothing AndAlso Not dicToolTip.TryGetValue(byVerbosity, sToolTip) Then _
                    sToolTip = String.Empty
                Return sToolTip
            End Get
            Friend Set(value As String)
                ' Setting None drops every tip, but only when tips already exist. For other levels
                ' an empty value removes the tip, and the dictionary is created on the first
                ' non-empty value.
                If byVerbosity = enTipVerbosity.None AndAlso dicToolTip IsNot Nothing Then
                    dicToolTip.Clear()
                    dicToolTip = Nothing
                ElseIf dicToolTip Is Nothing Then
                    If Not String.IsNullOrEmpty(value) Then _
                        dicToolTip = New Dictionary(Of enTipVerbosity, String) From {
                            {byVerbosity, value}
                        }
                Else
                    ' Removing first lets a new value replace an old one, since Dictionary.Add
                    ' throws on a duplicate key.
                    If dicToolTip.ContainsKey(byVerbosity) Then _
                        dicToolTip.Remove(byVerbosity)
                    If Not String.IsNullOrEmpty(value) Then _
                        dicToolTip.Add(byVerbosity, value)
                End If
            End Set
        End Property

        Public Sub New(sGroupNameNEW As String, sTextNEW As String, gGUIDParentNEW As Guid)
            sGroupName = sGroupNameNEW
            sText = sTextNEW
            gGUIDParent = gGUIDParentNEW

            ' The entity GUID is derived from the text only, not from the group name or the parent
            ' GUID.
            Me.GUID = sText.CreateGuid()
            boIsLeaf = True
            objTag = Nothing
            iIconIndex = ICON_FOLDER
        End Sub

    End Class

End Class
End Namespace

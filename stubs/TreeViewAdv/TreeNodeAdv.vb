' Stand-in for Aga.Controls.Tree (TreeViewAdv): a small working replacement written for this project.
' A node shown by a TreeViewAdv: it wraps one model object (Tag) and knows its place in the tree.

Imports System.Collections.ObjectModel

Namespace Aga.Controls.Tree

    Public Class TreeNodeAdv

        Private ReadOnly _tree As TreeViewAdv
        Private _parent As TreeNodeAdv
        Friend ReadOnly ChildList As New List(Of TreeNodeAdv)()
        Private _children As ReadOnlyCollection(Of TreeNodeAdv)
        Private _isExpanded As Boolean
        Private _isSelected As Boolean
        Friend ChildrenRead As Boolean
        Friend RowIndex As Integer = -1

        Public Sub New(ByVal tag As Object)
            Me.New(Nothing, tag)
        End Sub

        Friend Sub New(ByVal tree As TreeViewAdv, ByVal tag As Object)
            _tree = tree
            Me.Tag = tag
            _children = New ReadOnlyCollection(Of TreeNodeAdv)(ChildList)
        End Sub

        ''' <summary>The model object of the node.</summary>
        Public Property Tag As Object

        Public ReadOnly Property Tree As TreeViewAdv
            Get
                Return _tree
            End Get
        End Property

        Public ReadOnly Property Parent As TreeNodeAdv
            Get
                Return _parent
            End Get
        End Property

        Friend Sub SetParent(ByVal value As TreeNodeAdv)
            _parent = value
        End Sub

        ''' <summary>The child nodes read so far.</summary>
        Public ReadOnly Property Children As ReadOnlyCollection(Of TreeNodeAdv)
            Get
                Return _children
            End Get
        End Property

        Public ReadOnly Property Nodes As ReadOnlyCollection(Of TreeNodeAdv)
            Get
                Return _children
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                If _parent Is Nothing Then Return -1
                Return _parent.ChildList.IndexOf(Me)
            End Get
        End Property

        ''' <summary>Depth of the node: 0 for the root, 1 for the top nodes.</summary>
        Public ReadOnly Property Level As Integer
            Get
                Dim n As Integer = 0
                Dim p As TreeNodeAdv = _parent
                While p IsNot Nothing
                    n += 1
                    p = p._parent
                End While
                Return n
            End Get
        End Property

        ''' <summary>The row the node is shown on, or -1 while hidden under a collapsed parent.</summary>
        Public ReadOnly Property Row As Integer
            Get
                If _tree IsNot Nothing Then _tree.EnsureRows()
                Return RowIndex
            End Get
        End Property

        Public Property IsLeaf As Boolean

        Public ReadOnly Property CanExpand As Boolean
            Get
                ' Here a node that is not a leaf can always expand. In TreeViewAdv, CanExpand is
                ' true only when the node has children, or when it has never been expanded and is
                ' not a leaf, so an expanded node with no children gives false there.
                Return Not Me.IsLeaf
            End Get
        End Property

        ''' <summary>Whether the node has been expanded at least once (its children were read).</summary>
        Public ReadOnly Property IsExpandedOnce As Boolean
            Get
                Return ChildrenRead
            End Get
        End Property

        Public Property IsExpanded As Boolean
            Get
                Return _isExpanded
            End Get
            Set(ByVal value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Friend Sub SetExpandedQuiet(ByVal value As Boolean)
            _isExpanded = value
        End Sub

        Public Property IsSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(ByVal value As Boolean)
                If _isSelected = value Then Return
                If _tree Is Nothing Then
                    _isSelected = value
                Else
                    _tree.SetNodeSelected(Me, value)
                End If
            End Set
        End Property

        Friend Sub SetSelectedQuiet(ByVal value As Boolean)
            _isSelected = value
        End Sub

        Public ReadOnly Property NextNode As TreeNodeAdv
            Get
                If _parent Is Nothing Then Return Nothing
                Dim i As Integer = Me.Index
                Return If(i >= 0 AndAlso i < _parent.ChildList.Count - 1, _parent.ChildList(i + 1), Nothing)
            End Get
        End Property

        Public ReadOnly Property PreviousNode As TreeNodeAdv
            Get
                If _parent Is Nothing Then Return Nothing
                Dim i As Integer = Me.Index
                Return If(i > 0, _parent.ChildList(i - 1), Nothing)
            End Get
        End Property

        ''' <summary>Whether every ancestor is expanded, so the node has a row.</summary>
        Public ReadOnly Property IsVisible As Boolean
            Get
                Dim p As TreeNodeAdv = _parent
                While p IsNot Nothing
                    If p._parent IsNot Nothing AndAlso Not p._isExpanded Then Return False
                    p = p._parent
                End While
                Return _parent IsNot Nothing
            End Get
        End Property

        Public Sub Expand()
            If _tree IsNot Nothing Then _tree.SetExpanded(Me, True, False) Else _isExpanded = True
        End Sub

        Public Sub Expand(ByVal ignoreChildren As Boolean)
            If _tree IsNot Nothing Then _tree.SetExpanded(Me, True, Not ignoreChildren) Else _isExpanded = True
        End Sub

        Public Sub Collapse()
            If _tree IsNot Nothing Then _tree.SetExpanded(Me, False, False) Else _isExpanded = False
        End Sub

        Public Sub Collapse(ByVal ignoreChildren As Boolean)
            If _tree IsNot Nothing Then _tree.SetExpanded(Me, False, Not ignoreChildren) Else _isExpanded = False
        End Sub

        Public Sub ExpandAll()
            Expand(False)
        End Sub

        Public Overrides Function ToString() As String
            ' A node without a Tag gives the text "(root)" in this stub. TreeViewAdv falls back to
            ' Object.ToString instead.
            Return If(Me.Tag Is Nothing, "(root)", Me.Tag.ToString())
        End Function

    End Class

End Namespace

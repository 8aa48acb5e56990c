' Stand-in for Aga.Controls.Tree (TreeViewAdv): a small working replacement written for this project.
' Columns, enumerations, event arguments, tool tip providers and the node walker of TreeViewAdv.

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Aga.Controls.Tree.NodeControls

Namespace Aga.Controls.Tree

    Public Enum DrawSelectionMode
        None = 0
        Active = 1
        Inactive = 2
        FullRowSelect = 3
    End Enum

    Public Enum ImageScaleMode
        Clip = 0
        Fit = 1
        ScaleDown = 2
        ScaleUp = 3
        AlwaysScale = 4
    End Enum

    Public Enum VerticalAlignment
        Top = 0
        Bottom = 1
        Center = 2
    End Enum

    Public Enum BackgroundPaintMode
        Normal = 0
        NoBackground = 1
        Gradient = 2
        ' Other names ADR's archive trees use: no background of its own; the items' backgrounds, then the control's
        None = NoBackground
        UseItemsThenControl = 3
    End Enum

    <Flags()>
    Public Enum GridLineStyle
        None = 0
        Horizontal = 1
        Vertical = 2
        HorizontalAndVertical = 3
    End Enum

    Public Enum NodePosition
        Inside = 0
        Before = 1
        After = 2
    End Enum

    ''' <summary>Where a dragged item would be dropped.</summary>
    Public Structure DropPosition
        Public Property Node As TreeNodeAdv
        Public Property Position As NodePosition
    End Structure

    ''' <summary>A column of a TreeViewAdv with UseColumns; node controls are placed in their ParentColumn.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class TreeColumn
        Inherits Component

        Private _width As Integer = 50
        Private _isVisible As Boolean = True
        Friend Owner As TreeViewAdv

        Public Sub New()
        End Sub

        Public Sub New(ByVal header As String, ByVal width As Integer)
            Me.Header = header
            _width = width
        End Sub

        Public Property Header As String = String.Empty
        Public Property TooltipText As String
        Public Property SortOrder As SortOrder = SortOrder.None
        Public Property TextAlign As HorizontalAlignment = HorizontalAlignment.Left
        Public Property MinColumnWidth As Integer

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                If value < Me.MinColumnWidth Then value = Me.MinColumnWidth
                If value < 0 Then value = 0
                If _width <> value Then
                    _width = value
                    If Owner IsNot Nothing Then Owner.FullUpdate()
                End If
            End Set
        End Property

        Public Property IsVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                If Owner IsNot Nothing Then Owner.FullUpdate()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Me.Header
        End Function
    End Class

    Public Class TreeColumnCollection
        Inherits Collection(Of TreeColumn)

        Private ReadOnly _tree As TreeViewAdv

        Friend Sub New(ByVal tree As TreeViewAdv)
            _tree = tree
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TreeColumn)
            MyBase.InsertItem(index, item)
            item.Owner = _tree
            _tree.FullUpdate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            _tree.FullUpdate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c As TreeColumn In Me
                c.Owner = Nothing
            Next
            MyBase.ClearItems()
            _tree.FullUpdate()
        End Sub
    End Class

    Public Class NodeControlsCollection
        Inherits Collection(Of NodeControl)

        Private ReadOnly _tree As TreeViewAdv

        Friend Sub New(ByVal tree As TreeViewAdv)
            _tree = tree
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As NodeControl)
            MyBase.InsertItem(index, item)
            item.SetParent(_tree)
            _tree.FullUpdate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).SetParent(Nothing)
            MyBase.RemoveItem(index)
            _tree.FullUpdate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c As NodeControl In Me
                c.SetParent(Nothing)
            Next
            MyBase.ClearItems()
            _tree.FullUpdate()
        End Sub
    End Class

    Public Class TreeViewAdvEventArgs
        Inherits EventArgs

        Public Sub New(ByVal node As TreeNodeAdv)
            _node = node
        End Sub

        Private ReadOnly _node As TreeNodeAdv

        Public ReadOnly Property Node As TreeNodeAdv
            Get
                Return _node
            End Get
        End Property
    End Class

    ''' <summary>A mouse event on a node, with the node control under the pointer.</summary>
    Public Class TreeNodeAdvMouseEventArgs
        Inherits MouseEventArgs

        Public Sub New(ByVal args As MouseEventArgs)
            MyBase.New(args.Button, args.Clicks, args.X, args.Y, args.Delta)
        End Sub

        Public Property Node As TreeNodeAdv
        Public Property Control As NodeControl
        ''' <summary>The point in the tree's content (scroll offsets added).</summary>
        Public Property ViewLocation As Point
        Public Property Handled As Boolean
        ''' <summary>The bounds of the control under the pointer, in content coordinates.</summary>
        Public Property ControlBounds As Rectangle
    End Class

    ''' <summary>Drawing of one row, before its node controls are drawn.</summary>
    Public Class TreeViewRowDrawEventArgs
        Inherits PaintEventArgs

        Public Sub New(ByVal graphics As Graphics, ByVal clipRectangle As Rectangle, ByVal node As TreeNodeAdv, ByVal context As DrawContext, ByVal row As Integer, ByVal rowRect As Rectangle)
            MyBase.New(graphics, clipRectangle)
            Me.Node = node
            Me.Context = context
            Me.Row = row
            Me.RowRect = rowRect
        End Sub

        Public ReadOnly Property Node As TreeNodeAdv
        Public ReadOnly Property Context As DrawContext
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property RowRect As Rectangle
    End Class

    ''' <summary>What a node control draws with.</summary>
    Public Structure DrawContext
        Public Property Graphics As Graphics
        Public Property Bounds As Rectangle
        Public Property Font As Font
        Public Property DrawSelection As DrawSelectionMode
        Public Property Enabled As Boolean
        Friend Property DrawFocus As Boolean
        Friend Property CurrentEditorOwner As NodeControl
    End Structure

    ''' <summary>Gives the tool tip text of a node control.</summary>
    Public Interface IToolTipProvider
        Function GetToolTip(ByVal node As TreeNodeAdv, ByVal nodeControl As NodeControl) As String
    End Interface

    ''' <summary>A tool tip provider that also supplies the ToolTip component to show it with.</summary>
    Public Interface IToolTipProviderExtended
        Inherits IToolTipProvider
        Function GetToolTip() As ToolTip
    End Interface

    Public Delegate Sub ProcessNodeEventHandler(ByVal sender As Object, ByVal e As ProcessNodeEventArgs)

    Public Class ProcessNodeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal node As TreeNodeAdv)
            _node = node
        End Sub

        Private ReadOnly _node As TreeNodeAdv

        Public ReadOnly Property Node As TreeNodeAdv
            Get
                Return _node
            End Get
        End Property

        ''' <summary>Whether the walk goes on into the node's children (default True).</summary>
        Public Property ProcessDescendants As Boolean = True
        ''' <summary>Ends the whole walk.</summary>
        Public Property StopProcessing As Boolean
    End Class

    ''' <summary>Walks the nodes of a TreeViewAdv depth first, raising ProcessNode for each.</summary>
    Public Class TreeViewAdvWalker

        Private ReadOnly _tree As TreeViewAdv
        Private _stop As Boolean

        Public Sub New(ByVal tree As TreeViewAdv)
            _tree = tree
        End Sub

        Public Event ProcessNode As ProcessNodeEventHandler

        ''' <summary>Walks every node under the root.</summary>
        Public Sub ProcessTree()
            _stop = False
            If _tree Is Nothing Then Return
            WalkChildren(_tree.Root)
        End Sub

        ''' <summary>Walks a node and the nodes under it.</summary>
        Public Sub ProcessBranch(ByVal node As TreeNodeAdv)
            _stop = False
            If node Is Nothing Then Return
            Walk(node)
        End Sub

        Private Sub WalkChildren(ByVal node As TreeNodeAdv)
            ' The handlers may reload children, so the walk goes over a copy.
            For Each child As TreeNodeAdv In node.Children.ToArray()
                If _stop Then Return
                Walk(child)
            Next
        End Sub

        Private Sub Walk(ByVal node As TreeNodeAdv)
            Dim e As New ProcessNodeEventArgs(node)
            RaiseEvent ProcessNode(Me, e)
            If e.StopProcessing Then
                _stop = True
                Return
            End If
            If e.ProcessDescendants Then WalkChildren(node)
        End Sub

    End Class

End Namespace

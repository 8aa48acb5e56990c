' Stand-in for Aga.Controls.Tree (TreeViewAdv): a small working replacement written for this project.
' A tree (or tree-grid with UseColumns) drawn by the control itself from an ITreeModel. Each row is a
' TreeNodeAdv; its parts are the NodeControls, laid out in their columns. The control reads children
' on demand, follows the model's events, selects, expands, scrolls, edits, drags and shows tool tips.

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Aga.Controls.Tree.NodeControls

Namespace Aga.Controls.Tree

    Public Class TreeViewAdv
        Inherits Control

        Private Const HeaderHeight As Integer = 20
        Private Const PlusMinusWidth As Integer = 16

        Private _model As ITreeModel
        Private _root As TreeNodeAdv
        Private ReadOnly _columns As TreeColumnCollection
        Private ReadOnly _nodeControls As NodeControlsCollection
        Private _selected As TreeNodeAdv
        Private ReadOnly _reading As New HashSet(Of TreeNodeAdv)()
        Private ReadOnly _rows As New List(Of TreeNodeAdv)()
        Private _rowsValid As Boolean
        Private _currentNode As TreeNodeAdv
        Private _updateCount As Integer
        Private _firstRow As Integer
        Private _offsetX As Integer
        Private ReadOnly _vScroll As New VScrollBar()
        Private ReadOnly _hScroll As New HScrollBar()
        Private ReadOnly _plusMinus As New ExpandingIcon()
        Private _editor As Control
        Private _editorOwner As EditableControl
        Private _ownToolTip As ToolTip
        Private _tipNode As TreeNodeAdv
        Private _tipControl As NodeControl
        Private _mouseDownNode As TreeNodeAdv
        Private _mouseDownPoint As Point
        Private _resizingColumn As TreeColumn
        Private _resizeStartX As Integer
        Private _resizeStartWidth As Integer
        Private _dragging As Boolean
        Private _searchText As String = String.Empty
        Private _searchTime As DateTime
        Private _dropPosition As DropPosition
        Private _borderStyle As BorderStyle = BorderStyle.FixedSingle

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _columns = New TreeColumnCollection(Me)
            _nodeControls = New NodeControlsCollection(Me)
            _plusMinus.SetParent(Me)
            _root = New TreeNodeAdv(Me, Nothing)
            _root.SetExpandedQuiet(True)
            _vScroll.Dock = DockStyle.Right
            _vScroll.Visible = False
            _hScroll.Dock = DockStyle.Bottom
            _hScroll.Visible = False
            AddHandler _vScroll.ValueChanged, AddressOf VScroll_ValueChanged
            AddHandler _hScroll.ValueChanged, AddressOf HScroll_ValueChanged
            Me.Controls.Add(_vScroll)
            Me.Controls.Add(_hScroll)
            Me.BackColor = SystemColors.Window
        End Sub

#Region "Properties"

        <Category("Data"), DefaultValue(CStr(Nothing))>
        Public Property Model As ITreeModel
            Get
                Return _model
            End Get
            Set(ByVal value As ITreeModel)
                If _model Is value Then Return
                If _editorOwner IsNot Nothing Then _editorOwner.EndEdit(False)
                If _model IsNot Nothing Then
                    RemoveHandler _model.NodesChanged, AddressOf Model_NodesChanged
                    RemoveHandler _model.NodesInserted, AddressOf Model_NodesInserted
                    RemoveHandler _model.NodesRemoved, AddressOf Model_NodesRemoved
                    RemoveHandler _model.StructureChanged, AddressOf Model_StructureChanged
                End If
                _model = value
                If _model IsNot Nothing Then
                    AddHandler _model.NodesChanged, AddressOf Model_NodesChanged
                    AddHandler _model.NodesInserted, AddressOf Model_NodesInserted
                    AddHandler _model.NodesRemoved, AddressOf Model_NodesRemoved
                    AddHandler _model.StructureChanged, AddressOf Model_StructureChanged
                End If
                _selected = Nothing
                _currentNode = Nothing
                _root = New TreeNodeAdv(Me, Nothing)
                _root.SetExpandedQuiet(True)
                ReadChildren(_root)
                _firstRow = 0
                FullUpdate()
                OnSelectionChanged()
            End Set
        End Property

        ''' <summary>The invisible node above the top nodes.</summary>
        <Browsable(False)>
        Public ReadOnly Property Root As TreeNodeAdv
            Get
                Return _root
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Columns As TreeColumnCollection
            Get
                Return _columns
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property NodeControls As NodeControlsCollection
            Get
                Return _nodeControls
            End Get
        End Property

        Public Property UseColumns As Boolean
            Get
                Return _useColumns
            End Get
            Set(ByVal value As Boolean)
                _useColumns = value
                FullUpdate()
            End Set
        End Property
        Private _useColumns As Boolean

        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(ByVal value As Integer)
                If value <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(value))
                _rowHeight = value
                FullUpdate()
            End Set
        End Property
        Private _rowHeight As Integer = 16

        ''' <summary>
        ''' These properties, and the ones below them, only store a value here, so changing one at
        ''' run time repaints nothing until the next update. In TreeViewAdv, setters such as Indent
        ''' and ShowLines refresh the view themselves.
        ''' </summary>
        Public Property Indent As Integer = 19
        Public Property ShowLines As Boolean = True
        Public Property ShowPlusMinus As Boolean = True
        Public Property ShowNodeToolTips As Boolean
        Public Property FullRowSelect As Boolean
        Public Property HideSelection As Boolean
        Public Property LoadOnDemand As Boolean
        ''' <summary>
        ''' Setting this property has no effect in this stub. In TreeViewAdv, it draws an image of
        ''' the dragged nodes under the cursor while dragging.
        ''' </summary>
        Public Property DisplayDraggingNodes As Boolean
        Public Property GridLineStyle As GridLineStyle = GridLineStyle.None
        Public Property LineColor As Color = SystemColors.ControlDark
        Public Property DragDropMarkColor As Color = Color.Black
        Public Property DragDropMarkWidth As Single = 3.0F
        Public Property HighlightColorActive As Color = SystemColors.Highlight
        Public Property HighlightColorInactive As Color = SystemColors.InactiveBorder
        Public Property BackColor2 As Color = SystemColors.Window
        Public Property BackgroundPaintMode As BackgroundPaintMode = BackgroundPaintMode.Normal
        Public Property ImageList As ImageList
        ''' <summary>Gives the tool tips of nodes whose control has no provider of its own.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DefaultToolTipProvider As IToolTipProvider
        ''' <summary>The ToolTip that shows node tips (one of the tree's own when Nothing).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DefaultToolTipInstance As ToolTip
        ''' <summary>Says whether a node gets a row (all nodes do when Nothing).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OnVisibleOverride As Func(Of TreeNodeAdv, Boolean)

        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As BorderStyle)
                _borderStyle = value
                Me.Padding = If(value = BorderStyle.None, Padding.Empty, New Padding(1))
                Invalidate()
            End Set
        End Property

        ''' <summary>How far the content is scrolled to the left.</summary>
        <Browsable(False)>
        Public ReadOnly Property OffsetX As Integer
            Get
                Return _offsetX
            End Get
        End Property

        Private ReadOnly Property ColumnHeaderHeight As Integer
            Get
                Return If(Me.UseColumns, HeaderHeight, 0)
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property DropPosition As DropPosition
            Get
                Return _dropPosition
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property RowCount As Integer
            Get
                EnsureRows()
                Return _rows.Count
            End Get
        End Property

        ''' <summary>The node with the focus (keyboard actions apply to it).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CurrentNode As TreeNodeAdv
            Get
                Return _currentNode
            End Get
            Set(ByVal value As TreeNodeAdv)
                _currentNode = value
                If value IsNot Nothing Then EnsureVisible(value)
                Invalidate()
            End Set
        End Property

#End Region

#Region "Reading the model"

        ''' <summary>Reads a node's children from the model, keeping the nodes (and their state) of objects still there.</summary>
        Private Sub ReadChildren(ByVal node As TreeNodeAdv)
            ' A model that raises its events while it hands out children must not make the tree read them again.
            If Not _reading.Add(node) Then Return
            Try
                ReadChildrenCore(node)
            Finally
                _reading.Remove(node)
            End Try
        End Sub

        Private Sub ReadChildrenCore(ByVal node As TreeNodeAdv)
            ' Nodes whose Tag still equals an object from the model are reused, so they keep their
            ' expanded, selected and loaded children. TreeViewAdv clears the child list on each
            ' read and makes new nodes.
            Dim old As New List(Of TreeNodeAdv)(node.ChildList)
            node.ChildList.Clear()
            node.ChildrenRead = True
            If _model Is Nothing Then
                For Each o As TreeNodeAdv In old
                    DropNode(o)
                Next
                Return
            End If
            Dim path As TreePath = GetPath(node)
            Dim items As IEnumerable = _model.GetChildren(path)
            If items IsNot Nothing Then
                For Each item As Object In items
                    Dim child As TreeNodeAdv = Nothing
                    For i As Integer = 0 To old.Count - 1
                        If Object.Equals(old(i).Tag, item) Then
                            child = old(i)
                            child.Tag = item
                            old.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    If child Is Nothing Then child = New TreeNodeAdv(Me, item)
                    child.SetParent(node)
                    node.ChildList.Add(child)
                    child.IsLeaf = _model.IsLeaf(New TreePath(path, item))
                    If child.IsLeaf Then child.SetExpandedQuiet(False)
                Next
            End If
            For Each o As TreeNodeAdv In old
                DropNode(o)
            Next
            If Not Me.LoadOnDemand Then
                For Each c As TreeNodeAdv In node.ChildList
                    If Not c.IsLeaf AndAlso Not c.ChildrenRead Then ReadChildren(c)
                Next
            End If
            _rowsValid = False
        End Sub

        ''' <summary>Forgets a node that left the model (and its children).</summary>
        Private Sub DropNode(ByVal n As TreeNodeAdv)
            If _selected Is n Then
                n.SetSelectedQuiet(False)
                _selected = Nothing
            End If
            If _currentNode Is n Then _currentNode = Nothing
            n.SetParent(Nothing)
            For Each c As TreeNodeAdv In n.ChildList
                DropNode(c)
            Next
        End Sub

        ''' <summary>Rereads a node and, below it, every node read before.</summary>
        Private Sub RefreshBranch(ByVal node As TreeNodeAdv)
            If node IsNot _root AndAlso _model IsNot Nothing Then node.IsLeaf = _model.IsLeaf(GetPath(node))
            If Not node.ChildrenRead AndAlso node IsNot _root Then Return
            ReadChildren(node)
            For Each c As TreeNodeAdv In node.ChildList.ToArray()
                If c.ChildrenRead Then RefreshBranch(c)
            Next
        End Sub

        ''' <summary>The node of a path among the nodes read so far (reads nothing).</summary>
        Private Function FindLoadedNode(ByVal path As TreePath) As TreeNodeAdv
            Dim n As TreeNodeAdv = _root
            If path Is Nothing Then Return n
            For Each o As Object In path.FullPath
                Dim found As TreeNodeAdv = Nothing
                For Each c As TreeNodeAdv In n.ChildList
                    If Object.Equals(c.Tag, o) Then found = c : Exit For
                Next
                If found Is Nothing Then Return Nothing
                n = found
            Next
            Return n
        End Function

        Private Sub Model_NodesChanged(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim parent As TreeNodeAdv = FindLoadedNode(e.Path)
            If parent IsNot Nothing AndAlso _model IsNot Nothing Then
                For Each o As Object In e.Children
                    For Each c As TreeNodeAdv In parent.ChildList
                        If Object.Equals(c.Tag, o) Then
                            c.Tag = o
                            Dim wasLeaf As Boolean = c.IsLeaf
                            c.IsLeaf = _model.IsLeaf(New TreePath(e.Path, o))
                            If c.IsLeaf <> wasLeaf Then _rowsValid = False
                        End If
                    Next
                Next
            End If
            UpdateView()
        End Sub

        Private Sub Model_NodesInserted(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim parent As TreeNodeAdv = FindLoadedNode(e.Path)
            If parent Is Nothing Then Return
            If parent.ChildrenRead OrElse parent Is _root Then
                ' The event's Children and Indices are ignored here, and the parent's whole child
                ' list is read again from the model. TreeViewAdv throws when Indices is Nothing,
                ' and otherwise inserts each new child at its given index.
                ReadChildren(parent)
            ElseIf _model IsNot Nothing Then
                parent.IsLeaf = _model.IsLeaf(e.Path)
            End If
            UpdateView()
        End Sub

        Private Sub Model_NodesRemoved(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim parent As TreeNodeAdv = FindLoadedNode(e.Path)
            If parent Is Nothing Then Return
            Dim before As TreeNodeAdv = _selected
            ' The removed objects and indices in the event are not used here; the child list is
            ' read again from the model instead. TreeViewAdv removes the listed nodes from the
            ' parent directly.
            If parent.ChildrenRead OrElse parent Is _root Then ReadChildren(parent)
            UpdateView()
            If before IsNot _selected Then OnSelectionChanged()
        End Sub

        Private Sub Model_StructureChanged(ByVal sender As Object, ByVal e As TreePathEventArgs)
            ' A Nothing path finds the root here, so the whole tree is refreshed. TreeViewAdv
            ' throws ArgumentNullException for a StructureChanged event without a path.
            Dim node As TreeNodeAdv = FindLoadedNode(e.Path)
            If node Is Nothing Then Return
            Dim before As TreeNodeAdv = _selected
            RefreshBranch(node)
            UpdateView()
            If before IsNot _selected Then OnSelectionChanged()
        End Sub

        ''' <summary>The path of model objects of a node.</summary>
        Public Function GetPath(ByVal node As TreeNodeAdv) As TreePath
            If node Is Nothing OrElse node Is _root Then Return TreePath.Empty
            Dim l As New List(Of Object)()
            Dim n As TreeNodeAdv = node
            While n IsNot Nothing AndAlso n IsNot _root
                l.Insert(0, n.Tag)
                n = n.Parent
            End While
            Return New TreePath(l.ToArray())
        End Function

        ''' <summary>The node of a path, reading children on the way.</summary>
        Public Function FindNode(ByVal path As TreePath) As TreeNodeAdv
            Return FindNode(path, True)
        End Function

        Public Function FindNode(ByVal path As TreePath, ByVal readChilds As Boolean) As TreeNodeAdv
            Dim n As TreeNodeAdv = _root
            If path Is Nothing Then Return n
            For Each o As Object In path.FullPath
                If readChilds AndAlso Not n.ChildrenRead AndAlso Not n.IsLeaf Then ReadChildren(n)
                Dim found As TreeNodeAdv = Nothing
                For Each c As TreeNodeAdv In n.ChildList
                    If Object.Equals(c.Tag, o) Then found = c : Exit For
                Next
                If found Is Nothing Then Return Nothing
                n = found
            Next
            Return n
        End Function

        ''' <summary>The first node read so far whose Tag is the given object.</summary>
        Public Function FindNodeByTag(ByVal tag As Object) As TreeNodeAdv
            Return FindNodeByTag(_root, tag)
        End Function

        Private Shared Function FindNodeByTag(ByVal n As TreeNodeAdv, ByVal tag As Object) As TreeNodeAdv
            For Each c As TreeNodeAdv In n.ChildList
                ' Tags are matched with Object.Equals here, so an equal but different object is
                ' found too. TreeViewAdv compares tags by reference.
                If Object.Equals(c.Tag, tag) Then Return c
                Dim r As TreeNodeAdv = FindNodeByTag(c, tag)
                If r IsNot Nothing Then Return r
            Next
            Return Nothing
        End Function

#End Region

#Region "Expanding"

        Public Event Expanding As EventHandler(Of TreeViewAdvEventArgs)
        Public Event Expanded As EventHandler(Of TreeViewAdvEventArgs)
        Public Event Collapsing As EventHandler(Of TreeViewAdvEventArgs)
        Public Event Collapsed As EventHandler(Of TreeViewAdvEventArgs)

        Friend Sub SetExpanded(ByVal node As TreeNodeAdv, ByVal value As Boolean, ByVal recursive As Boolean)
            If node Is _root Then
                If recursive Then
                    For Each c As TreeNodeAdv In node.ChildList.ToArray()
                        SetExpanded(c, value, True)
                    Next
                End If
                Return
            End If
            If value Then
                If Not node.IsLeaf AndAlso (Not node.IsExpanded OrElse recursive) Then
                    Dim args As New TreeViewAdvEventArgs(node)
                    If Not node.IsExpanded Then RaiseEvent Expanding(Me, args)
                    Try
                        If Not node.ChildrenRead Then ReadChildren(node)
                        Dim was As Boolean = node.IsExpanded
                        node.SetExpandedQuiet(True)
                        If recursive Then
                            For Each c As TreeNodeAdv In node.ChildList.ToArray()
                                SetExpanded(c, True, True)
                            Next
                        End If
                        _rowsValid = False
                        If Not was Then RaiseEvent Expanded(Me, args)
                    Catch
                        If Not node.IsExpanded Then RaiseEvent Expanded(Me, args)
                        Throw
                    End Try
                End If
            Else
                If node.IsExpanded Then
                    Dim args As New TreeViewAdvEventArgs(node)
                    RaiseEvent Collapsing(Me, args)
                    node.SetExpandedQuiet(False)
                    _rowsValid = False
                    ' A selected node hidden by the collapse hands the focus to the collapsed node.
                    If _currentNode IsNot Nothing AndAlso IsAncestor(node, _currentNode) Then _currentNode = node
                    RaiseEvent Collapsed(Me, args)
                End If
                If recursive Then
                    For Each c As TreeNodeAdv In node.ChildList.ToArray()
                        SetExpanded(c, False, True)
                    Next
                End If
            End If
            UpdateView()
        End Sub

        Private Shared Function IsAncestor(ByVal ancestor As TreeNodeAdv, ByVal node As TreeNodeAdv) As Boolean
            Dim p As TreeNodeAdv = node.Parent
            While p IsNot Nothing
                If p Is ancestor Then Return True
                p = p.Parent
            End While
            Return False
        End Function

        Public Sub ExpandAll()
            BeginUpdate()
            Try
                SetExpanded(_root, True, True)
            Finally
                EndUpdate()
            End Try
        End Sub

#End Region

#Region "Rows and scrolling"

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            If _updateCount = 0 Then FullUpdate()
        End Sub

        ''' <summary>Lays out and repaints everything.</summary>
        Friend Sub FullUpdate()
            _rowsValid = False
            UpdateView()
        End Sub

        Private Sub UpdateView()
            If _updateCount > 0 Then Return
            EnsureRows()
            UpdateScrollBars()
            If _editorOwner IsNot Nothing Then UpdateEditorBounds()
            Invalidate()
        End Sub

        ''' <summary>Makes the list of shown nodes (the rows) if it is out of date.</summary>
        Friend Sub EnsureRows()
            If _rowsValid Then Return
            For Each n As TreeNodeAdv In _rows
                n.RowIndex = -1
            Next
            _rows.Clear()
            AddRows(_root)
            _rowsValid = True
        End Sub

        Private Sub AddRows(ByVal node As TreeNodeAdv)
            For Each c As TreeNodeAdv In node.ChildList
                If Me.OnVisibleOverride IsNot Nothing AndAlso Not Me.OnVisibleOverride(c) Then Continue For
                c.RowIndex = _rows.Count
                _rows.Add(c)
                If c.IsExpanded Then AddRows(c)
            Next
        End Sub

        Private ReadOnly Property ContentArea As Rectangle
            Get
                Dim r As Rectangle = Me.DisplayRectangle
                If _vScroll.Visible Then r.Width -= _vScroll.Width
                If _hScroll.Visible Then r.Height -= _hScroll.Height
                Return r
            End Get
        End Property

        Private ReadOnly Property RowsArea As Rectangle
            Get
                Dim r As Rectangle = Me.ContentArea
                r.Y += Me.ColumnHeaderHeight
                r.Height -= Me.ColumnHeaderHeight
                Return r
            End Get
        End Property

        Private ReadOnly Property VisibleRowCount As Integer
            Get
                Return Math.Max(1, Me.RowsArea.Height \ Me.RowHeight)
            End Get
        End Property

        Private ReadOnly Property ContentWidth As Integer
            Get
                If Not Me.UseColumns Then Return Me.ContentArea.Width
                Dim w As Integer = 0
                For Each c As TreeColumn In _columns
                    If c.IsVisible Then w += c.Width
                Next
                Return w
            End Get
        End Property

        Private Sub UpdateScrollBars()
            If Not Me.IsHandleCreated AndAlso Me.Width = 0 Then Return
            Dim visRows As Integer = Me.VisibleRowCount
            Dim needV As Boolean = _rows.Count > visRows
            If _vScroll.Visible <> needV Then _vScroll.Visible = needV
            Dim needH As Boolean = Me.UseColumns AndAlso Me.ContentWidth > Me.ContentArea.Width + If(_hScroll.Visible, 0, 0)
            If _hScroll.Visible <> needH Then _hScroll.Visible = needH
            visRows = Me.VisibleRowCount
            If needV Then
                _vScroll.Minimum = 0
                _vScroll.Maximum = Math.Max(0, _rows.Count - 1)
                _vScroll.LargeChange = visRows
                _vScroll.SmallChange = 1
            End If
            _firstRow = Math.Max(0, Math.Min(_firstRow, _rows.Count - visRows))
            If needV AndAlso _vScroll.Value <> _firstRow Then _vScroll.Value = Math.Min(_firstRow, _vScroll.Maximum)
            If Not needV Then _firstRow = 0
            If needH Then
                _hScroll.Minimum = 0
                _hScroll.Maximum = Math.Max(0, Me.ContentWidth - 1)
                _hScroll.LargeChange = Math.Max(1, Me.ContentArea.Width)
                _hScroll.SmallChange = 20
                _offsetX = Math.Max(0, Math.Min(_offsetX, Me.ContentWidth - Me.ContentArea.Width))
                If _hScroll.Value <> _offsetX Then _hScroll.Value = _offsetX
            Else
                _offsetX = 0
            End If
        End Sub

        Private Sub VScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _firstRow = _vScroll.Value Then Return
            If _editorOwner IsNot Nothing Then _editorOwner.EndEdit(True)
            _firstRow = _vScroll.Value
            Invalidate()
        End Sub

        Private Sub HScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _offsetX = _hScroll.Value Then Return
            If _editorOwner IsNot Nothing Then _editorOwner.EndEdit(True)
            _offsetX = _hScroll.Value
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBars()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vScroll.Visible Then Return
            Dim v As Integer = _firstRow - Math.Sign(e.Delta) * 3
            v = Math.Max(0, Math.Min(v, _rows.Count - Me.VisibleRowCount))
            If v <> _firstRow Then _vScroll.Value = v
        End Sub

        ''' <summary>Expands the parents of a node and scrolls it into view.</summary>
        Public Sub EnsureVisible(ByVal node As TreeNodeAdv)
            If node Is Nothing OrElse node Is _root Then Return
            Dim p As TreeNodeAdv = node.Parent
            Dim chain As New List(Of TreeNodeAdv)()
            While p IsNot Nothing AndAlso p IsNot _root
                chain.Insert(0, p)
                p = p.Parent
            End While
            For Each a As TreeNodeAdv In chain
                If Not a.IsExpanded Then SetExpanded(a, True, False)
            Next
            EnsureRows()
            Dim row As Integer = node.RowIndex
            If row < 0 Then Return
            If row < _firstRow Then
                _firstRow = row
            ElseIf row >= _firstRow + Me.VisibleRowCount Then
                _firstRow = row - Me.VisibleRowCount + 1
            End If
            UpdateScrollBars()
            Invalidate()
        End Sub

        ''' <summary>The row rectangle of a row index, in view coordinates.</summary>
        Private Function GetRowBounds(ByVal row As Integer) As Rectangle
            Dim area As Rectangle = Me.RowsArea
            Dim w As Integer = Math.Max(Me.ContentWidth, area.Width)
            Return New Rectangle(area.X, area.Y + (row - _firstRow) * Me.RowHeight, w, Me.RowHeight)
        End Function

        ''' <summary>The node shown at a client point.</summary>
        Private Function GetNodeAt(ByVal point As Point) As TreeNodeAdv
            EnsureRows()
            Dim area As Rectangle = Me.RowsArea
            If Not area.Contains(point) Then Return Nothing
            Dim row As Integer = _firstRow + (point.Y - area.Y) \ Me.RowHeight
            If row >= 0 AndAlso row < _rows.Count Then Return _rows(row)
            Return Nothing
        End Function

#End Region

#Region "Layout of a row"

        Private Structure PlacedControl
            Public Control As NodeControl
            Public Bounds As Rectangle
        End Structure

        Private Function FirstVisibleColumn() As TreeColumn
            For Each c As TreeColumn In _columns
                If c.IsVisible Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>Where the plus/minus button and each node control of a row go (view coordinates).</summary>
        Private Function LayoutRow(ByVal node As TreeNodeAdv, ByVal rowRect As Rectangle, ByVal g As Graphics, ByRef plusMinus As Rectangle) As List(Of PlacedControl)
            Dim placed As New List(Of PlacedControl)()
            Dim ctx As New DrawContext With {.Graphics = g, .Font = Me.Font, .Bounds = rowRect, .Enabled = Me.Enabled}
            Dim indentX As Integer = (node.Level - 1) * Me.Indent
            plusMinus = Rectangle.Empty
            If Me.UseColumns AndAlso _columns.Count > 0 Then
                Dim first As TreeColumn = FirstVisibleColumn()
                Dim left As Integer = rowRect.X
                For Each col As TreeColumn In _columns
                    If Not col.IsVisible Then Continue For
                    Dim right As Integer = left + col.Width
                    Dim x As Integer = left
                    If col Is first Then
                        x += indentX
                        If Me.ShowPlusMinus Then
                            plusMinus = New Rectangle(x, rowRect.Y, PlusMinusWidth, rowRect.Height)
                            x += PlusMinusWidth
                        End If
                    End If
                    Dim inCol As New List(Of NodeControl)()
                    For Each nc As NodeControl In _nodeControls
                        If TypeOf nc Is ExpandingIcon Then Continue For
                        If nc.ParentColumn Is col OrElse (nc.ParentColumn Is Nothing AndAlso col Is first) OrElse (nc.ParentColumn IsNot Nothing AndAlso Not _columns.Contains(nc.ParentColumn) AndAlso col Is first) Then
                            inCol.Add(nc)
                        End If
                    Next
                    For i As Integer = 0 To inCol.Count - 1
                        Dim nc As NodeControl = inCol(i)
                        x += nc.LeftMargin
                        Dim w As Integer = nc.MeasureSize(node, ctx).Width
                        If i = inCol.Count - 1 Then w = Math.Max(w, right - x)
                        w = Math.Max(0, Math.Min(w, right - x))
                        placed.Add(New PlacedControl With {.Control = nc, .Bounds = New Rectangle(x, rowRect.Y, w, rowRect.Height)})
                        x += w
                    Next
                    left = right
                Next
            Else
                Dim x As Integer = rowRect.X + indentX
                If Me.ShowPlusMinus Then
                    plusMinus = New Rectangle(x, rowRect.Y, PlusMinusWidth, rowRect.Height)
                    x += PlusMinusWidth
                End If
                For Each nc As NodeControl In _nodeControls
                    If TypeOf nc Is ExpandingIcon Then Continue For
                    x += nc.LeftMargin
                    Dim w As Integer = nc.MeasureSize(node, ctx).Width
                    placed.Add(New PlacedControl With {.Control = nc, .Bounds = New Rectangle(x, rowRect.Y, w, rowRect.Height)})
                    x += w
                Next
            End If
            Return placed
        End Function

        ''' <summary>The node control under a client point, with its bounds in view coordinates.</summary>
        Private Function GetControlAt(ByVal node As TreeNodeAdv, ByVal pt As Point, ByRef bounds As Rectangle, ByRef onPlusMinus As Boolean) As NodeControl
            onPlusMinus = False
            bounds = Rectangle.Empty
            If node Is Nothing OrElse node.RowIndex < 0 Then Return Nothing
            Dim rowRect As Rectangle = GetRowBounds(node.RowIndex)
            Dim view As New Point(pt.X + _offsetX, pt.Y)
            Dim pm As Rectangle
            Using g As Graphics = Me.CreateGraphics()
                For Each p As PlacedControl In LayoutRow(node, rowRect, g, pm)
                    If p.Bounds.Contains(view) Then
                        bounds = p.Bounds
                        Return p.Control
                    End If
                Next
            End Using
            If Not pm.IsEmpty AndAlso pm.Contains(view) Then
                onPlusMinus = True
                bounds = pm
            End If
            Return Nothing
        End Function

#End Region

#Region "Painting"

        Public Event RowDraw As EventHandler(Of TreeViewRowDrawEventArgs)
        Public Event DrawControl As EventHandler(Of DrawEventArgs)

        Friend Sub RaiseDrawControl(ByVal args As DrawEventArgs)
            RaiseEvent DrawControl(Me, args)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim content As Rectangle = Me.ContentArea
            Select Case Me.BackgroundPaintMode
                Case BackgroundPaintMode.Gradient
                    If content.Width > 0 AndAlso content.Height > 0 Then
                        Using b As New LinearGradientBrush(content, Me.BackColor, Me.BackColor2, LinearGradientMode.Vertical)
                            g.FillRectangle(b, content)
                        End Using
                    End If
                Case Else
                    Using b As New SolidBrush(Me.BackColor)
                        g.FillRectangle(b, Me.ClientRectangle)
                    End Using
            End Select

            EnsureRows()
            If Me.UseColumns Then DrawHeader(g, content)

            Dim area As Rectangle = Me.RowsArea
            Dim oldClip As Region = g.Clip
            g.SetClip(area)
            Dim last As Integer = Math.Min(_rows.Count - 1, _firstRow + Me.VisibleRowCount)
            For row As Integer = _firstRow To last
                DrawRow(g, e.ClipRectangle, _rows(row), row)
            Next
            If Me.UseColumns AndAlso (Me.GridLineStyle And GridLineStyle.Vertical) <> 0 Then
                Using p As New Pen(Me.LineColor)
                    Dim x As Integer = area.X - _offsetX
                    For Each c As TreeColumn In _columns
                        If Not c.IsVisible Then Continue For
                        x += c.Width
                        g.DrawLine(p, x - 1, area.Y, x - 1, area.Bottom)
                    Next
                End Using
            End If
            DrawDropMark(g)
            g.Clip = oldClip

            If Me.BorderStyle <> BorderStyle.None Then
                Dim r As Rectangle = Me.ClientRectangle
                r.Width -= 1
                r.Height -= 1
                g.DrawRectangle(If(Me.BorderStyle = BorderStyle.Fixed3D, SystemPens.ControlDark, SystemPens.WindowFrame), r)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawHeader(ByVal g As Graphics, ByVal content As Rectangle)
            Dim x As Integer = content.X - _offsetX
            Using back As New SolidBrush(SystemColors.Control)
                g.FillRectangle(back, content.X, content.Y, content.Width, HeaderHeight)
            End Using
            For Each c As TreeColumn In _columns
                If Not c.IsVisible Then Continue For
                Dim r As New Rectangle(x, content.Y, c.Width, HeaderHeight)
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.RaisedInner)
                Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
                If c.TextAlign = HorizontalAlignment.Center Then flags = flags Or TextFormatFlags.HorizontalCenter
                If c.TextAlign = HorizontalAlignment.Right Then flags = flags Or TextFormatFlags.Right
                TextRenderer.DrawText(g, c.Header, Me.Font, Rectangle.Inflate(r, -3, 0), SystemColors.ControlText, flags)
                x += c.Width
            Next
        End Sub

        Private Function GetDrawSelection(ByVal node As TreeNodeAdv) As DrawSelectionMode
            If Not node.IsSelected Then Return DrawSelectionMode.None
            If Me.Focused OrElse (_editor IsNot Nothing AndAlso _editor.Focused) Then Return DrawSelectionMode.Active
            If Me.HideSelection Then Return DrawSelectionMode.None
            Return DrawSelectionMode.Inactive
        End Function

        Private Sub DrawRow(ByVal g As Graphics, ByVal clip As Rectangle, ByVal node As TreeNodeAdv, ByVal row As Integer)
            Dim rowRect As Rectangle = GetRowBounds(row)
            Dim state As GraphicsState = g.Save()
            Try
                g.TranslateTransform(-_offsetX, 0)
                Dim pm As Rectangle
                Dim placed As List(Of PlacedControl) = LayoutRow(node, rowRect, g, pm)
                Dim ctx As New DrawContext With {.Graphics = g, .Font = Me.Font, .Bounds = rowRect, .Enabled = Me.Enabled,
                    .DrawSelection = GetDrawSelection(node), .DrawFocus = Me.Focused AndAlso node Is _currentNode,
                    .CurrentEditorOwner = _editorOwner}

                If ctx.DrawSelection <> DrawSelectionMode.None Then
                    Dim sel As Rectangle = rowRect
                    If Not Me.FullRowSelect AndAlso placed.Count > 0 Then
                        Dim l As Integer = placed(0).Bounds.Left, r As Integer = placed(placed.Count - 1).Bounds.Right
                        If Not Me.UseColumns Then sel = New Rectangle(l, rowRect.Y, r - l, rowRect.Height)
                    End If
                    Using b As New SolidBrush(If(ctx.DrawSelection = DrawSelectionMode.Active, Me.HighlightColorActive, Me.HighlightColorInactive))
                        g.FillRectangle(b, sel)
                    End Using
                End If
                RaiseEvent RowDraw(Me, New TreeViewRowDrawEventArgs(g, clip, node, ctx, row, rowRect))

                If Me.ShowLines Then DrawLines(g, node, rowRect, pm)
                If Not pm.IsEmpty AndAlso Not node.IsLeaf Then
                    ctx.Bounds = pm
                    _plusMinus.Draw(node, ctx)
                End If
                For Each p As PlacedControl In placed
                    If p.Bounds.Width <= 0 Then Continue For
                    ctx.Bounds = p.Bounds
                    Dim cs As GraphicsState = g.Save()
                    g.IntersectClip(p.Bounds)
                    Try
                        p.Control.Draw(node, ctx)
                    Catch ex As Exception
                    End Try
                    g.Restore(cs)
                Next
                If ctx.DrawFocus AndAlso ctx.DrawSelection = DrawSelectionMode.Active Then
                    ControlPaint.DrawFocusRectangle(g, New Rectangle(rowRect.X, rowRect.Y, Math.Max(0, rowRect.Width - 1), rowRect.Height - 1))
                End If
                If (Me.GridLineStyle And GridLineStyle.Horizontal) <> 0 Then
                    Using p As New Pen(Me.LineColor)
                        g.DrawLine(p, rowRect.X, rowRect.Bottom - 1, rowRect.Right, rowRect.Bottom - 1)
                    End Using
                End If
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' <summary>Dotted lines from the parent to the node and on to its next siblings.</summary>
        Private Sub DrawLines(ByVal g As Graphics, ByVal node As TreeNodeAdv, ByVal rowRect As Rectangle, ByVal pm As Rectangle)
            If pm.IsEmpty Then Return
            Using p As New Pen(Me.LineColor) With {.DashStyle = DashStyle.Dot}
                Dim cx As Integer = pm.X + PlusMinusWidth \ 2
                Dim cy As Integer = rowRect.Y + rowRect.Height \ 2
                g.DrawLine(p, cx, cy, pm.Right, cy)
                Dim top As Integer = If(node.Parent Is _root AndAlso node.Index = 0, cy, rowRect.Y)
                Dim bottom As Integer = If(node.NextNode Is Nothing, cy, rowRect.Bottom)
                g.DrawLine(p, cx, top, cx, bottom)
                Dim a As TreeNodeAdv = node.Parent
                Dim ax As Integer = cx - Me.Indent
                While a IsNot Nothing AndAlso a IsNot _root
                    If a.NextNode IsNot Nothing Then g.DrawLine(p, ax, rowRect.Y, ax, rowRect.Bottom)
                    ax -= Me.Indent
                    a = a.Parent
                End While
            End Using
        End Sub

        Private Sub DrawDropMark(ByVal g As Graphics)
            If Not _dragging OrElse _dropPosition.Node Is Nothing OrElse _dropPosition.Node.RowIndex < 0 Then Return
            Dim r As Rectangle = GetRowBounds(_dropPosition.Node.RowIndex)
            r.X -= _offsetX
            Using p As New Pen(Me.DragDropMarkColor, Me.DragDropMarkWidth)
                Select Case _dropPosition.Position
                    Case NodePosition.Before : g.DrawLine(p, r.X, r.Y, r.Right, r.Y)
                    Case NodePosition.After : g.DrawLine(p, r.X, r.Bottom - 1, r.Right, r.Bottom - 1)
                    Case Else : g.DrawRectangle(p, r.X + 1, r.Y + 1, r.Width - 3, r.Height - 3)
                End Select
            End Using
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

#End Region

#Region "Selection"

        Public Event SelectionChanged As EventHandler

        Private Sub OnSelectionChanged()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The selected node; setting it selects it and shows it.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedNode As TreeNodeAdv
            Get
                Return _selected
            End Get
            Set(ByVal value As TreeNodeAdv)
                If value Is _root Then value = Nothing
                ' A node from another tree, or one that has been dropped from this tree, is
                ' accepted without a check here. TreeViewAdv throws ArgumentException when the
                ' node is not one of its own.
                If value IsNot Nothing Then
                    _currentNode = value
                    EnsureVisible(value)
                End If
                If _selected Is value Then Return
                SetSelectedQuiet(value)
                Invalidate()
                OnSelectionChanged()
            End Set
        End Property

        Private Sub SetSelectedQuiet(ByVal value As TreeNodeAdv)
            If _selected IsNot Nothing Then _selected.SetSelectedQuiet(False)
            _selected = value
            If value IsNot Nothing Then value.SetSelectedQuiet(True)
        End Sub

        Friend Sub SetNodeSelected(ByVal node As TreeNodeAdv, ByVal value As Boolean)
            If value Then
                Me.SelectedNode = node
            ElseIf node Is _selected Then
                Me.SelectedNode = Nothing
            End If
        End Sub

#End Region

#Region "Mouse"

        Public Event NodeMouseClick As EventHandler(Of TreeNodeAdvMouseEventArgs)
        Public Event NodeMouseDoubleClick As EventHandler(Of TreeNodeAdvMouseEventArgs)
        Public Event ItemDrag As ItemDragEventHandler

        Private Function MakeArgs(ByVal e As MouseEventArgs, ByVal node As TreeNodeAdv, ByRef onPlusMinus As Boolean) As TreeNodeAdvMouseEventArgs
            Dim args As New TreeNodeAdvMouseEventArgs(e)
            args.Node = node
            args.ViewLocation = New Point(e.X + _offsetX, e.Y)
            Dim b As Rectangle
            args.Control = GetControlAt(node, e.Location, b, onPlusMinus)
            args.ControlBounds = b
            Return args
        End Function

        Private Function ColumnEdgeAt(ByVal x As Integer, ByVal y As Integer) As TreeColumn
            If Not Me.UseColumns OrElse y < Me.ContentArea.Y OrElse y >= Me.ContentArea.Y + HeaderHeight Then Return Nothing
            Dim right As Integer = Me.ContentArea.X - _offsetX
            For Each c As TreeColumn In _columns
                If Not c.IsVisible Then Continue For
                right += c.Width
                If Math.Abs(x - right) <= 3 Then Return c
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not Me.Focused AndAlso Me.CanFocus Then Me.Focus()
            If _editorOwner IsNot Nothing Then _editorOwner.EndEdit(True)
            _mouseDownNode = Nothing
            _mouseDownPoint = e.Location
            Dim edge As TreeColumn = ColumnEdgeAt(e.X, e.Y)
            If edge IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                _resizingColumn = edge
                _resizeStartX = e.X
                _resizeStartWidth = edge.Width
                MyBase.OnMouseDown(e)
                Return
            End If
            Dim node As TreeNodeAdv = GetNodeAt(e.Location)
            If node IsNot Nothing Then
                Dim onPm As Boolean
                Dim args As TreeNodeAdvMouseEventArgs = MakeArgs(e, node, onPm)
                If onPm AndAlso e.Button = MouseButtons.Left AndAlso Not node.IsLeaf Then
                    node.IsExpanded = Not node.IsExpanded
                Else
                    Dim ic As InteractiveControl = TryCast(args.Control, InteractiveControl)
                    If ic IsNot Nothing Then ic.MouseDown(args)
                    If Not args.Handled Then
                        Me.SelectedNode = node
                    End If
                    _mouseDownNode = node
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _resizingColumn IsNot Nothing Then
                _resizingColumn.Width = Math.Max(_resizingColumn.MinColumnWidth, _resizeStartWidth + e.X - _resizeStartX)
                Return
            End If
            Me.Cursor = If(ColumnEdgeAt(e.X, e.Y) IsNot Nothing, Cursors.VSplit, Cursors.Default)
            If e.Button = MouseButtons.Left AndAlso _mouseDownNode IsNot Nothing AndAlso _mouseDownNode.IsSelected Then
                Dim ds As Size = SystemInformation.DragSize
                If Math.Abs(e.X - _mouseDownPoint.X) > ds.Width OrElse Math.Abs(e.Y - _mouseDownPoint.Y) > ds.Height Then
                    _mouseDownNode = Nothing
                    RaiseEvent ItemDrag(Me, New ItemDragEventArgs(e.Button, New TreeNodeAdv() {_selected}))
                    Return
                End If
            End If
            If Me.ShowNodeToolTips AndAlso e.Button = MouseButtons.None Then UpdateToolTip(e.Location)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If _resizingColumn IsNot Nothing Then
                _resizingColumn = Nothing
                MyBase.OnMouseUp(e)
                Return
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If Me.UseColumns AndAlso e.Y >= Me.ContentArea.Y AndAlso e.Y < Me.ContentArea.Y + HeaderHeight Then Return
            Dim node As TreeNodeAdv = GetNodeAt(e.Location)
            If node Is Nothing Then Return
            Dim onPm As Boolean
            Dim args As TreeNodeAdvMouseEventArgs = MakeArgs(e, node, onPm)
            If onPm Then Return
            RaiseEvent NodeMouseClick(Me, args)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim node As TreeNodeAdv = GetNodeAt(e.Location)
            If node Is Nothing Then Return
            Dim onPm As Boolean
            Dim args As TreeNodeAdvMouseEventArgs = MakeArgs(e, node, onPm)
            If onPm Then Return
            Dim ic As InteractiveControl = TryCast(args.Control, InteractiveControl)
            If ic IsNot Nothing Then ic.MouseDoubleClick(args)
            If args.Handled Then Return
            RaiseEvent NodeMouseDoubleClick(Me, args)
            If Not args.Handled AndAlso e.Button = MouseButtons.Left AndAlso Not node.IsLeaf AndAlso node.Tree Is Me AndAlso node.Parent IsNot Nothing Then
                node.IsExpanded = Not node.IsExpanded
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            HideToolTip()
        End Sub

#End Region

#Region "Tool tips"

        Private ReadOnly Property ToolTipInstance As ToolTip
            Get
                If Me.DefaultToolTipInstance IsNot Nothing Then Return Me.DefaultToolTipInstance
                If _ownToolTip Is Nothing Then _ownToolTip = New ToolTip()
                Return _ownToolTip
            End Get
        End Property

        Private Sub UpdateToolTip(ByVal pt As Point)
            Dim node As TreeNodeAdv = GetNodeAt(pt)
            Dim b As Rectangle
            Dim onPm As Boolean
            Dim c As NodeControl = If(node Is Nothing, Nothing, GetControlAt(node, pt, b, onPm))
            If node Is _tipNode AndAlso c Is _tipControl Then Return
            HideToolTip()
            _tipNode = node
            _tipControl = c
            If node Is Nothing OrElse c Is Nothing Then Return
            ' Only DefaultToolTipProvider is asked for a tip here; a node control's own
            ' ToolTipProvider is never used. In TreeViewAdv, the tip comes from the node control
            ' under the mouse and its provider.
            If Me.DefaultToolTipProvider Is Nothing Then Return
            Dim text As String = Me.DefaultToolTipProvider.GetToolTip(node, c)
            If String.IsNullOrEmpty(text) Then Return
            Me.ToolTipInstance.Show(text, Me, pt.X + 12, pt.Y + 18)
        End Sub

        Private Sub HideToolTip()
            If _tipNode IsNot Nothing OrElse _tipControl IsNot Nothing Then
                Try
                    Me.ToolTipInstance.Hide(Me)
                Catch ex As Exception
                End Try
            End If
            _tipNode = Nothing
            _tipControl = Nothing
        End Sub

#End Region

#Region "Keyboard"

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _editor IsNot Nothing Then Return
            If _currentNode IsNot Nothing Then
                For Each nc As NodeControl In _nodeControls
                    Dim ic As InteractiveControl = TryCast(nc, InteractiveControl)
                    If ic Is Nothing Then Continue For
                    ic.KeyDown(e)
                    If e.Handled Then Return
                Next
            End If
            EnsureRows()
            If _rows.Count = 0 Then Return
            Dim row As Integer = If(_currentNode Is Nothing, -1, _currentNode.RowIndex)
            Dim target As TreeNodeAdv = Nothing
            Select Case e.KeyCode
                Case Keys.Down : target = _rows(Math.Min(_rows.Count - 1, row + 1))
                Case Keys.Up : target = _rows(Math.Max(0, row - 1))
                Case Keys.PageDown : target = _rows(Math.Min(_rows.Count - 1, Math.Max(0, row) + Me.VisibleRowCount - 1))
                Case Keys.PageUp : target = _rows(Math.Max(0, row - Me.VisibleRowCount + 1))
                Case Keys.Home : target = _rows(0)
                Case Keys.End : target = _rows(_rows.Count - 1)
                Case Keys.Left
                    If _currentNode IsNot Nothing Then
                        If _currentNode.IsExpanded Then
                            _currentNode.IsExpanded = False
                        ElseIf _currentNode.Parent IsNot Nothing AndAlso _currentNode.Parent IsNot _root Then
                            target = _currentNode.Parent
                        End If
                    End If
                Case Keys.Right
                    If _currentNode IsNot Nothing AndAlso Not _currentNode.IsLeaf Then
                        If Not _currentNode.IsExpanded Then
                            _currentNode.IsExpanded = True
                        ElseIf _currentNode.ChildList.Count > 0 Then
                            target = _currentNode.ChildList(0)
                        End If
                    End If
                Case Keys.Add
                    If _currentNode IsNot Nothing Then _currentNode.IsExpanded = True
                Case Keys.Subtract
                    If _currentNode IsNot Nothing Then _currentNode.IsExpanded = False
                Case Keys.Multiply
                    If _currentNode IsNot Nothing Then _currentNode.ExpandAll()
                Case Else
                    Return
            End Select
            If target IsNot Nothing Then
                Me.SelectedNode = target
                e.Handled = True
            End If
        End Sub

        ''' <summary>Typing jumps to the next row whose searchable text starts with what was typed.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editor IsNot Nothing OrElse Char.IsControl(e.KeyChar) Then Return
            Dim searchCtl As BaseTextControl = Nothing
            For Each nc As NodeControl In _nodeControls
                Dim t As BaseTextControl = TryCast(nc, BaseTextControl)
                If t IsNot Nothing AndAlso t.IncrementalSearchEnabled Then searchCtl = t : Exit For
            Next
            If searchCtl Is Nothing Then Return
            If (DateTime.Now - _searchTime).TotalMilliseconds > 1000 Then _searchText = String.Empty
            _searchTime = DateTime.Now
            _searchText &= e.KeyChar
            EnsureRows()
            Dim start As Integer = If(_currentNode Is Nothing, 0, Math.Max(0, _currentNode.RowIndex))
            If _searchText.Length = 1 Then start += 1
            For i As Integer = 0 To _rows.Count - 1
                Dim n As TreeNodeAdv = _rows((start + i) Mod _rows.Count)
                Dim label As String = searchCtl.GetLabel(n)
                If label IsNot Nothing AndAlso label.StartsWith(_searchText, StringComparison.CurrentCultureIgnoreCase) Then
                    Me.SelectedNode = n
                    e.Handled = True
                    Return
                End If
            Next
        End Sub

#End Region

#Region "Editing"

        ''' <summary>Puts an editor over its node control on the current node.</summary>
        Friend Sub DisplayEditor(ByVal editor As Control, ByVal owner As EditableControl)
            If _editorOwner IsNot Nothing AndAlso _editorOwner IsNot owner Then _editorOwner.EndEdit(True)
            _editor = editor
            _editorOwner = owner
            If _currentNode IsNot Nothing Then EnsureVisible(_currentNode)
            Me.Controls.Add(editor)
            UpdateEditorBounds()
            editor.BringToFront()
            Invalidate()
        End Sub

        Friend Sub HideEditor(ByVal editor As Control)
            If _editor Is editor Then
                _editor = Nothing
                _editorOwner = Nothing
            End If
            Me.Controls.Remove(editor)
            If Me.CanFocus Then Me.Focus()
            Invalidate()
        End Sub

        ''' <summary>Places the editor again (after its text or the layout changed).</summary>
        Public Sub UpdateEditorBounds()
            If _editor Is Nothing OrElse _editorOwner Is Nothing Then Return
            Dim node As TreeNodeAdv = If(_editorOwner.EditNode, _currentNode)
            If node Is Nothing OrElse node.RowIndex < 0 Then Return
            Dim rowRect As Rectangle = GetRowBounds(node.RowIndex)
            Dim pm As Rectangle
            Using g As Graphics = Me.CreateGraphics()
                For Each p As PlacedControl In LayoutRow(node, rowRect, g, pm)
                    If p.Control Is _editorOwner Then
                        Dim b As Rectangle = p.Bounds
                        b.X -= _offsetX
                        Dim ctx As New EditorContext With {.CurrentNode = node, .Editor = _editor, .Owner = _editorOwner, .Bounds = b,
                            .DrawContext = New DrawContext With {.Graphics = g, .Font = Me.Font, .Bounds = b, .Enabled = True}}
                        Dim s As Size = _editorOwner.GetEditorSize(ctx)
                        If s.Width <= 0 Then s.Width = b.Width
                        If s.Height <= 0 Then s.Height = b.Height
                        _editor.Bounds = New Rectangle(b.X, b.Y + Math.Max(0, (b.Height - s.Height) \ 2), Math.Min(s.Width, Math.Max(20, Me.ContentArea.Right - b.X)), s.Height)
                        Exit For
                    End If
                Next
            End Using
        End Sub

#End Region

#Region "Drag and drop"

        ''' <summary>Starts dragging the selected nodes (as TreeNodeAdv()).</summary>
        Public Sub DoDragDropSelectedNodes(ByVal allowedEffects As DragDropEffects)
            If _selected Is Nothing Then Return
            ' Only the single selected node is put in the array here, because this stub keeps one
            ' selection. TreeViewAdv drags every node in SelectedNodes.
            DoDragDrop(New TreeNodeAdv() {_selected}, allowedEffects)
        End Sub

        Protected Overrides Sub OnDragOver(ByVal drgevent As DragEventArgs)
            _dragging = True
            UpdateDropPosition(PointToClient(New Point(drgevent.X, drgevent.Y)))
            MyBase.OnDragOver(drgevent)
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal drgevent As DragEventArgs)
            _dragging = True
            UpdateDropPosition(PointToClient(New Point(drgevent.X, drgevent.Y)))
            MyBase.OnDragEnter(drgevent)
        End Sub

        Protected Overrides Sub OnDragLeave(ByVal e As EventArgs)
            _dragging = False
            Invalidate()
            MyBase.OnDragLeave(e)
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal drgevent As DragEventArgs)
            UpdateDropPosition(PointToClient(New Point(drgevent.X, drgevent.Y)))
            _dragging = False
            Invalidate()
            MyBase.OnDragDrop(drgevent)
        End Sub

        ''' <summary>The drop target under a point: inside the row's middle, before its top or after its bottom quarter.</summary>
        Private Sub UpdateDropPosition(ByVal pt As Point)
            Dim area As Rectangle = Me.RowsArea
            ' Near the edges the list scrolls.
            If pt.Y < area.Y + Me.RowHeight \ 2 AndAlso _firstRow > 0 Then
                _firstRow -= 1
                UpdateScrollBars()
            ElseIf pt.Y > area.Bottom - Me.RowHeight \ 2 AndAlso _firstRow + Me.VisibleRowCount < _rows.Count Then
                _firstRow += 1
                UpdateScrollBars()
            End If
            Dim node As TreeNodeAdv = GetNodeAt(pt)
            Dim dp As New DropPosition With {.Node = node, .Position = NodePosition.Inside}
            If node IsNot Nothing Then
                Dim r As Rectangle = GetRowBounds(node.RowIndex)
                Dim q As Integer = Math.Max(1, r.Height \ 4)
                If pt.Y < r.Y + q Then
                    dp.Position = NodePosition.Before
                ElseIf pt.Y >= r.Bottom - q Then
                    dp.Position = NodePosition.After
                End If
            End If
            _dropPosition = dp
            Invalidate()
        End Sub

#End Region

    End Class

End Namespace

' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' A ListView in Details view that shows a list of model objects: each column reads its cell from the
' model (AspectName or AspectGetter); the list filters, sorts, groups, checks, edits and drags models.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace BrightIdeasSoftware

    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        ''' <summary>How the column chooser is offered on a right click of the header.</summary>
        Public Enum ColumnSelectBehaviour
            None = 0
            InlineMenu = 1
            Submenu = 2
            ModelDialog = 3
        End Enum

        ''' <summary>How a cell editor is started.</summary>
        Public Enum CellEditActivateMode
            None = 0
            SingleClick = 1
            DoubleClick = 2
            F2Only = 3
        End Enum

        Private Const DragFormat As String = "BrightIdeasSoftware.ModelList"

        Private ReadOnly _allColumns As New List(Of OLVColumn)()
        Private _allColumnsTaken As Boolean
        Private _objects As IList = New ArrayList()
        Private ReadOnly _checkStates As New Dictionary(Of Object, CheckState)()
        Private _groups As New List(Of OLVGroup)()
        Private _suppressCheck As Integer
        Private _selectionPending As Boolean
        Private _editor As Control
        Private _editArgs As CellEditEventArgs
        Private _tipCell As OlvListViewHitTestInfo
        Private _toolTip As ToolTip
        Private ReadOnly _imageKeys As New Dictionary(Of Image, String)()
        Private _modelFilter As IModelFilter
        Private _overlayText As TextOverlay
        Private _rowHeight As Integer = -1
        Private _simpleDropSink As Boolean

        Public Sub New()
            MyBase.New()
            MyBase.View = View.Details
            MyBase.FullRowSelect = True
            MyBase.HideSelection = False
        End Sub

#Region "Shared drawing settings"

        ''' <summary>Smoothing that renderers use.</summary>
        Public Shared Property SmoothingMode As SmoothingMode = SmoothingMode.HighQuality
        ''' <summary>Text quality that renderers use.</summary>
        Public Shared Property TextRenderingHint As TextRenderingHint = TextRenderingHint.SystemDefault

#End Region

#Region "ISupportInitialize"

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            TakeColumns()
        End Sub

#End Region

#Region "Columns"

        ''' <summary>Every column of the list, shown or hidden.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property AllColumns As List(Of OLVColumn)
            Get
                TakeColumns()
                Return _allColumns
            End Get
        End Property

        ''' <summary>Columns put straight into Columns (as the designer does) count as AllColumns.</summary>
        Private Sub TakeColumns()
            If _allColumnsTaken Then Return
            If _allColumns.Count > 0 Then
                _allColumnsTaken = True
                Return
            End If
            If Me.Columns.Count = 0 Then Return
            For Each ch As ColumnHeader In Me.Columns
                If TypeOf ch Is OLVColumn Then _allColumns.Add(DirectCast(ch, OLVColumn))
            Next
            _allColumnsTaken = True
        End Sub

        ''' <summary>The shown columns in display order.</summary>
        Private Function ColumnsInDisplayOrder() As List(Of OLVColumn)
            Dim l As New List(Of OLVColumn)()
            For Each ch As ColumnHeader In Me.Columns
                If TypeOf ch Is OLVColumn Then l.Add(DirectCast(ch, OLVColumn))
            Next
            l.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Return l
        End Function

        ''' <summary>The shown column at the given index.</summary>
        Friend Function GetColumn(ByVal index As Integer) As OLVColumn
            If index >= 0 AndAlso index < Me.Columns.Count Then Return TryCast(Me.Columns(index), OLVColumn)
            Return Nothing
        End Function

        ''' <summary>Puts the visible columns of AllColumns into the list and rebuilds the rows.</summary>
        Public Sub RebuildColumns()
            TakeColumns()
            Me.BeginUpdate()
            Try
                Me.Items.Clear()
                Me.Columns.Clear()
                For Each c As OLVColumn In _allColumns
                    If c.IsVisible Then Me.Columns.Add(c)
                Next
                For Each c As OLVColumn In _allColumns
                    If c.IsVisible AndAlso c.LastDisplayIndex >= 0 AndAlso c.LastDisplayIndex < Me.Columns.Count Then c.DisplayIndex = c.LastDisplayIndex
                Next
            Finally
                Me.EndUpdate()
            End Try
            ResizeFreeSpaceFillingColumns()
            BuildList(True)
        End Sub

        Protected Overrides Sub OnColumnReordered(ByVal e As ColumnReorderedEventArgs)
            MyBase.OnColumnReordered(e)
            If TypeOf e.Header Is OLVColumn Then DirectCast(e.Header, OLVColumn).LastDisplayIndex = e.NewDisplayIndex
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As ColumnWidthChangedEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Dim c As OLVColumn = GetColumn(e.ColumnIndex)
            If c Is Nothing Then Return
            If c.MinimumWidth >= 0 AndAlso c.Width < c.MinimumWidth Then c.Width = c.MinimumWidth
            If c.MaximumWidth >= 0 AndAlso c.Width > c.MaximumWidth Then c.Width = c.MaximumWidth
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ResizeFreeSpaceFillingColumns()
        End Sub

        ''' <summary>Shares the free width among the columns that fill free space.</summary>
        Private Sub ResizeFreeSpaceFillingColumns()
            Dim fill As New List(Of OLVColumn)()
            Dim fixedWidth As Integer = 0
            Dim totalProportion As Integer = 0
            For Each ch As ColumnHeader In Me.Columns
                Dim c As OLVColumn = TryCast(ch, OLVColumn)
                If c IsNot Nothing AndAlso (c.FillsFreeSpace OrElse c.FreeSpaceProportion > 0) Then
                    fill.Add(c)
                    totalProportion += Math.Max(1, c.FreeSpaceProportion)
                Else
                    fixedWidth += ch.Width
                End If
            Next
            If fill.Count = 0 Then Return
            Dim free As Integer = Me.ClientSize.Width - fixedWidth - SystemInformation.VerticalScrollBarWidth
            If free <= 0 Then Return
            For Each c As OLVColumn In fill
                Dim w As Integer = free * Math.Max(1, c.FreeSpaceProportion) \ totalProportion
                If c.MinimumWidth >= 0 Then w = Math.Max(w, c.MinimumWidth)
                If c.MaximumWidth >= 0 Then w = Math.Min(w, c.MaximumWidth)
                c.Width = w
            Next
        End Sub

#End Region

#Region "Objects"

        ''' <summary>The model objects of the list (before filtering).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Objects As IEnumerable
            Get
                Return _objects
            End Get
            Set(ByVal value As IEnumerable)
                SetObjects(value)
            End Set
        End Property

        ''' <summary>Shows the given model objects.</summary>
        Public Overridable Sub SetObjects(ByVal collection As IEnumerable)
            Dim l As New ArrayList()
            If collection IsNot Nothing Then
                For Each o As Object In collection
                    l.Add(o)
                Next
            End If
            _objects = l
            _checkStates.Clear()
            BuildList(False)
        End Sub

        ''' <summary>The model objects to show; DataListView reads them from its data source.</summary>
        Friend Overridable Function GetModelObjects() As IEnumerable
            Return _objects
        End Function

        ''' <summary>Rereads the cells of a row.</summary>
        Friend Sub RefreshItem(ByVal olvi As OLVListItem)
            If olvi Is Nothing Then Return
            FillInValues(olvi, olvi.RowObject)
            PostProcessRow(olvi)
            Me.Invalidate(olvi.Bounds)
        End Sub

        ''' <summary>The row that shows a model object.</summary>
        Public Function ModelToItem(ByVal modelObject As Object) As OLVListItem
            If modelObject Is Nothing Then Return Nothing
            For Each item As ListViewItem In Me.Items
                Dim olvi As OLVListItem = TryCast(item, OLVListItem)
                If olvi IsNot Nothing AndAlso Object.Equals(olvi.RowObject, modelObject) Then Return olvi
            Next
            Return Nothing
        End Function

        Private _freezeCount As Integer = 0

        ''' <summary>Stops redrawing until the matching Unfreeze; calls nest.</summary>
        Public Sub Freeze()
            If _freezeCount = 0 Then Me.BeginUpdate()
            _freezeCount += 1
        End Sub

        ''' <summary>Ends one Freeze; the last one redraws the list.</summary>
        Public Sub Unfreeze()
            If _freezeCount <= 0 Then Return
            _freezeCount -= 1
            If _freezeCount = 0 Then Me.EndUpdate()
        End Sub

        Friend Function GetItem(ByVal index As Integer) As OLVListItem
            If index >= 0 AndAlso index < Me.Items.Count Then Return TryCast(Me.Items(index), OLVListItem)
            Return Nothing
        End Function

        ''' <summary>The model object of the row at an index; Nothing outside the rows.</summary>
        Public Function GetModelObject(ByVal index As Integer) As Object
            Dim olvi As OLVListItem = GetItem(index)
            Return If(olvi Is Nothing, Nothing, olvi.RowObject)
        End Function

#End Region

#Region "Building the rows"

        ''' <summary>Remakes every row from the model objects: filter, sort, group.</summary>
        Friend Sub BuildList(ByVal shouldPreserveState As Boolean)
            TakeColumns()
            Dim selected As IList = If(shouldPreserveState, Me.SelectedObjects, Nothing)
            Dim topIndex As Integer = -1
            If shouldPreserveState AndAlso Me.Items.Count > 0 AndAlso Me.IsHandleCreated AndAlso Me.View = View.Details Then
                Try
                    If Me.TopItem IsNot Nothing Then topIndex = Me.TopItem.Index
                Catch ex As Exception
                End Try
            End If

            Dim shown As New List(Of Object)()
            Dim models As IEnumerable = GetModelObjects()
            If models IsNot Nothing Then
                For Each o As Object In models
                    If _modelFilter Is Nothing OrElse _modelFilter.Filter(o) Then shown.Add(o)
                Next
            End If
            If Not (Me.ShowGroups AndAlso Not Me.SortGroupItemsByPrimaryColumn) Then SortModels(shown)

            _suppressCheck += 1
            Me.BeginUpdate()
            Try
                Me.Items.Clear()
                Me.Groups.Clear()
                _groups = New List(Of OLVGroup)()
                Dim rows As New List(Of OLVListItem)(shown.Count)
                For Each o As Object In shown
                    Dim item As New OLVListItem(o)
                    FillInValues(item, o)
                    rows.Add(item)
                Next
                If Me.ShowGroups AndAlso Me.View <> View.List AndAlso Me.Columns.Count > 0 Then MakeGroups(rows)
                Me.Items.AddRange(rows.ToArray())
                For Each item As OLVListItem In rows
                    PostProcessRow(item)
                Next
                If selected IsNot Nothing Then
                    For Each o As Object In selected
                        Dim item As OLVListItem = ModelToItem(o)
                        If item IsNot Nothing Then item.Selected = True
                    Next
                End If
            Finally
                Me.EndUpdate()
                _suppressCheck -= 1
            End Try
            If topIndex > 0 AndAlso topIndex < Me.Items.Count Then
                Try
                    Me.TopItem = Me.Items(topIndex)
                Catch ex As Exception
                End Try
            End If
        End Sub

        ''' <summary>Reads the cells, image and check state of a row from its model.</summary>
        Private Sub FillInValues(ByVal item As OLVListItem, ByVal model As Object)
            _suppressCheck += 1
            Try
                Dim cells As New List(Of OLVListSubItem)()
                If Me.Columns.Count = 0 Then
                    cells.Add(New OLVListSubItem(model, If(model Is Nothing, String.Empty, model.ToString()), Nothing))
                Else
                    For i As Integer = 0 To Me.Columns.Count - 1
                        Dim c As OLVColumn = GetColumn(i)
                        Dim v As Object = Nothing
                        Dim txt As String = String.Empty
                        Dim img As Object = Nothing
                        If c IsNot Nothing Then
                            Try
                                v = c.GetValue(model)
                                txt = c.ValueToString(v)
                                img = c.GetImage(model)
                            Catch ex As Exception
                                txt = String.Empty
                            End Try
                        End If
                        cells.Add(New OLVListSubItem(v, txt, img))
                    Next
                End If
                item.SubItems.Clear()
                item.Text = cells(0).Text
                For i As Integer = 1 To cells.Count - 1
                    item.SubItems.Add(cells(i))
                Next
                If item.SubItems.Count > 0 AndAlso Not TypeOf item.SubItems(0) Is OLVListSubItem Then
                    ' The first cell is the item's own; it is replaced so renderers find the model value.
                    item.SubItems.RemoveAt(0)
                    item.SubItems.Insert(0, cells(0))
                End If
                item.ImageSelector = cells(0).ImageSelector
                SetItemImage(item, cells(0).ImageSelector)
                If Me.CheckBoxes Then item.SetCheckStateQuiet(GetCheckState(model))
            Finally
                _suppressCheck -= 1
            End Try
        End Sub

        Private Sub SetItemImage(ByVal item As OLVListItem, ByVal selector As Object)
            If selector Is Nothing OrElse TypeOf selector Is DBNull Then
                item.ImageIndex = -1
            ElseIf TypeOf selector Is String Then
                item.ImageKey = DirectCast(selector, String)
            ElseIf TypeOf selector Is Image Then
                Dim img As Image = DirectCast(selector, Image)
                If Me.SmallImageList Is Nothing Then
                    Me.SmallImageList = New ImageList() With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
                End If
                Dim key As String = Nothing
                If Not _imageKeys.TryGetValue(img, key) Then
                    key = "olv" & _imageKeys.Count.ToString()
                    _imageKeys(img) = key
                    Me.SmallImageList.Images.Add(key, img)
                End If
                item.ImageKey = key
            Else
                Try
                    item.ImageIndex = Convert.ToInt32(selector)
                Catch ex As Exception
                    item.ImageIndex = -1
                End Try
            End If
        End Sub

        ''' <summary>Lets the row formatter and the FormatRow handlers colour a row.</summary>
        Private Sub PostProcessRow(ByVal item As OLVListItem)
            If Me.RowFormatter IsNot Nothing Then Me.RowFormatter.Invoke(item)
            RaiseEvent FormatRow(Me, New FormatRowEventArgs() With {.Item = item})
        End Sub

        Public Event FormatRow As EventHandler(Of FormatRowEventArgs)

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property RowFormatter As RowFormatterDelegate

#End Region

#Region "Filtering"

        ''' <summary>Filter on the model objects.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ModelFilter As IModelFilter
            Get
                Return _modelFilter
            End Get
            Set(ByVal value As IModelFilter)
                _modelFilter = value
                BuildList(True)
            End Set
        End Property

        ''' <summary>
        ''' This class only stores UseFiltering. BuildList applies ModelFilter whatever it holds,
        ''' while in the library's ObjectListView a filter takes effect only while UseFiltering is
        ''' true.
        ''' </summary>
        Public Property UseFiltering As Boolean

#End Region

#Region "Sorting"

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property PrimarySortColumn As OLVColumn
        Public Property PrimarySortOrder As SortOrder = SortOrder.None
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SecondarySortColumn As OLVColumn
        Public Property SecondarySortOrder As SortOrder = SortOrder.None
        ''' <summary>
        ''' This class only stores TintSortColumn and SelectedColumnTint. The library's
        ''' ObjectListView uses them to tint the background of the sort column.
        ''' </summary>
        Public Property TintSortColumn As Boolean
        ''' <summary>Whether the rows inside each group keep the order of the sort columns (else the models' order).</summary>
        Public Property SortGroupItemsByPrimaryColumn As Boolean = True
        Public Property SelectedColumnTint As Color = Color.Empty

        ''' <summary>A click on a sortable header sorts by it, the second click the other way.</summary>
        Protected Overrides Sub OnColumnClick(ByVal e As ColumnClickEventArgs)
            MyBase.OnColumnClick(e)
            Dim c As OLVColumn = GetColumn(e.Column)
            If c Is Nothing OrElse Not c.Sortable Then Return
            Dim order As SortOrder = SortOrder.Ascending
            If c Is Me.PrimarySortColumn AndAlso Me.PrimarySortOrder = SortOrder.Ascending Then order = SortOrder.Descending
            Me.PrimarySortColumn = c
            Me.PrimarySortOrder = order
            BuildList(True)
        End Sub

        Private Sub SortModels(ByVal models As List(Of Object))
            If Me.PrimarySortColumn Is Nothing OrElse Me.PrimarySortOrder = SortOrder.None Then Return
            Dim c1 As OLVColumn = Me.PrimarySortColumn, o1 As SortOrder = Me.PrimarySortOrder
            Dim c2 As OLVColumn = Me.SecondarySortColumn, o2 As SortOrder = Me.SecondarySortOrder
            Dim keyed As New List(Of KeyValuePair(Of Object, Integer))()
            For i As Integer = 0 To models.Count - 1
                keyed.Add(New KeyValuePair(Of Object, Integer)(models(i), i))
            Next
            keyed.Sort(Function(a, b)
                           Dim r As Integer = CompareValues(SafeValue(c1, a.Key), SafeValue(c1, b.Key))
                           If o1 = SortOrder.Descending Then r = -r
                           If r = 0 AndAlso c2 IsNot Nothing AndAlso o2 <> SortOrder.None Then
                               r = CompareValues(SafeValue(c2, a.Key), SafeValue(c2, b.Key))
                               If o2 = SortOrder.Descending Then r = -r
                           End If
                           If r = 0 Then r = a.Value.CompareTo(b.Value)
                           Return r
                       End Function)
            models.Clear()
            For Each kv As KeyValuePair(Of Object, Integer) In keyed
                models.Add(kv.Key)
            Next
        End Sub

        Private Shared Function SafeValue(ByVal c As OLVColumn, ByVal model As Object) As Object
            Try
                Return c.GetValue(model)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>Orders two cell values: empty first, then by their own order, else by text.</summary>
        Private Shared Function CompareValues(ByVal x As Object, ByVal y As Object) As Integer
            Dim xEmpty As Boolean = x Is Nothing OrElse TypeOf x Is DBNull
            Dim yEmpty As Boolean = y Is Nothing OrElse TypeOf y Is DBNull
            If xEmpty AndAlso yEmpty Then Return 0
            If xEmpty Then Return -1
            If yEmpty Then Return 1
            If TypeOf x Is String AndAlso TypeOf y Is String Then Return String.Compare(DirectCast(x, String), DirectCast(y, String), StringComparison.CurrentCultureIgnoreCase)
            If TypeOf x Is IComparable AndAlso x.GetType() Is y.GetType() Then Return DirectCast(x, IComparable).CompareTo(y)
            If TypeOf x Is IComparable Then
                Try
                    Return DirectCast(x, IComparable).CompareTo(Convert.ChangeType(y, x.GetType()))
                Catch ex As Exception
                End Try
            End If
            Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

#End Region

#Region "Groups"

        ''' <summary>
        ''' This class only stores these three. The library's ObjectListView uses them for group
        ''' title images, for groups the user can collapse and for the gap between groups.
        ''' </summary>
        Public Property GroupImageList As ImageList
        Public Property HasCollapsibleGroups As Boolean = True
        Public Property SpaceBetweenGroups As Integer

        ''' <summary>The groups of the last build.</summary>
        <Browsable(False)>
        Public ReadOnly Property OLVGroups As IList(Of OLVGroup)
            Get
                Return _groups
            End Get
        End Property

        Public Event AfterCreatingGroups As EventHandler(Of CreateGroupsEventArgs)

        ''' <summary>Puts the rows in groups by the sort column (else the first column), in its order.</summary>
        Private Sub MakeGroups(ByVal rows As List(Of OLVListItem))
            Dim groupBy As OLVColumn = Me.PrimarySortColumn
            If groupBy Is Nothing OrElse Not groupBy.Groupable OrElse Not Me.Columns.Contains(groupBy) Then groupBy = GetColumn(0)
            If groupBy Is Nothing Then Return
            Dim descending As Boolean = groupBy Is Me.PrimarySortColumn AndAlso Me.PrimarySortOrder = SortOrder.Descending

            Dim byKey As New Dictionary(Of Object, OLVGroup)()
            Dim list As New List(Of OLVGroup)()
            Dim nullKey As New Object()
            For Each item As OLVListItem In rows
                Dim key As Object = Nothing
                Try
                    key = groupBy.GetGroupKey(item.RowObject)
                Catch ex As Exception
                End Try
                Dim k As Object = If(key, nullKey)
                Dim g As OLVGroup = Nothing
                If Not byKey.TryGetValue(k, g) Then
                    g = New OLVGroup(key, groupBy.ConvertGroupKeyToTitle(key))
                    byKey(k) = g
                    list.Add(g)
                End If
                g.Items.Add(item)
            Next
            list.Sort(Function(a, b) If(descending, -1, 1) * CompareValues(a.Key, b.Key))

            For Each g As OLVGroup In list
                Dim fmt As String = If(g.Items.Count = 1, groupBy.GroupWithItemCountSingularFormat, groupBy.GroupWithItemCountFormat)
                If Not String.IsNullOrEmpty(fmt) Then g.ListViewGroup.Header = String.Format(fmt, g.ListViewGroup.Header, g.Items.Count)
                Me.Groups.Add(g.ListViewGroup)
                For Each item As OLVListItem In g.Items
                    item.Group = g.ListViewGroup
                Next
            Next
            _groups = list
            RaiseEvent AfterCreatingGroups(Me, New CreateGroupsEventArgs(New GroupingParameters(groupBy)))
        End Sub

#End Region

#Region "Selection"

        Public Event SelectionChanged As EventHandler

        ''' <summary>SelectionChanged comes once after a run of selection changes.</summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _selectionPending Then Return
            If Me.IsHandleCreated Then
                _selectionPending = True
                Me.BeginInvoke(New MethodInvoker(AddressOf RaiseSelectionChanged))
            Else
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub RaiseSelectionChanged()
            _selectionPending = False
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The model of the (first) selected row.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedObject As Object
            Get
                Dim item As OLVListItem = Me.SelectedItem
                Return If(item Is Nothing, Nothing, item.RowObject)
            End Get
            Set(ByVal value As Object)
                Me.SelectedItem = ModelToItem(value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedObjects As IList
            Get
                Dim l As New ArrayList()
                For Each item As ListViewItem In Me.SelectedItems
                    If TypeOf item Is OLVListItem Then l.Add(DirectCast(item, OLVListItem).RowObject)
                Next
                Return l
            End Get
            Set(ByVal value As IList)
                DeselectAll()
                If value Is Nothing Then Return
                For Each o As Object In value
                    Dim item As OLVListItem = ModelToItem(o)
                    If item IsNot Nothing Then item.Selected = True
                Next
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedItem As OLVListItem
            Get
                If Me.SelectedIndices.Count = 0 Then Return Nothing
                Return TryCast(Me.Items(Me.SelectedIndices(0)), OLVListItem)
            End Get
            Set(ByVal value As OLVListItem)
                If value IsNot Nothing AndAlso value.Selected AndAlso Me.SelectedIndices.Count = 1 Then Return
                DeselectAll()
                If value IsNot Nothing Then
                    value.Selected = True
                    value.Focused = True
                    value.EnsureVisible()
                End If
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedIndex As Integer
            Get
                If Me.SelectedIndices.Count = 0 Then Return -1
                Return Me.SelectedIndices(0)
            End Get
            Set(ByVal value As Integer)
                Me.SelectedItem = GetItem(value)
            End Set
        End Property

        ''' <summary>Unselects every row, as .NET's SelectedItems.Clear does also before the list has a handle (Mono's then does nothing).</summary>
        Friend Sub DeselectAll()
            For Each item As ListViewItem In Me.Items
                If item.Selected Then item.Selected = False
            Next
        End Sub

        Public Sub SelectAll()
            For Each item As ListViewItem In Me.Items
                item.Selected = True
            Next
        End Sub

        ''' <summary>
        ''' This class only stores UseCustomSelectionColors, and the two OrDefault properties below
        ''' give a set colour whether it is true or not. In the library's ObjectListView the custom
        ''' highlight colours apply only while it is true.
        ''' </summary>
        Public Property UseCustomSelectionColors As Boolean
        Public Property HighlightBackgroundColor As Color = Color.Empty
        Public Property HighlightForegroundColor As Color = Color.Empty
        Public Property UnfocusedHighlightBackgroundColor As Color = Color.Empty

        Friend ReadOnly Property HighlightBackgroundColorOrDefault As Color
            Get
                If Not Me.Focused AndAlso Not Me.UnfocusedHighlightBackgroundColor.IsEmpty Then Return Me.UnfocusedHighlightBackgroundColor
                Return If(Me.HighlightBackgroundColor.IsEmpty, SystemColors.Highlight, Me.HighlightBackgroundColor)
            End Get
        End Property

        Friend ReadOnly Property HighlightForegroundColorOrDefault As Color
            Get
                Return If(Me.HighlightForegroundColor.IsEmpty, SystemColors.HighlightText, Me.HighlightForegroundColor)
            End Get
        End Property

#End Region

#Region "Check boxes"

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CheckStateGetter As CheckStateGetterDelegate
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CheckStatePutter As CheckStatePutterDelegate

        ''' <summary>The check state of a model: from the getter, or what was set before.</summary>
        Private Function GetCheckState(ByVal model As Object) As CheckState
            If Me.CheckStateGetter IsNot Nothing Then Return Me.CheckStateGetter(model)
            Dim cs As CheckState = CheckState.Unchecked
            If model IsNot Nothing Then _checkStates.TryGetValue(model, cs)
            Return cs
        End Function

        ''' <summary>Stores a model's check state (through the putter) and gives the state to show.</summary>
        Private Function PutCheckState(ByVal model As Object, ByVal value As CheckState) As CheckState
            If Me.CheckStatePutter IsNot Nothing Then value = Me.CheckStatePutter(model, value)
            If model IsNot Nothing Then _checkStates(model) = value
            Return value
        End Function

        Friend Sub SetItemCheckState(ByVal item As OLVListItem, ByVal value As CheckState)
            _suppressCheck += 1
            Try
                item.SetCheckStateQuiet(PutCheckState(item.RowObject, value))
            Finally
                _suppressCheck -= 1
            End Try
        End Sub

        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            If _suppressCheck = 0 Then
                Dim item As OLVListItem = GetItem(ice.Index)
                If item IsNot Nothing Then ice.NewValue = PutCheckState(item.RowObject, ice.NewValue)
            End If
            MyBase.OnItemCheck(ice)
        End Sub

        ''' <summary>The models whose rows are checked.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CheckedObjects As IList
            Get
                ' CheckedObjects has only a getter here. In the library's ObjectListView it can
                ' also be set, which checks exactly the given models.
                Dim l As New ArrayList()
                If Not Me.CheckBoxes Then Return l
                For Each item As ListViewItem In Me.Items
                    Dim olvi As OLVListItem = TryCast(item, OLVListItem)
                    If olvi IsNot Nothing AndAlso olvi.CheckState = CheckState.Checked Then l.Add(olvi.RowObject)
                Next
                Return l
            End Get
        End Property

#End Region

#Region "Image lists"

        ''' <summary>The ListView's own small image list.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property BaseSmallImageList As ImageList
            Get
                Return MyBase.SmallImageList
            End Get
            Set(ByVal value As ImageList)
                MyBase.SmallImageList = value
            End Set
        End Property

#End Region

#Region "Hit test, clicks and keys"

        ''' <summary>Which row and cell lie under a client point.</summary>
        Friend Function OlvHitTest(ByVal x As Integer, ByVal y As Integer) As OlvListViewHitTestInfo
            Dim hti As ListViewHitTestInfo = Nothing
            Try
                hti = Me.HitTest(x, y)
            Catch ex As Exception
            End Try
            Dim item As OLVListItem = If(hti Is Nothing, Nothing, TryCast(hti.Item, OLVListItem))
            Dim col As Integer = -1
            If item IsNot Nothing Then
                If hti.SubItem IsNot Nothing Then col = item.SubItems.IndexOf(hti.SubItem)
                If col < 0 Then col = ColumnAtX(x)
                If col < 0 AndAlso Me.View <> View.Details Then col = 0
            End If
            Dim result As New OlvListViewHitTestInfo(Me, item, col)
            Dim c As OLVColumn = result.Column
            If c IsNot Nothing AndAlso c.Renderer IsNot Nothing AndAlso item IsNot Nothing Then c.Renderer.HitTest(result, x, y)
            Return result
        End Function

        Private Function ColumnAtX(ByVal x As Integer) As Integer
            Dim left As Integer = 0
            For Each c As OLVColumn In ColumnsInDisplayOrder()
                If x >= left AndAlso x < left + c.Width Then Return c.Index
                left += c.Width
            Next
            Return -1
        End Function

        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellRightClick As EventHandler(Of CellRightClickEventArgs)

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim args As New CellClickEventArgs() With {.ClickCount = 1}
            args.Fill(OlvHitTest(e.X, e.Y))
            RaiseEvent CellClick(Me, args)
            If Not args.Handled AndAlso Me.CellEditActivation = CellEditActivateMode.SingleClick AndAlso args.Item IsNot Nothing AndAlso args.Item.Selected Then
                StartCellEdit(args.Item, args.ColumnIndex)
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim args As New CellClickEventArgs() With {.ClickCount = 2}
            args.Fill(OlvHitTest(e.X, e.Y))
            RaiseEvent CellClick(Me, args)
            If Not args.Handled AndAlso Me.CellEditActivation = CellEditActivateMode.DoubleClick AndAlso args.Item IsNot Nothing Then
                StartCellEdit(args.Item, args.ColumnIndex)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Right Then Return
            Dim args As New CellRightClickEventArgs()
            args.Fill(OlvHitTest(e.X, e.Y))
            RaiseEvent CellRightClick(Me, args)
            If Not args.Handled AndAlso args.MenuStrip IsNot Nothing Then args.MenuStrip.Show(Me, e.Location)
        End Sub

        Public Property SelectAllOnControlA As Boolean = True
        Public Property CopySelectionOnControlC As Boolean = True

        ''' <summary>Puts the selected rows on the clipboard, one line each, cells separated by tabs.</summary>
        Public Sub CopySelectionToClipboard()
            ' Only tab-separated text goes on the clipboard here. The library's ObjectListView
            ' also puts an HTML form of the selected rows on it.
            If Me.SelectedIndices.Count = 0 Then Return
            Dim sb As New Text.StringBuilder()
            For Each i As Integer In Me.SelectedIndices
                Dim item As ListViewItem = Me.Items(i)
                Dim cells As New List(Of String)()
                For Each c As OLVColumn In ColumnsInDisplayOrder()
                    cells.Add(If(c.Index < item.SubItems.Count, item.SubItems(c.Index).Text, String.Empty))
                Next
                If cells.Count = 0 Then cells.Add(item.Text)
                sb.AppendLine(String.Join(vbTab, cells))
            Next
            Try
                Clipboard.SetText(sb.ToString())
            Catch ex As Exception
            End Try
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.Control AndAlso e.KeyCode = Keys.A AndAlso Me.SelectAllOnControlA AndAlso Me.MultiSelect Then
                SelectAll()
                e.Handled = True
                Return
            End If
            If e.Control AndAlso e.KeyCode = Keys.C AndAlso Me.CopySelectionOnControlC Then
                CopySelectionToClipboard()
                e.Handled = True
                Return
            End If
            If e.KeyCode = Keys.F2 AndAlso Me.CellEditActivation <> CellEditActivateMode.None AndAlso Me.SelectedItem IsNot Nothing Then
                For i As Integer = 0 To Me.Columns.Count - 1
                    Dim c As OLVColumn = GetColumn(i)
                    If c IsNot Nothing AndAlso c.IsEditable Then
                        StartCellEdit(Me.SelectedItem, i)
                        Exit For
                    End If
                Next
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

#End Region

#Region "Tool tips"

        ''' <summary>
        ''' This class raises tips for cells only. The library's ObjectListView also raises
        ''' HeaderToolTipShowing for the column headers.
        ''' </summary>
        Public Event CellToolTipShowing As EventHandler(Of ToolTipShowingEventArgs)

        Protected Overridable Sub OnCellToolTip(ByVal args As ToolTipShowingEventArgs)
            RaiseEvent CellToolTipShowing(Me, args)
        End Sub

        ''' <summary>When the pointer reaches another cell, asks OnCellToolTip for its tip and shows it.</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hti As OlvListViewHitTestInfo = OlvHitTest(e.X, e.Y)
            If _tipCell IsNot Nothing AndAlso hti.Item Is _tipCell.Item AndAlso hti.ColumnIndex = _tipCell.ColumnIndex Then Return
            _tipCell = hti
            If _toolTip Is Nothing Then _toolTip = New ToolTip()
            _toolTip.Hide(Me)
            If hti.Item Is Nothing Then Return
            Dim args As New ToolTipShowingEventArgs()
            args.Fill(hti)
            If hti.Column IsNot Nothing Then args.Text = hti.Column.ToolTipText
            OnCellToolTip(args)
            If args.Handled OrElse String.IsNullOrEmpty(args.Text) Then Return
            _toolTip.ToolTipTitle = If(args.Title, String.Empty)
            _toolTip.Show(args.Text, Me, e.X + 12, e.Y + 16, 5000)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _tipCell = Nothing
            If _toolTip IsNot Nothing Then _toolTip.Hide(Me)
        End Sub

#End Region

#Region "Cell editing"

        Public Property CellEditActivation As CellEditActivateMode = CellEditActivateMode.None

        Public Event CellEditStarting As EventHandler(Of CellEditEventArgs)
        ''' <summary>
        ''' This class declares only the Starting and Finishing events. The library's ObjectListView
        ''' also raises CellEditValidating before the value is accepted and CellEditFinished after
        ''' it is written.
        ''' </summary>
        Public Event CellEditFinishing As EventHandler(Of CellEditEventArgs)

        <Browsable(False)>
        Public ReadOnly Property IsCellEditing As Boolean
            Get
                Return _editor IsNot Nothing
            End Get
        End Property

        ''' <summary>Puts an editor over a cell (TextBox, CheckBox or DateTimePicker as the value asks).</summary>
        Private Sub StartCellEdit(ByVal item As OLVListItem, ByVal subItemIndex As Integer)
            If item Is Nothing Then Return
            Dim col As OLVColumn = GetColumn(subItemIndex)
            If col Is Nothing OrElse Not col.IsEditable Then Return
            If Me.IsCellEditing Then FinishCellEdit()
            item.EnsureVisible()
            Dim r As Rectangle = item.GetSubItemBounds(subItemIndex)
            Dim value As Object = col.GetValue(item.RowObject)
            If col.DataType IsNot Nothing AndAlso (value Is Nothing OrElse TypeOf value Is DBNull) Then
                If col.DataType Is GetType(Boolean) Then value = False
                If col.DataType Is GetType(DateTime) Then value = DateTime.Today
            End If
            Dim editor As Control
            ' Unless a CellEditStarting handler swaps the control, only these three editor kinds
            ' are made here. The library's ObjectListView picks its editor from its EditorRegistry
            ' by the value's type, for example an up-down control for integers.
            If TypeOf value Is Boolean Then
                editor = New CheckBox() With {.Checked = CBool(value), .BackColor = Me.BackColor}
            ElseIf TypeOf value Is DateTime Then
                editor = New DateTimePicker() With {.Value = CDate(value), .Format = DateTimePickerFormat.Short}
            Else
                editor = New TextBox() With {.Text = col.ValueToString(value), .BorderStyle = BorderStyle.FixedSingle}
            End If
            editor.Bounds = r
            editor.Font = Me.Font
            Dim args As New CellEditEventArgs(col, editor, r, item)
            RaiseEvent CellEditStarting(Me, args)
            If args.Control IsNot editor Then editor.Dispose()
            If args.Cancel OrElse args.Control Is Nothing Then
                If args.Control IsNot Nothing AndAlso Not args.Control.IsDisposed Then args.Control.Dispose()
                Return
            End If
            _editArgs = args
            _editor = args.Control
            If _editor.Bounds.IsEmpty Then _editor.Bounds = r
            AddHandler _editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler _editor.Leave, AddressOf Editor_Leave
            Me.Controls.Add(_editor)
            _editor.BringToFront()
            _editor.Focus()
            If TypeOf _editor Is TextBox Then DirectCast(_editor, TextBox).SelectAll()
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    FinishCellEdit()
                Case Keys.Escape
                    e.Handled = True
                    CancelCellEdit()
            End Select
        End Sub

        Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
            If Me.IsCellEditing Then FinishCellEdit()
        End Sub

        ''' <summary>The value an editor holds, converted to the column's type.</summary>
        Private Shared Function EditorValue(ByVal c As Control, ByVal original As Object, ByVal dataType As Type) As Object
            If TypeOf c Is CheckBox Then Return DirectCast(c, CheckBox).Checked
            If TypeOf c Is DateTimePicker Then Return DirectCast(c, DateTimePicker).Value
            If TypeOf c Is NumericUpDown Then Return DirectCast(c, NumericUpDown).Value
            If TypeOf c Is ComboBox Then
                Dim cb As ComboBox = DirectCast(c, ComboBox)
                If cb.SelectedValue IsNot Nothing Then Return cb.SelectedValue
                If cb.SelectedItem IsNot Nothing Then Return cb.SelectedItem
                Return cb.Text
            End If
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(c).Find("Value", False)
            If pd IsNot Nothing Then Return pd.GetValue(c)
            Dim txt As String = c.Text
            Dim t As Type = dataType
            If t Is Nothing AndAlso original IsNot Nothing AndAlso Not TypeOf original Is DBNull Then t = original.GetType()
            If t IsNot Nothing AndAlso t IsNot GetType(String) Then
                Try
                    If String.IsNullOrEmpty(txt) Then Return Nothing
                    Return Convert.ChangeType(txt, If(Nullable.GetUnderlyingType(t), t))
                Catch ex As Exception
                End Try
            End If
            Return txt
        End Function

        ''' <summary>Ends the edit: CellEditFinishing may cancel, else the value is written to the model.</summary>
        Public Overridable Sub FinishCellEdit()
            If Not Me.IsCellEditing Then Return
            Dim args As CellEditEventArgs = _editArgs
            args.NewValue = EditorValue(_editor, args.Value, args.Column.DataType)
            RaiseEvent CellEditFinishing(Me, args)
            If Not args.Cancel Then
                Try
                    args.Column.PutValue(args.RowObject, args.NewValue)
                Catch ex As Exception
                End Try
            End If
            CloseEditor(args)
        End Sub

        Private Sub CancelCellEdit()
            If Not Me.IsCellEditing Then Return
            Dim args As CellEditEventArgs = _editArgs
            args.NewValue = args.Value
            args.Cancel = True
            RaiseEvent CellEditFinishing(Me, args)
            CloseEditor(args)
        End Sub

        Private Sub CloseEditor(ByVal args As CellEditEventArgs)
            Dim ed As Control = _editor
            _editor = Nothing
            _editArgs = Nothing
            RemoveHandler ed.KeyDown, AddressOf Editor_KeyDown
            RemoveHandler ed.Leave, AddressOf Editor_Leave
            Me.Controls.Remove(ed)
            ed.Dispose()
            If args.ListViewItem IsNot Nothing AndAlso args.ListViewItem.ListView Is Me Then RefreshItem(args.ListViewItem)
            If Me.CanFocus Then Me.Focus()
        End Sub

#End Region

#Region "Drawing"

        ''' <summary>An image drawn over the rows.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OverlayImage As New ImageOverlay()
        ''' <summary>Draws the rows in views other than Details (the list must be OwnerDraw).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ItemRenderer As AbstractRenderer
        ''' <summary>
        ''' This class only stores these six flags, so it draws no sort arrows, filter icons,
        ''' hot-row highlight or explorer theme itself. The library's ObjectListView draws those
        ''' from them.
        ''' </summary>
        Public Property ShowHeaderInAllViews As Boolean = True
        Public Property HeaderUsesThemes As Boolean = True
        Public Property ShowSortIndicators As Boolean = True
        Public Property UseExplorerTheme As Boolean
        Public Property UseFilterIndicator As Boolean
        Public Property UseHotItem As Boolean

        ''' <summary>Text shown over the list while it has no rows.</summary>
        Public Property EmptyListMsg As String
            Get
                Return Me.OverlayText.Text
            End Get
            Set(ByVal value As String)
                Me.OverlayText.Text = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>The text drawn over an empty list.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OverlayText As TextOverlay
            Get
                If _overlayText Is Nothing Then _overlayText = New TextOverlay()
                Return _overlayText
            End Get
        End Property

        ''' <summary>Height of the rows (applied through the small image list's height).</summary>
        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(ByVal value As Integer)
                _rowHeight = value
                If value <= 0 Then Return
                If MyBase.SmallImageList Is Nothing Then
                    MyBase.SmallImageList = New ImageList() With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(1, Math.Min(256, value))}
                ElseIf MyBase.SmallImageList.Images.Count = 0 Then
                    MyBase.SmallImageList.ImageSize = New Size(MyBase.SmallImageList.ImageSize.Width, Math.Min(256, value))
                End If
            End Set
        End Property

        ''' <summary>After the list paints: the overlay image, and the empty-list text when there are no rows.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg <> &HF Then Return
            Dim emptyText As Boolean = Me.Items.Count = 0 AndAlso _overlayText IsNot Nothing AndAlso Not String.IsNullOrEmpty(_overlayText.Text)
            If Not emptyText AndAlso (Me.OverlayImage Is Nothing OrElse Me.OverlayImage.Image Is Nothing) Then Return
            Using g As Graphics = Me.CreateGraphics()
                If emptyText Then _overlayText.Draw(Me, g, Me.ClientRectangle)
                If Me.OverlayImage IsNot Nothing Then Me.OverlayImage.DrawImage(g, Me.ClientRectangle)
            End Using
        End Sub

        Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawColumnHeader(e)
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
            If Me.View = View.Details Then
                e.DrawDefault = False
            Else
                Dim item As OLVListItem = TryCast(e.Item, OLVListItem)
                Dim c As OLVColumn = GetColumn(0)
                Dim r As AbstractRenderer = If(Me.ItemRenderer, If(c Is Nothing, Nothing, c.Renderer))
                e.DrawDefault = item Is Nothing OrElse r Is Nothing OrElse Not r.RenderItem(e, e.Graphics, e.Bounds, item.RowObject)
            End If
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
            Dim item As OLVListItem = TryCast(e.Item, OLVListItem)
            Dim c As OLVColumn = GetColumn(e.ColumnIndex)
            Dim r As AbstractRenderer = If(c Is Nothing, Nothing, c.Renderer)
            If item Is Nothing OrElse r Is Nothing Then
                e.DrawDefault = True
            Else
                Dim done As Boolean = False
                Try
                    done = r.RenderSubItem(e, e.Graphics, e.Bounds, item.RowObject)
                Catch ex As Exception
                    done = False
                End Try
                e.DrawDefault = Not done
            End If
            MyBase.OnDrawSubItem(e)
        End Sub

#End Region

#Region "Drag and drop"

        ''' <summary>Lets the selected models be dragged out of the list.</summary>
        Public Property IsSimpleDragSource As Boolean

        ''' <summary>Lets models be dropped on the list (ModelCanDrop and ModelDropped decide).</summary>
        Public Property IsSimpleDropSink As Boolean
            Get
                Return _simpleDropSink
            End Get
            Set(ByVal value As Boolean)
                _simpleDropSink = value
                If value Then Me.AllowDrop = True
            End Set
        End Property

        Public Event ModelCanDrop As EventHandler(Of ModelDropEventArgs)
        Public Event ModelDropped As EventHandler(Of ModelDropEventArgs)

        Protected Overrides Sub OnItemDrag(ByVal e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            If Not Me.IsSimpleDragSource Then Return
            Dim models As IList = Me.SelectedObjects
            If models.Count = 0 Then Return
            Dim data As New DataObject()
            data.SetData(DragFormat, New DraggedModels(Me, models))
            Dim txt As New Text.StringBuilder()
            For Each o As Object In models
                Dim item As OLVListItem = ModelToItem(o)
                If item IsNot Nothing Then txt.AppendLine(item.Text)
            Next
            data.SetText(txt.ToString())
            Me.DoDragDrop(data, DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link)
        End Sub

        Private Function MakeDropArgs(ByVal e As DragEventArgs) As ModelDropEventArgs
            If Not e.Data.GetDataPresent(DragFormat) Then Return Nothing
            Dim dragged As DraggedModels = TryCast(e.Data.GetData(DragFormat), DraggedModels)
            If dragged Is Nothing Then Return Nothing
            ' Only the source list, the dragged models and the effect are filled in. The library's
            ' SimpleDropSink also tells handlers the row and place under the pointer.
            Return New ModelDropEventArgs() With {.SourceListView = dragged.Source, .SourceModels = dragged.Models, .Effect = DragDropEffects.None}
        End Function

        Protected Overrides Sub OnDragEnter(ByVal drgevent As DragEventArgs)
            MyBase.OnDragEnter(drgevent)
            OnDragOver(drgevent)
        End Sub

        Protected Overrides Sub OnDragOver(ByVal drgevent As DragEventArgs)
            MyBase.OnDragOver(drgevent)
            If Not Me.IsSimpleDropSink Then Return
            Dim args As ModelDropEventArgs = MakeDropArgs(drgevent)
            If args Is Nothing Then
                drgevent.Effect = DragDropEffects.None
                Return
            End If
            RaiseEvent ModelCanDrop(Me, args)
            drgevent.Effect = args.Effect And drgevent.AllowedEffect
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal drgevent As DragEventArgs)
            MyBase.OnDragDrop(drgevent)
            If Not Me.IsSimpleDropSink Then Return
            Dim args As ModelDropEventArgs = MakeDropArgs(drgevent)
            If args Is Nothing Then Return
            args.Effect = drgevent.Effect
            RaiseEvent ModelDropped(Me, args)
        End Sub

        ''' <summary>What a drag out of an ObjectListView carries.</summary>
        Private Class DraggedModels
            Public ReadOnly Source As ObjectListView
            Public ReadOnly Models As IList
            Public Sub New(ByVal source As ObjectListView, ByVal models As IList)
                Me.Source = source
                Me.Models = models
            End Sub
        End Class

#End Region

#Region "Menus and labels"

        ''' <summary>
        ''' This class only stores these settings and labels, and no header right-click menu is
        ''' built from them here. The library's ObjectListView uses them to offer sort, group,
        ''' filter and column-choosing commands on a right click of the header.
        ''' </summary>
        Public Property ShowCommandMenuOnRightClick As Boolean
        Public Property ShowFilterMenuOnRightClick As Boolean = True
        Public Property SelectColumnsOnRightClickBehaviour As ColumnSelectBehaviour = ColumnSelectBehaviour.InlineMenu
        Public Property MenuLabelColumns As String = "Columns"
        Public Property MenuLabelGroupBy As String = "Group by '{0}'"
        Public Property MenuLabelLockGroupingOn As String = "Lock grouping on '{0}'"
        Public Property MenuLabelSelectColumns As String = "Select Columns..."
        Public Property MenuLabelSortAscending As String = "Sort ascending by '{0}'"
        Public Property MenuLabelSortDescending As String = "Sort descending by '{0}'"
        Public Property MenuLabelTurnOffGroups As String = "Turn off groups"
        Public Property MenuLabelUnlockGroupingOn As String = "Unlock grouping from '{0}'"
        Public Property MenuLabelUnsort As String = "Unsort"

#End Region

    End Class

End Namespace

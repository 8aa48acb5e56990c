' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' An ObjectListView whose rows come from a data source (DataSet/DataTable/DataView/BindingSource/IList)
' through the form's binding context, so the current row follows the list's selection.

Imports System.ComponentModel

Namespace BrightIdeasSoftware

    Public Class DataListView
        Inherits ObjectListView

        Private _dataSource As Object
        Private _dataMember As String = String.Empty
        Private _cm As CurrencyManager
        Private _bindingList As IBindingList
        Private _syncing As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Whether columns are made from the source's fields when the list has none.</summary>
        Public Property AutoGenerateColumns As Boolean = True

        <Category("Data"), AttributeProvider(GetType(IListSource)), RefreshProperties(RefreshProperties.Repaint)>
        Public Overridable Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                RebindDataSource(True)
            End Set
        End Property

        <Category("Data"), DefaultValue("")>
        Public Overridable Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(ByVal value As String)
                If _dataMember <> If(value, String.Empty) Then
                    _dataMember = If(value, String.Empty)
                    RebindDataSource(True)
                End If
            End Set
        End Property

        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
            MyBase.OnBindingContextChanged(e)
            RebindDataSource(False)
        End Sub

        Protected Overrides Sub OnParentBindingContextChanged(ByVal e As EventArgs)
            MyBase.OnParentBindingContextChanged(e)
            RebindDataSource(False)
        End Sub

        ''' <summary>Connects to the source's currency manager and remakes the rows.</summary>
        Private Sub RebindDataSource(ByVal forceDataInitialization As Boolean)
            Dim cm As CurrencyManager = Nothing
            If _dataSource IsNot Nothing AndAlso Me.BindingContext IsNot Nothing Then
                Try
                    cm = TryCast(Me.BindingContext(_dataSource, _dataMember), CurrencyManager)
                Catch ex As ArgumentException
                    cm = Nothing
                End Try
            End If
            If cm IsNot _cm Then
                If _cm IsNot Nothing Then
                    RemoveHandler _cm.ListChanged, AddressOf CurrencyManager_ListChanged
                    RemoveHandler _cm.PositionChanged, AddressOf CurrencyManager_PositionChanged
                    RemoveHandler _cm.MetaDataChanged, AddressOf CurrencyManager_MetaDataChanged
                End If
                _cm = cm
                If _cm IsNot Nothing Then
                    AddHandler _cm.ListChanged, AddressOf CurrencyManager_ListChanged
                    AddHandler _cm.PositionChanged, AddressOf CurrencyManager_PositionChanged
                    AddHandler _cm.MetaDataChanged, AddressOf CurrencyManager_MetaDataChanged
                End If
                forceDataInitialization = True
            End If
            If forceDataInitialization Then InitializeDataSource()
        End Sub

        Private Sub InitializeDataSource()
            If Me.AutoGenerateColumns AndAlso Me.AllColumns.Count = 0 Then CreateColumnsFromSource()
            BuildList(True)
            SyncSelectionToPosition()
        End Sub

        ''' <summary>The rows of the source.</summary>
        Friend Overrides Function GetModelObjects() As IEnumerable
            If _dataSource Is Nothing Then Return MyBase.GetModelObjects()
            If _cm IsNot Nothing Then Return _cm.List
            Try
                Return TryCast(ListBindingHelper.GetList(_dataSource, _dataMember), IEnumerable)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Public Overrides Property Objects As IEnumerable
            Get
                If _dataSource Is Nothing Then Return MyBase.Objects
                Dim l As New ArrayList()
                Dim src As IEnumerable = GetModelObjects()
                If src IsNot Nothing Then
                    For Each o As Object In src
                        l.Add(o)
                    Next
                End If
                Return l
            End Get
            Set(ByVal value As IEnumerable)
                MyBase.Objects = value
            End Set
        End Property

        ''' <summary>One column per field of the source.</summary>
        Private Sub CreateColumnsFromSource()
            Dim props As PropertyDescriptorCollection = Nothing
            If _cm IsNot Nothing Then
                props = _cm.GetItemProperties()
            ElseIf _dataSource IsNot Nothing Then
                Try
                    ' The list of the member, then its item properties (Mono's overload that takes the member is not implemented)
                    props = ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(_dataSource, _dataMember))
                Catch ex As ArgumentException
                End Try
            End If
            If props Is Nothing OrElse props.Count = 0 Then Return
            For Each pd As PropertyDescriptor In props
                If GetType(IList).IsAssignableFrom(pd.PropertyType) Then Continue For
                Dim c As New OLVColumn(pd.DisplayName, pd.Name)
                c.IsEditable = Not pd.IsReadOnly
                Me.AllColumns.Add(c)
            Next
            RebuildColumns()
        End Sub

        Private Sub CurrencyManager_MetaDataChanged(ByVal sender As Object, ByVal e As EventArgs)
            InitializeDataSource()
        End Sub

        Private Sub CurrencyManager_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            Select Case e.ListChangedType
                Case ListChangedType.ItemChanged
                    ' One row changed: reread it, unless the change moves it out of the filter or order.
                    Dim item As OLVListItem = Nothing
                    If e.NewIndex >= 0 AndAlso e.NewIndex < _cm.List.Count Then item = ModelToItem(_cm.List(e.NewIndex))
                    If item IsNot Nothing AndAlso Me.PrimarySortColumn Is Nothing AndAlso Me.ModelFilter Is Nothing Then
                        RefreshItem(item)
                    Else
                        BuildList(True)
                    End If
                Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorChanged, ListChangedType.PropertyDescriptorDeleted
                    InitializeDataSource()
                Case Else
                    BuildList(True)
            End Select
        End Sub

        Private Sub CurrencyManager_PositionChanged(ByVal sender As Object, ByVal e As EventArgs)
            SyncSelectionToPosition()
        End Sub

        ''' <summary>Selects the source's current row.</summary>
        Private Sub SyncSelectionToPosition()
            If _cm Is Nothing OrElse _syncing Then Return
            If _cm.Position < 0 OrElse _cm.Position >= _cm.Count Then Return
            Dim current As Object = _cm.List(_cm.Position)
            Dim item As OLVListItem = ModelToItem(current)
            If item Is Nothing OrElse (item.Selected AndAlso Me.SelectedIndices.Count = 1) Then Return
            _syncing = True
            Try
                DeselectAll()
                item.Selected = True
                item.Focused = True
                ' Scrolled into view once shown: Mono's scroll of a list not yet on screen waits for an expose that
                ' never comes (a list bound while its window loads hung the program); and once laid out, for Mono
                ' scrolls a list bound while its window loads as if it had no height (its first rows hidden).
                If Me.Visible AndAlso Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(Sub() If Not Me.IsDisposed AndAlso item.ListView Is Me Then item.EnsureVisible()))
            Finally
                _syncing = False
            End Try
        End Sub

        ''' <summary>Moves the source's current row to the selected row.</summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _cm Is Nothing OrElse _syncing OrElse Me.SelectedIndices.Count <> 1 Then Return
            Dim item As OLVListItem = GetItem(Me.SelectedIndices(0))
            If item Is Nothing Then Return
            Dim i As Integer = _cm.List.IndexOf(item.RowObject)
            If i >= 0 AndAlso i <> _cm.Position Then
                _syncing = True
                Try
                    _cm.Position = i
                Finally
                    _syncing = False
                End Try
            End If
        End Sub

    End Class

End Namespace

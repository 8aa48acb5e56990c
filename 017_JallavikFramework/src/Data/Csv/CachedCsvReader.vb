' Exposes a CachedCsvReader's records to data-binding controls as a read-only list of string
' arrays, one array per record. Rows, counting, searching and sorting all go through the reader.
' Indexing moves the reader far enough to cache the requested record, while Count, Find and
' ApplySort first read the whole input. Sorting reorders the reader's own _records list in place,
' so indices handed out after ApplySort refer to sorted positions. Column metadata comes from the
' reader's field names through ITypedList, and members that would change the list throw
' NotSupportedException.
Namespace Jallavik.Framework.Data.Csv
Partial Public Class CachedCsvReader

#Region " Class CsvBindingList "
    ' Minimal implementation to be used with the DataGridView control.
    Private Class CsvBindingList
        Implements ComponentModel.IBindingList, ComponentModel.ITypedList, IList(Of String()), Collections.IList


#Region " Constructor "

        ''' <summary>
        ''' Keeps a reference to the reader rather than copying its data. _count starts at -1 to
        ''' mark the record count as not yet computed, and the sort direction defaults to ascending
        ''' with no sort property set.
        ''' </summary>
        Public Sub New(ByVal csv As CachedCsvReader)
            MyBase.New()
            Me._csv = csv
            Me._count = -1
            Me._direction = System.ComponentModel.ListSortDirection.Ascending
        End Sub

#End Region


#Region " IBindingList "


        ''' <summary>
        ''' Index hints are accepted and ignored, and RemoveIndex likewise does nothing; Find always
        ''' scans linearly.
        ''' </summary>
        Public Sub AddIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
        End Sub
        ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Only a CsvPropertyDescriptor, as built by GetItemProperties, can be passed here; any
        ''' other descriptor type fails the DirectCast.
        ''' </summary>
        Public Sub ApplySort(ByVal pdProperty As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
            _sort = DirectCast(pdProperty, CsvPropertyDescriptor)
            _direction = direction
            ' Every record must be cached before sorting, because the sort works on the in-memory
            ' _records list and would otherwise leave unread records out of place.
            _csv.ReadToEnd()
            ' The comparer receives the column position and the direction, so a descriptor with
            ' Index 2 and Descending sorts all cached records by their third field, largest first.
            _csv._records.Sort(New CsvRecordComparer(_sort.Index, _direction))
        End Sub
        ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
            Get
                Return _sort
            End Get
        End Property
        ''' <summary>
        ''' Returns the position of the first record whose field in the descriptor's column equals
        ''' the key converted with CStr, or -1 when none matches.
        ''' </summary>
        Public Function Find(ByVal pdProperty As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
            Dim i As Integer = (DirectCast(pdProperty, CsvPropertyDescriptor)).Index
            Dim x As String = CStr(key)
            ' Reading Count reads the whole input the first time, so the scan covers every record;
            ' with column values "A", "B", "C" and key "B" the loop stops at j = 1.
            Dim j As Integer = 0, c As Integer = Count
            While j < c AndAlso _csv(j, i) <> x : j += 1 : End While
            ' The loop only reaches c when no record matched.
            If j = c Then
                Find = -1
            Else
                Find = j
            End If
        End Function
        ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
            Get
                Return True
            End Get
        End Property
        ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
            Get
                Return (_sort IsNot Nothing)
            End Get
        End Property
        ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
            Get
                Return False
            End Get
        End Property
        ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
            Get
                Return True
            End Get
        End Property
        ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
            Get
                Return _direction
            End Get
        End Property
        ''' <summary>
        ''' Only clears the sort state; records already reordered by ApplySort keep that order in
        ''' _records.
        ''' </summary>
        Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
            _sort = Nothing
            _direction = System.ComponentModel.ListSortDirection.Ascending
        End Sub
        ''' <summary>
        ''' Handlers are kept in the private EventHandlerList under the "ListChanged" key and
        ''' combined into one multicast delegate; nothing in this class raises the event, in line
        ''' with SupportsChangeNotification returning False.
        ''' </summary>
        Public Custom Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged
            AddHandler(ByVal value As System.ComponentModel.ListChangedEventHandler)
                Dim oHandler As System.ComponentModel.ListChangedEventHandler = CType(Events("ListChanged"), System.ComponentModel.ListChangedEventHandler)
                If oHandler Is Nothing Then
                    Events.AddHandler("ListChanged", value)
                Else
                    Events("ListChanged") = [Delegate].Combine(oHandler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As System.ComponentModel.ListChangedEventHandler)
                Dim oHandler As System.ComponentModel.ListChangedEventHandler = CType(Events("ListChanged"), System.ComponentModel.ListChangedEventHandler)
                If oHandler Is Nothing Then
                    Events.RemoveHandler("ListChanged", value)
                Else
                    Events("ListChanged") = [Delegate].Remove(oHandler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
                ' The delegate is read at raise time, so handlers added or removed since
                ' subscription are honoured.
                Dim oHandler As System.ComponentModel.ListChangedEventHandler = CType(Events("ListChanged"), System.ComponentModel.ListChangedEventHandler)
                If oHandler IsNot Nothing Then
                    oHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
            Get
                Return False
            End Get
        End Property
        Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
            Throw New NotSupportedException()
        End Function
        ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit
            Get
                Return False
            End Get
        End Property
        Public Sub RemoveIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
        End Sub


#End Region


#Region " ITypedList "


        ''' <summary>
        ''' Descriptors are built once, on the first call, one per reader field with that field's
        ''' name and zero-based position, and the same collection is returned afterwards.
        ''' listAccessors is ignored.
        ''' </summary>
        Public Function GetItemProperties(ByVal listAccessors As System.ComponentModel.PropertyDescriptor()) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
            If _properties Is Nothing Then
                Dim adesc(_csv.FieldCount - 1) As System.ComponentModel.PropertyDescriptor
                For i As Integer = 0 To adesc.Length - 1
                    ' The reader is cast to IDataRecord to reach GetName; the position i is what
                    ' ApplySort and Find later use as the column index.
                    adesc(i) = New CsvPropertyDescriptor(DirectCast(_csv, System.Data.IDataRecord).GetName(i), i)
                Next
                _properties = New ComponentModel.PropertyDescriptorCollection(adesc)
            End If
            Return _properties
        End Function
        Public Function GetListName(ByVal listAccessors As System.ComponentModel.PropertyDescriptor()) As String Implements System.ComponentModel.ITypedList.GetListName
            Return String.Empty
        End Function


#End Region


#Region " IList(Of String()) "


        Public Function IndexOf(ByVal item() As String) As Integer Implements System.Collections.Generic.IList(Of String()).IndexOf
            Throw New NotSupportedException
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal item() As String) Implements System.Collections.Generic.IList(Of String()).Insert
            Throw New NotSupportedException
        End Sub
        Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt, System.Collections.Generic.IList(Of String()).RemoveAt
            Throw New NotSupportedException
        End Sub
        ''' <summary>
        ''' Typed row access, also used by the non-generic indexer.
        ''' </summary>
        Public Property Item(ByVal index As Integer) As String() Implements System.Collections.Generic.IList(Of String()).Item
            Get
                ' make sure the record has been cached...
                _csv.MoveTo(index)
                ' The returned array is the cached record itself, so after ApplySort an index
                ' addresses the sorted order.
                Return _csv._records(index)
            End Get
            Set(ByVal value As String())
                Throw New NotSupportedException
            End Set
        End Property


#End Region


#Region " ICollection(Of String()) "


        Public Sub Add(ByVal item() As String) Implements System.Collections.Generic.ICollection(Of String()).Add
            Throw New NotSupportedException
        End Sub
        Sub Clear() Implements IList.Clear, System.Collections.Generic.ICollection(Of String()).Clear
            Throw New NotSupportedException
        End Sub
        Public Function Contains(ByVal item() As String) As Boolean Implements System.Collections.Generic.ICollection(Of String()).Contains
            Throw New NotSupportedException
        End Function
        ''' <summary>
        ''' Rewinds the reader and hands each record's destination element, starting at arrayIndex
        ''' and advancing by one per record, to CopyCurrentRecordTo. The loop ends when
        ''' ReadNextRecord returns False, so copying moves the reader's current position.
        ''' </summary>
        Public Sub CopyTo(ByVal array()() As String, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of String()).CopyTo
            _csv.MoveToStart()
            While _csv.ReadNextRecord
                _csv.CopyCurrentRecordTo(array(arrayIndex))
                arrayIndex += 1
            End While
        End Sub
        ''' <summary>
        ''' Computed once. The first read forces the whole input into the cache and stores the last
        ''' record index plus one, so a reader ending at CurrentRecordIndex 9 gives 10. Later reads
        ''' return the stored value without asking the reader again.
        ''' </summary>
        ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of String()).Count, System.Collections.ICollection.Count
            Get
                If (_count < 0) Then
                    _csv.ReadToEnd()
                    _count = CInt(_csv.CurrentRecordIndex + 1)
                End If
                Return _count
            End Get
        End Property
        ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of String()).IsReadOnly, System.Collections.IList.IsReadOnly
            Get
                Return True
            End Get
        End Property
        Public Function Remove(ByVal item() As String) As Boolean Implements System.Collections.Generic.ICollection(Of String()).Remove
            Throw New NotSupportedException
        End Function


#End Region


#Region " IEnumerable(Of String()) "


        ''' <summary>
        ''' Enumeration is delegated to the reader's own enumerator rather than walking _records by
        ''' index.
        ''' </summary>
        Public Function GetEnumerator() As Collections.Generic.IEnumerator(Of String()) Implements Collections.Generic.IEnumerable(Of String()).GetEnumerator
            Return _csv.GetEnumerator
        End Function


#End Region


#Region " IList "


        Public Function Add(ByVal value As Object) As Integer Implements IList.Add
            Throw New NotSupportedException
        End Function
        Public Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
            Throw New NotSupportedException
        End Function
        Public Function IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
            Throw New NotSupportedException
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
            Throw New NotSupportedException
        End Sub
        ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
            Get
                Return True
            End Get
        End Property
        Public Sub Remove(ByVal value As Object) Implements IList.Remove
            Throw New NotSupportedException
        End Sub
        ''' <summary>
        ''' Non-generic indexer used by binding code; it goes through the typed Item getter, so the
        ''' same caching applies and assignment throws.
        ''' </summary>
        Default Property Item1(ByVal index As Integer) As Object Implements IList.Item
            Get
                Return Me.Item(index)
            End Get
            Set(ByVal value As Object)
                Throw New NotSupportedException
            End Set
        End Property


#End Region


#Region " ICollection "


        ''' <summary>
        ''' Same walk as the generic CopyTo, but each destination element is read from the Array
        ''' with GetValue and must be a String() or Nothing for the CType to succeed.
        ''' </summary>
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            _csv.MoveToStart()
            While _csv.ReadNextRecord
                _csv.CopyCurrentRecordTo(CType(array.GetValue(index), String()))
                index += 1
            End While
        End Sub
        ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
        ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                Return Nothing
            End Get
        End Property


#End Region


#Region " IEnumerable "


        ''' <summary>
        ''' Non-generic enumeration reuses the generic enumerator.
        ''' </summary>
        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function


#End Region


#Region " Private Members "

        ''' <summary>
        ''' Backs the custom ListChanged event.
        ''' </summary>
        Private Events As ComponentModel.EventHandlerList = New ComponentModel.EventHandlerList()
        Private _csv As CachedCsvReader
        ''' <summary>
        ''' -1 until Count first runs, then the cached record count.
        ''' </summary>
        Private _count As Integer
        ''' <summary>
        ''' Nothing when unsorted, which is how IsSorted decides.
        ''' </summary>
        Private _sort As CsvPropertyDescriptor
        Private _direction As ComponentModel.ListSortDirection
        Private _properties As ComponentModel.PropertyDescriptorCollection

#End Region


    End Class

#End Region


End Class
End Namespace

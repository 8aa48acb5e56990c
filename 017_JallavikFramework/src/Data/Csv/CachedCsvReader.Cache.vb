' The rest of CachedCsvReader, besides its binding list: the
' records read so far are kept, so the reader can go back to the start and bind to a grid.
Imports System.ComponentModel
Imports System.IO

Namespace Jallavik.Framework.Data.Csv

    Partial Public Class CachedCsvReader
        Inherits CsvReader
        Implements IListSource

        ''' <summary>
        ''' One array per record, copied out of the base reader, so the list position equals the
        ''' record index; Friend so the binding list can read the same records.
        ''' </summary>
        Friend ReadOnly _records As New List(Of String())()
        ''' <summary>
        ''' -1 means before the first record; ReadNextRecord raises it by one per record.
        ''' </summary>
        Private _currentIndex As Long = -1
        ''' <summary>
        ''' Stays True until the base reader reports the end; from then on only the cache is used.
        ''' </summary>
        Private _readingStream As Boolean = True

        Public Sub New(ByVal reader As TextReader, ByVal hasHeaders As Boolean)
            MyBase.New(reader, hasHeaders)
        End Sub

        Public Sub New(ByVal reader As TextReader, ByVal hasHeaders As Boolean, ByVal delimiter As Char)
            MyBase.New(reader, hasHeaders, delimiter)
        End Sub

        Public Overrides ReadOnly Property CurrentRecordIndex As Long
            Get
                Return _currentIndex
            End Get
        End Property

        Public Overrides ReadOnly Property EndOfStream As Boolean
            Get
                ' With three cached records, this is True at index 2 once the input is exhausted,
                ' and False again after MoveToStart.
                Return Not _readingStream AndAlso _currentIndex >= _records.Count - 1
            End Get
        End Property

        Default Public Overloads Overrides ReadOnly Property Item(ByVal field As Integer) As String
            Get
                If _currentIndex < 0 OrElse _currentIndex >= _records.Count Then Throw New InvalidOperationException("No current record.")
                Return _records(CInt(_currentIndex))(field)
            End Get
        End Property

        ''' <summary>The field of a record (the reader moves to that record).</summary>
        Default Public Overloads ReadOnly Property Item(ByVal record As Integer, ByVal field As Integer) As String
            Get
                ' Reading ahead when needed has the side effect of making that record the current
                ' one.
                If Not MoveTo(record) Then Throw New ArgumentOutOfRangeException(NameOf(record))
                Return _records(record)(field)
            End Get
        End Property

        ''' <summary>The next record: from the cache while there is one, then from the input.</summary>
        Public Overrides Function ReadNextRecord() As Boolean
            ' Replays cached records before touching the input, so after MoveToStart the records
            ' come from memory.
            If _currentIndex + 1 < _records.Count Then
                _currentIndex += 1
                Return True
            End If
            If Not _readingStream Then Return False
            If MyBase.ReadNextRecord() Then
                Dim rec(FieldCount - 1) As String
                MyBase.CopyCurrentRecordTo(rec)
                _records.Add(rec)
                _currentIndex += 1
                Return True
            End If
            ' Once the base reader has ended it is never asked again.
            _readingStream = False
            Return False
        End Function

        Public Overrides Sub CopyCurrentRecordTo(ByVal array As String())
            If _currentIndex < 0 OrElse _currentIndex >= _records.Count Then Throw New InvalidOperationException("No current record.")
            ' Copies only as many fields as both arrays hold, so a shorter target gets the leading
            ' fields without an exception.
            System.Array.Copy(_records(CInt(_currentIndex)), array, Math.Min(array.Length, _records(CInt(_currentIndex)).Length))
        End Sub

        ''' <summary>
        ''' Each ReadNextRecord call in the loop first steps through the cache, then reads input:
        ''' with two cached records, MoveTo(4) reads records 2, 3 and 4. When the input ends first,
        ''' it returns False and the current record stays at the last one read.
        ''' </summary>
        Public Overrides Function MoveTo(ByVal record As Long) As Boolean
            If record < 0 Then Return False
            While record >= _records.Count
                If Not ReadNextRecord() Then Return False
            End While
            _currentIndex = record
            Return True
        End Function

        ''' <summary>Back before the first record.</summary>
        Public Sub MoveToStart()
            _currentIndex = -1
        End Sub

        ''' <summary>Reads the whole input into the cache; the current record becomes the last one.</summary>
        Public Sub ReadToEnd()
            ' Placing the index on the last cached record makes the loop go straight to the input
            ' instead of replaying the cache; with an empty cache it stays -1.
            _currentIndex = Math.Max(-1, _records.Count - 1)
            While ReadNextRecord()
            End While
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator(Of String())
            Return priCached().GetEnumerator()
        End Function

        ''' <summary>
        ''' Enumeration restarts from the first record and leaves the reader at the end; the yielded
        ''' arrays are the cached ones themselves.
        ''' </summary>
        Private Iterator Function priCached() As IEnumerable(Of String())
            MoveToStart()
            While ReadNextRecord()
                Yield _records(CInt(_currentIndex))
            End While
        End Function

        ''' <summary>
        ''' False because GetList returns the records themselves, not a list of lists.
        ''' </summary>
        Private ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
            Get
                Return False
            End Get
        End Property

        Private Function GetList() As IList Implements IListSource.GetList
            ' A new binding list over this reader is made on every call.
            Return New CsvBindingList(Me)
        End Function

        ''' <summary>Orders records by one field, as text.</summary>
        Private Class CsvRecordComparer
            Implements IComparer(Of String())

            Private ReadOnly _field As Integer
            Private ReadOnly _direction As ListSortDirection

            Public Sub New(ByVal field As Integer, ByVal direction As ListSortDirection)
                _field = field
                _direction = direction
            End Sub

            Public Function Compare(ByVal x As String(), ByVal y As String()) As Integer Implements IComparer(Of String()).Compare
                ' Culture-aware text comparison, so "10" sorts before "9".
                Dim r As Integer = String.Compare(x(_field), y(_field), StringComparison.CurrentCulture)
                ' Negating the result reverses the order for descending sorts.
                Return If(_direction = ListSortDirection.Ascending, r, -r)
            End Function
        End Class

        ''' <summary>One field of the records, as a bindable column.</summary>
        Private Class CsvPropertyDescriptor
            Inherits PropertyDescriptor

            Public Sub New(ByVal name As String, ByVal index As Integer)
                ' The column name is the descriptor name, with no attributes.
                MyBase.New(name, Nothing)
                Me.Index = index
            End Sub

            Public ReadOnly Property Index As Integer

            Public Overrides ReadOnly Property ComponentType As Type
                Get
                    Return GetType(CachedCsvReader)
                End Get
            End Property

            ''' <summary>
            ''' Columns are read-only: SetValue and ResetValue below do nothing.
            ''' </summary>
            Public Overrides ReadOnly Property IsReadOnly As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides ReadOnly Property PropertyType As Type
                Get
                    Return GetType(String)
                End Get
            End Property

            Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
                Return False
            End Function

            Public Overrides Function GetValue(ByVal component As Object) As Object
                ' The component is one record array, and the column index picks its field.
                Return CType(component, String())(Index)
            End Function

            Public Overrides Sub ResetValue(ByVal component As Object)
            End Sub

            Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            End Sub

            Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
                Return False
            End Function
        End Class

    End Class

End Namespace

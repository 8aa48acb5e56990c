' Keeps a second, unfiltered list next to the visible Items, so a one-condition text filter can
' hide items and later bring them back, and sorts the visible items by one property. Setting
' Filter trims the text and calls DoFilter, which tests each item of the unfiltered list with
' FindFilter and hands the matches to FillList to rebuild Items. The insert, remove, set and clear
' overrides keep the unfiltered list in step with ordinary edits. Option Compare Text makes every
' string comparison here, including the operator labels in Select Case, ignore case.
Option Compare Text

Imports System.ComponentModel

Namespace Jallavik.Framework.Core
<Serializable()> _
Public Class FilterBindingList(Of T)
	Inherits BindingList(Of T)
	Implements IBindingListView

	Public Sub TraceList()
		For Each item As T In Me
			Trace.WriteLine(item.ToString())
		Next
	End Sub

	Public Sub AddRange(ByVal collection As IEnumerable(Of T))
		For Each item As T In collection
			Me.Add(item)
		Next item
	End Sub

#Region " Compare Functions "

	''' <summary>
	''' Any operator not listed, "=" included, falls through to equality, so NumCompare("=", 5, 5)
	''' and NumCompare("?", 5, 5) both return True.
	''' </summary>
	Public Function NumCompare(ByVal strType As String, ByVal propval As Double, ByVal compareval As Double) As Boolean
		Select Case strType
			Case ">"
				Return propval > compareval
			Case "<"
				Return propval < compareval
			Case ">="
				Return propval >= compareval
			Case "<="
				Return propval <= compareval
			Case "<>"
				Return propval <> compareval
			Case Else
				Return propval = compareval
		End Select
	End Function

	''' <summary>
	''' Unlike NumCompare, an unknown operator gives False. A malformed Like pattern throws, and the
	''' Catch then falls back to plain equality.
	''' </summary>
	Public Function StringCompare(ByVal strtype As String, ByVal propval As String, ByVal compareval As String) As Boolean
		Select Case strtype
			Case "="
				Return propval = compareval
			Case "like"
				Try
					Return propval Like compareval
				Catch
					Return propval = compareval
				End Try
			Case ">"
				Return propval > compareval
			Case "<"
				Return propval < compareval
			Case ">="
				Return propval >= compareval
			Case "<="
				Return propval <= compareval
			Case "<>"
				Return propval <> compareval
			Case Else
				Return False
		End Select
	End Function

	Public Function ObjectCompare(ByVal strtype As String, ByVal propval As Object, ByVal compareval As String) As Boolean
		Return StringCompare(strtype, propval.ToString(), compareval)
	End Function

#End Region

	''' <summary>
	''' Built on first use from whatever Items holds then, including items passed to the
	''' constructor. It is not serialized, so after deserialization it is rebuilt from Items on the
	''' next access.
	''' </summary>
	Protected Overridable ReadOnly Property ListUnfiltered() As List(Of T)
		Get
			If lisListUnfiltered Is Nothing Then
				lisListUnfiltered = New List(Of T)
				If Me.Items.Count > 0 Then
					lisListUnfiltered.AddRange(Me.Items)
				End If
			End If
			Return lisListUnfiltered
		End Get
	End Property

	Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
		Get
			Return True
		End Get
	End Property

	Protected Overrides ReadOnly Property IsSortedCore() As Boolean
		Get
			Return boIsSorted
		End Get
	End Property

	Protected Overrides ReadOnly Property SortPropertyCore() As ComponentModel.PropertyDescriptor
		Get
			Return pdSortProperty
		End Get
	End Property

	Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
		Get
			Return iSortDirection
		End Get
	End Property

	Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
		' The unfiltered list is fetched before the base insert. If it were first built
		' afterwards, it would already contain the new item and the Insert below would add it
		' twice.
		Dim lstUnfiltered As List(Of T) = Me.ListUnfiltered
		MyBase.InsertItem(index, item)
		If boFiltering = False Then
			lstUnfiltered.Insert(index, item)
		End If
	End Sub

	Protected Overrides Sub RemoveItem(ByVal index As Integer)
		' The item is read before the base removal. The unfiltered list then drops the first item
		' equal to it, wherever it sits in that list.
		Dim collectionItem As T = Me.Items(index)
		Dim lstUnfiltered As List(Of T) = Me.ListUnfiltered
		MyBase.RemoveItem(index)
		lstUnfiltered.Remove(collectionItem)
	End Sub

	Protected Overrides Sub ClearItems()
		MyBase.ClearItems()
		Me.ListUnfiltered.Clear()
	End Sub

	Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
		Dim collectionItem As T = Me.Items(index)
		' The old item's position in the unfiltered list is found before it is replaced, because
		' the two lists may differ in order.
		Dim iFindex As Integer = Me.ListUnfiltered.IndexOf(collectionItem)
		MyBase.SetItem(index, item)
		Me.ListUnfiltered(iFindex) = item
	End Sub

	Protected Overrides Sub RemoveSortCore()
		boIsSorted = False
	End Sub

	Protected Overrides Sub ApplySortCore(ByVal prop As ComponentModel.PropertyDescriptor, ByVal direction As ComponentModel.ListSortDirection)
		' Sorting needs the inner Items to be a List(Of T). Only the visible items are reordered,
		' and a Reset event is raised whether or not the sort ran.
		Dim itemslist As List(Of T) = TryCast(MyBase.Items, List(Of T))

		If itemslist IsNot Nothing Then
			iSortDirection = direction
			pdSortProperty = prop
			Dim pc As New PropertyComparer(Of T)(prop, direction)
			itemslist.Sort(pc)
			boIsSorted = True
		Else
			boIsSorted = False
		End If
		OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.Reset, -1))
	End Sub

	' Private Members
	<NonSerialized()>
	Private boIsFiltered As Boolean = False
	<NonSerialized()>
	Private boFiltering As Boolean = False
	<NonSerialized()>
	Private lisListUnfiltered As List(Of T) = Nothing
	' Sort
	<NonSerialized()>
	Private boIsSorted As Boolean = False
	<NonSerialized()>
	Private pdSortProperty As ComponentModel.PropertyDescriptor = Nothing
	<NonSerialized()>
	Private iSortDirection As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending
	' Filter
	<NonSerialized()>
	Private sFilter As String = String.Empty

	Private Sub DoFilter()
		Dim lst As List(Of T) = Me.ListUnfiltered
		' Each filter runs against the full unfiltered list, so a new filter replaces the last one
		' instead of narrowing its result.
		Me.FillList(lst.FindAll(AddressOf FindFilter))
	End Sub

	Private Sub FillList(ByVal lst As List(Of T))
		boFiltering = True
		Dim i As Integer
		' Items are removed from the end and changed through the inner Items directly, so the
		' overrides do not run. A single Reset event follows the rebuild.
		For i = Me.Items.Count - 1 To 0 Step -1
			Me.Items.RemoveAt(i)
		Next
		If lst IsNot Nothing Then
			For Each listitem As T In lst
				Me.Items.Add(listitem)
			Next
		End If
		boFiltering = False
		Me.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.Reset, -1))
	End Sub

	Private Function FindFilter(ByVal value As T) As Boolean
		' The filter is "Property Operator Value" split on single spaces, so "Age >= 30" gives
		' {"Age", ">=", "30"}. Only the third part is used as the value, so a value containing
		' spaces is cut short.
		Dim strSplit() As String = Filter.Split(CChar(" "))
		'Find Predicate
		Dim pi As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(value)(strSplit(0))
		Dim oPropVal As Object = pi.GetValue(value)
		Dim tt As Type = pi.PropertyType
		' Types not listed, such as Long, are compared as text. A Long of 10 with "> 9" gives
		' False, because "10" sorts before "9" as a string.
		Select Case tt
			Case GetType(Integer), GetType(Short)
				Return Me.NumCompare(strSplit(1), CDbl(oPropVal), CDbl(strSplit(2)))
			Case GetType(Double), GetType(Single)
				Return Me.NumCompare(strSplit(1), CDbl(oPropVal), CDbl(strSplit(2)))
			Case GetType(String)
				Return Me.StringCompare(strSplit(1), CStr(oPropVal), strSplit(2))
			Case GetType(Byte)
				Return Me.NumCompare(strSplit(1), CDbl(oPropVal), CDbl(strSplit(2)))
			Case Else
				Return Me.ObjectCompare(strSplit(1), oPropVal, strSplit(2))
		End Select
	End Function

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal list As IList(Of T))
		MyBase.New(list)
	End Sub

	Public Sub ApplySort(ByVal sorts As System.ComponentModel.ListSortDescriptionCollection) Implements System.ComponentModel.IBindingListView.ApplySort
	End Sub

	''' <summary>
	''' Items is refilled from the unfiltered list in its stored order, so any earlier sort of the
	''' visible items is lost while the sort flags stay set.
	''' </summary>
	Public Sub RemoveFilter() Implements System.ComponentModel.IBindingListView.RemoveFilter
		boIsFiltered = False
		Me.FillList(Me.ListUnfiltered)
	End Sub

	ReadOnly Property SortDescriptions() As System.ComponentModel.ListSortDescriptionCollection Implements System.ComponentModel.IBindingListView.SortDescriptions
		Get
			Return Nothing
		End Get
	End Property

	ReadOnly Property SupportsAdvancedSorting() As Boolean Implements System.ComponentModel.IBindingListView.SupportsAdvancedSorting
		Get
			Return False
		End Get
	End Property

	ReadOnly Property SupportsFiltering() As Boolean Implements System.ComponentModel.IBindingListView.SupportsFiltering
		Get
			Return True
		End Get
	End Property

	Property Filter() As String Implements System.ComponentModel.IBindingListView.Filter
		Get
			Return Me.sFilter
		End Get
		Set(ByVal strNewFilter As String)
			' Nothing or an empty string removes the filter.
			If String.IsNullOrEmpty(strNewFilter) Then
				Me.sFilter = String.Empty
				Me.RemoveFilter()
			Else
				Me.sFilter = strNewFilter.Trim()
				Me.DoFilter()
			End If
		End Set
	End Property

End Class
End Namespace

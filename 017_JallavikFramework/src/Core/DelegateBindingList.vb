Option Strict On

Imports System.ComponentModel

Namespace Jallavik.Framework.Core
Public Class DelegateBindingList(Of T)
    Inherits BindingList(Of T)
    Implements IBindingListView


    Public Delegate Sub FilterHandlerDelegate(ByVal Sender As T, ByVal Filter As String, ByRef Include As Boolean)

    Private deleFilterHandler As FilterHandlerDelegate
    Private lisUnfilteredBindingList As List(Of T)
    Private sFilter As String
    Private bRefiltering As Boolean

    Public Overridable Property FilterHandler() As FilterHandlerDelegate
        Set(ByVal value As FilterHandlerDelegate)
            deleFilterHandler = value
            If (deleFilterHandler Is Nothing = True) Then
                Filter = String.Empty
            Else
                Filter = "ON"
            End If
        End Set
        Protected Get
            Return (deleFilterHandler)
        End Get
    End Property

    Protected Overridable Property UnfilteredBindingList() As List(Of T)
        Get
            Return (lisUnfilteredBindingList)
        End Get
        Set(ByVal value As List(Of T))
            lisUnfilteredBindingList = value
        End Set
    End Property

    Protected Overridable Function proDoFilter(ByVal sValue As String) As Boolean
        Dim bReturn As Boolean = False
        Dim lisPrevious As New List(Of T)(Me.Items)

        bRefiltering = True
        Try
            Me.Clear()

            If (UnfilteredBindingList Is Nothing = False) Then
                For Each oCurrent As T In UnfilteredBindingList
                    Dim bInclude As Boolean = True
                    If (FilterHandler Is Nothing = False) Then
                        FilterHandler.Invoke(oCurrent, sValue, bInclude)
                    End If


                    If (bInclude = True) Then
                        MyBase.Add(oCurrent)
                    End If
                Next
            End If

            bReturn = True
        Catch ex As Exception
            bReturn = False
            Me.Clear()
            For Each oPrevious As T In lisPrevious
                MyBase.Add(oPrevious)
            Next
            Throw
        Finally
            bRefiltering = False
        End Try

        Return (bReturn)
    End Function

    Public Sub New()
        MyClass.New(CType(Nothing, FilterHandlerDelegate))
    End Sub

    Public Sub New(ByVal deleFilterHandlerNEW As FilterHandlerDelegate)
        MyBase.New()
        deleFilterHandler = deleFilterHandlerNEW
        lisUnfilteredBindingList = Nothing
        sFilter = String.Empty
    End Sub

    Public Sub New(ByVal list As System.Collections.Generic.IList(Of T))
        MyClass.New(list, Nothing)
    End Sub

    Public Sub New(ByVal list As System.Collections.Generic.IList(Of T), ByVal deleFilterHandlerNEW As FilterHandlerDelegate)
        MyBase.New(list)
        deleFilterHandler = deleFilterHandlerNEW
        lisUnfilteredBindingList = Nothing
        sFilter = String.Empty
    End Sub


    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
        MyBase.InsertItem(index, item)
        If (bRefiltering = False AndAlso UnfilteredBindingList Is Nothing = False) Then
            UnfilteredBindingList.Add(item)
        End If
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        If (bRefiltering = False AndAlso UnfilteredBindingList Is Nothing = False) Then
            UnfilteredBindingList.Remove(Me.Items(index))
        End If
        MyBase.RemoveItem(index)
    End Sub

#Region "Implements IBindingListView"

    ' Summary:
    '     Gets the collection of sort descriptions currently applied to the data source.
    '     Sorting is not supported, so no collection is returned.
    Public ReadOnly Property SortDescriptions() As ListSortDescriptionCollection Implements IBindingListView.SortDescriptions
        Get
            Return Nothing
        End Get
    End Property
    '
    ' Summary:
    '     Gets a value indicating whether the data source supports multiple-column sorting.
    '
    ' Returns:
    '     true if the data source supports multiple-column sorting; otherwise, false.
    Public ReadOnly Property SupportsAdvancedSorting() As Boolean Implements IBindingListView.SupportsAdvancedSorting
        Get
            Return False
        End Get
    End Property
    '
    ' Summary:
    '     Gets a value indicating whether the data source supports filtering.
    '
    ' Returns:
    '     true if the data source supports filtering; otherwise, false.  
    Public ReadOnly Property SupportsFiltering() As Boolean Implements IBindingListView.SupportsFiltering
        Get
            Return True
        End Get
    End Property
    '
    ' Summary:
    '     Gets or sets the filter to be used to exclude items from the collection of
    '     items returned by the data source
    '
    ' Returns:
    '     The string used to filter items out in the item collection returned by the
    '     data source.
    Public Property Filter() As String Implements IBindingListView.Filter
        Get
            Return (sFilter)
        End Get
        Set(ByVal value As String)
            If (sFilter.Length = 0) Then
                UnfilteredBindingList = New List(Of T)(Me.Items)
            End If


            If (proDoFilter(value) = True) Then
                sFilter = value
            End If

        End Set
    End Property

    ' Summary:
    '     Sorting is not supported: the call has no effect.
    Public Sub ApplySort(ByVal sorts As ListSortDescriptionCollection) Implements IBindingListView.ApplySort
    End Sub

    ' Summary:
    '     Removes the current filter applied to the data source.
    Public Sub RemoveFilter() Implements IBindingListView.RemoveFilter
        If (UnfilteredBindingList Is Nothing = False) Then
            bRefiltering = True
            Try
                Me.Clear()

                For Each oCurrent As T In UnfilteredBindingList
                    MyBase.Add(oCurrent)
                Next
            Finally
                bRefiltering = False
            End Try

            UnfilteredBindingList = Nothing
        End If

        sFilter = String.Empty
    End Sub

#End Region

End Class
End Namespace

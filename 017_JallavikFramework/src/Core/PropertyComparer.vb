Imports System.Reflection
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections
Imports System

Namespace Jallavik.Framework.Core
''' <summary>
''' Orders items by one property. The descriptor gives only the name; the value is read through
''' reflection on each item's runtime type at every comparison.
''' </summary>
Public Class PropertyComparer(Of T)
    Inherits Comparer(Of T)
    Private _property As PropertyDescriptor
    Private _direction As ListSortDirection
    Public Sub New(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection)
        _property = [property]
        _direction = direction
    End Sub
    Public Overloads Overrides Function Compare(ByVal xWord As T, ByVal yWord As T) As Integer

        ' Get property values
        Dim xValue As Object = GetPropertyValue(xWord, _property.Name)
        Dim yValue As Object = GetPropertyValue(yWord, _property.Name)

        ' Determine sort order
        If _direction = ListSortDirection.Ascending Then
            Return CompareAscending(xValue, yValue)
        Else
            Return CompareDescending(xValue, yValue)
        End If
    End Function

    ''' <summary>
    ''' These overloads do not override Object members. They compare and hash the items themselves,
    ''' not the sort property.
    ''' </summary>
    Public Overloads Function Equals(ByVal xWord As T, ByVal yWord As T) As Boolean
        Return xWord.Equals(yWord)
    End Function

    Public Overloads Function GetHashCode(ByVal obj As T) As Integer
        Return obj.GetHashCode
    End Function

    ' Compare two property values of any type
    Private Function CompareAscending(ByVal xValue As Object, ByVal yValue As Object) As Integer
        Dim result As Integer

        ' If values implement IComparable
        If TypeOf xValue Is IComparable Then
            result = DirectCast(xValue, IComparable).CompareTo(yValue)
            ' If values don't implement IComparable but are equivalent
        ElseIf Object.Equals(xValue, yValue) Then
            result = 0
            ' A missing value sorts before any present value
        ElseIf xValue Is Nothing Then
            result = -1
        ElseIf yValue Is Nothing Then
            result = 1
            ' Values don't implement IComparable and are not equivalent, so compare as string values
        Else : result = xValue.ToString().CompareTo(yValue.ToString())
        End If

        Return result
    End Function

    Private Function CompareDescending(ByVal xValue As Object, ByVal yValue As Object) As Integer
        ' Return result adjusted to ascending
        Return CompareAscending(xValue, yValue) * -1
    End Function

    Private Function GetPropertyValue(ByVal value As T, ByVal [property] As String) As Object
        Return value.[GetType]().GetProperty([property]).GetValue(value, Nothing)
    End Function
 
End Class
End Namespace

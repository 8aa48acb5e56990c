' Holds the attributes a tag writes into its start tag, as an IList of clNavajoTagAttribute with
' added and removed events reached through the interface. Every member body is empty, so by Visual
' Basic rules each function and getter returns its type's default and each Sub returns without
' changing anything.
Imports System.Collections
Imports System.Collections.Generic

Namespace Jallavik.Framework.UI.Navajo.Core
''' <summary>
''' Attribute list read by absTag when it writes a start tag. absTag only reads Count and enumerates
''' only when Count is above zero.
''' </summary>
Public Class clNavajoTagAttributeCollection : Implements INavajoTagAttributeCollection
	''' <summary>
	''' Declared Private, these events are reachable only through the INavajoTagAttributeCollection
	''' interface.
	''' </summary>
	Private Event AttributeAdded As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) Implements INavajoTagAttributeCollection.eAttributeAdded
	Private Event AttributeRemoved As EventHandler(Of EventArgs(Of clNavajoTagAttribute)) Implements INavajoTagAttributeCollection.eAttributeRemoved

#Region " Methods "
	''' <summary>
	''' Add stores nothing and raises no event, so Count stays 0 afterwards.
	''' </summary>
	Public Sub Add(ByVal item As clNavajoTagAttribute) Implements ICollection(Of clNavajoTagAttribute).Add
	End Sub
	Public Sub Clear() Implements ICollection(Of clNavajoTagAttribute).Clear
	End Sub
	Public Function Contains(ByVal item As clNavajoTagAttribute) As Boolean Implements ICollection(Of clNavajoTagAttribute).Contains
	End Function
	Public Sub CopyTo(ByVal array() As clNavajoTagAttribute, ByVal arrayIndex As Integer) Implements ICollection(Of clNavajoTagAttribute).CopyTo
	End Sub
	''' <summary>
	''' The empty getter yields 0, so a caller that checks Count first, as absTag does, never
	''' reaches GetEnumerator.
	''' </summary>
	Public ReadOnly Property Count As Integer Implements ICollection(Of clNavajoTagAttribute).Count
		Get
		End Get
	End Property
	Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of clNavajoTagAttribute).IsReadOnly
		Get
		End Get
	End Property
	Public Function Remove(ByVal item As clNavajoTagAttribute) As Boolean Implements ICollection(Of clNavajoTagAttribute).Remove
	End Function
	''' <summary>
	''' Returns Nothing, so any For Each over this collection must be guarded by the Count check.
	''' </summary>
	Public Function GetEnumerator() As IEnumerator(Of clNavajoTagAttribute) Implements IEnumerable(Of clNavajoTagAttribute).GetEnumerator
	End Function
	Public Function IndexOf(ByVal item As clNavajoTagAttribute) As Integer Implements IList(Of clNavajoTagAttribute).IndexOf
	End Function
	Public Sub Insert(ByVal index As Integer, ByVal item As clNavajoTagAttribute) Implements IList(Of clNavajoTagAttribute).Insert
	End Sub
	''' <summary>
	''' For any index, even one out of range, the getter returns Nothing and the setter discards the
	''' value.
	''' </summary>
	Default Public Property Item(ByVal index As Integer) As clNavajoTagAttribute Implements IList(Of clNavajoTagAttribute).Item
		Get
		End Get
		Set(ByVal value As clNavajoTagAttribute)
		End Set
	End Property
	Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of clNavajoTagAttribute).RemoveAt
	End Sub
	''' <summary>
	''' Named GetEnumerator1 because Visual Basic cannot overload two methods that differ only in
	''' return type; it also returns Nothing.
	''' </summary>
	Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
	End Function
#End Region

End Class
End Namespace
